Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The incoming-document form, driven over HTTP as a person would: created from a service request (db/97_f8b.sql).</summary>
Public Class EntradaTest

    Private Shared Function Contar(ByVal p_asunto As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from `doc_documento.entrada` where asunto=@p0", p_asunto))
    End Function

    <Fact>
    Public Sub CreaDesdeSolicitudBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim asunto = "Entrada A " & clave
        Dim otro = "Entrada B " & clave
        Dim solicitud = CInt(Conexion.f_obj_escalar("select id from doc_documento where documento_codigo='SOL-F8B'"))

        ' Opened from the request: its client, branch and contact come filled in.
        s.Abrir("/forms/doc/doc_documento_entrada.aspx?src=" & solicitud)
        Assert.Matches("<option[^>]*selected[^>]*value=""1""", Regex.Match(s.Html, "<select[^>]*busContactos.*?</select>", RegexOptions.Singleline).Value)
        s.Enviar(New Dictionary(Of String, String) From {{"txt_asunto", asunto}}, "imbGuardar")
        Assert.Equal(1, Contar(asunto))
        Dim id = CInt(Conexion.f_obj_escalar("select id from `doc_documento.entrada` where asunto=@p0", asunto))
        Dim doc = Conexion.f_dtt_consultar("select id_documento, id_tipoDocumento, id_subtipoDocumento, id_tercero_cliente, documento_numero from doc_documento where id=@p0", id).Rows(0)
        Assert.Equal(solicitud, CInt(doc("id_documento")))
        Assert.Equal(5, CInt(doc("id_tipoDocumento")))
        Assert.Equal(2, CInt(doc("id_tercero_cliente")))
        Assert.True(CInt(doc("documento_numero")) > 0)
        Assert.Equal(2, CInt(Conexion.f_obj_escalar("select id_sucursal from `doc_documento.entrada` where id=@p0", id)))
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from doc_documento_contacto where active=1 and id_documento=@p0 and id_contacto=1", id)))

        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_asunto", otro}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by subject finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_asunto", asunto}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(asunto, grilla)
        Assert.DoesNotContain(otro, grilla)
        ' An upper bound typed with a thousands point and a decimal comma is read as 1000.5, so the total of 0 still matches.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_asunto", asunto}, {"txt_total_bus", "1.000,5"}}, "imbGuardar")
        Assert.Contains(asunto, Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value)

        s.ElegirFila(0)
        Assert.Equal(asunto, s.Valor("txt_asunto"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_solicitante", "Otro solicitante " & clave}, {"bus_moneda$drpListado", "2"}}, "imbGuardar")
        Assert.Equal("Otro solicitante " & clave, Conexion.f_obj_escalar("select solicitante from `doc_documento.entrada` where id=@p0", id).ToString())

        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(asunto))
        ' The copy takes its own number and keeps the source's subtype, currency, requester and contact (once).
        Dim copia = CInt(Conexion.f_obj_escalar("select max(id) from `doc_documento.entrada` where asunto=@p0", asunto))
        Dim dup = Conexion.f_dtt_consultar("select d.documento_numero, d.id_subtipoDocumento, d.id_moneda, e.solicitante from doc_documento d join `doc_documento.entrada` e on e.id=d.id where d.id=@p0", copia).Rows(0)
        Assert.NotEqual(CInt(doc("documento_numero")), CInt(dup("documento_numero")))
        Assert.Equal(CInt(doc("id_subtipoDocumento")), CInt(dup("id_subtipoDocumento")))
        Assert.Equal(2, CInt(dup("id_moneda")))
        Assert.Equal("Otro solicitante " & clave, dup("solicitante").ToString())
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from doc_documento_contacto where active=1 and id_documento=@p0 and id_contacto=1", copia)))

        ' Opened without a source, a document with a contact, then Nuevo: the new document gets no contact, and an empty search is not limited by one.
        s.Abrir("/forms/doc/doc_documento_entrada.aspx?id=" & id)
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_asunto", "Entrada C " & clave}, {"bus_subtipoDocumento$drpListado", CStr(doc("id_subtipoDocumento"))},
            {"fec_fechaSugerida_fh$txt_fecha", Date.Today.AddDays(1).ToString("dd/MM/yyyy")}, {"bus_prioridadDocumento$drpListado", Conexion.f_obj_escalar("select min(id) from doc_prioridadDocumento where id_tipoDocumento=5").ToString()}}, "imbGuardar")
        Assert.Equal(0, CInt(Conexion.f_obj_escalar("select count(*) from doc_documento_contacto where id_documento=(select id from `doc_documento.entrada` where asunto=@p0)", "Entrada C " & clave)))
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Contains("Entrada C " & clave, Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value)

        ' Saving with the date empty shows the message naming the date's label and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from doc_documento"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_asunto", "Entrada vacia " & clave}, {"fec_fecha_fh$txt_fecha", ""}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from doc_documento")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
        Dim etiqueta = Regex.Match(s.Html, "lbl_fecha_fh""[^>]*>([^<]+)<").Groups(1).Value
        Assert.Contains("<li>" & etiqueta & "</li>", Regex.Match(s.Html, "<div[^>]*vlsFormulario.*?</div>", RegexOptions.Singleline).Value)
    End Sub

End Class
