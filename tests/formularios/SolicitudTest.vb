Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The service request form, driven over HTTP as a person would (seed rows in db/97_f8a.sql).</summary>
Public Class SolicitudTest

    Private Shared Function Contar(ByVal p_motivo As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from `doc_documento.solicitud` where motivoServicio=@p0", p_motivo))
    End Function

    <Fact>
    Public Sub CreaConPrioridadBuscaPorFechasAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim motivo = "No arranca " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim ot = CInt(Conexion.f_obj_escalar("select id from doc_documento where documento_codigo='OT-F8A'"))
        Dim equipo = CInt(Conexion.f_obj_escalar("select id from equ_equipo where equipo_serial='EQ-F8A-GEN'"))
        Dim alta = Conexion.f_dtt_consultar("select id, tiempoRespuesta from doc_prioridadDocumento where id_tipoDocumento=1 and prioridadDocumento_codigo='ALT'").Rows(0)

        ' From the work order (src) and subtype 1 (st): its client, branch, equipment and priority
        ' (by code) come filled in, and the deadline is the date plus the priority's hours.
        s.Abrir("/forms/doc/doc_documento_solicitud.aspx?src=" & ot & "&st=1")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_notas$txt_texto", motivo}, {"fec_fechasugerida_ff$txt_fecha", Date.Today.AddDays(1).ToString("dd/MM/yyyy")}, {"busContactos$lstListado", "1"}}, "imbGuardar")
        Assert.Equal(1, Contar(motivo))
        Dim id = CInt(Conexion.f_obj_escalar("select id from `doc_documento.solicitud` where motivoServicio=@p0", motivo))
        Dim doc = Conexion.f_dtt_consultar("select d.*, s.id_sucursal, s.id_equipo from doc_documento d join `doc_documento.solicitud` s on s.id=d.id where d.id=@p0", id).Rows(0)
        Assert.Equal(ot, CInt(doc("id_documento")))
        Assert.Equal(2, CInt(doc("id_tercero_cliente")))
        Assert.Equal(2, CInt(doc("id_sucursal")))
        Assert.Equal(equipo, CInt(doc("id_equipo")))
        Assert.Equal(CInt(alta("id")), CInt(doc("id_prioridadDocumento")))
        Assert.Equal(CDate(doc("fecha_fh")).AddHours(CInt(alta("tiempoRespuesta"))), CDate(doc("fechaLimite_fh")))
        Assert.Equal("SOL", doc("prefijo").ToString())
        Dim numero = CInt(doc("documento_numero"))
        Assert.True(numero > 0)
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from doc_documento_contacto where active=1 and id_documento=@p0 and id_contacto=1", id)))
        ' The equipment's hour-meter reading is recorded against the request (traceability).
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from equ_trazabilidad where id_documento=@p0 and id_equipo=@p1 and horometro>0", id, equipo)))

        ' Search on the date range finds it (the newest row), not the January request.
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"fec_fecha_fh$txt_fecha", Date.Today.AddDays(-1).ToString("dd/MM/yyyy")}, {"fec_fecha_fh_bus$txt_fecha", Date.Today.AddDays(1).ToString("dd/MM/yyyy")}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(motivo, grilla)
        Assert.DoesNotContain("Revisión de compresor", grilla)

        ' Opened from the grid (dated two days ago), changed and saved.
        Conexion.f_int_ejecutar("update doc_documento set fecha_fh=@p0 where id=@p1", Date.Today.AddDays(-2).AddHours(9), id)
        s.ElegirFila(Regex.Matches(grilla, "Select\$").Count - 1)
        Assert.Equal(CStr(numero), s.Valor("txt_documento_numero"))
        ' Picking the equipment again shows its hour-meter box; the reading typed there is recorded against the request.
        s.Enviar(New Dictionary(Of String, String) From {{"bus_equipo$drpListado", ""}})
        s.Enviar(New Dictionary(Of String, String) From {{"bus_equipo$drpListado", CStr(equipo)}})
        s.Enviar(New Dictionary(Of String, String) From {{"txt_telefono", "3001234567"}, {"txt_horometro", "115"}}, "imbGuardar")
        Assert.Equal("3001234567", Conexion.f_obj_escalar("select telefono from `doc_documento.solicitud` where id=@p0", id).ToString())
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from equ_trazabilidad where id_documento=@p0 and id_equipo=@p1 and horometro=115", id, equipo)))

        ' The copy is a new request with its own number, the source's date and a deadline of that date plus the priority's hours.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(motivo))
        Dim dup = Conexion.f_dtt_consultar("select documento_numero, fecha_fh, fechaLimite_fh from doc_documento where id=(select max(id) from `doc_documento.solicitud` where motivoServicio=@p0)", motivo).Rows(0)
        Assert.NotEqual(numero, CInt(dup("documento_numero")))
        Assert.Equal(Date.Today.AddDays(-2).AddHours(9), CDate(dup("fecha_fh")))
        Assert.Equal(CDate(dup("fecha_fh")).AddHours(CInt(alta("tiempoRespuesta"))), CDate(dup("fechaLimite_fh")))

        ' A new request with the priority Alta: the page's script writes the date plus 4 h into the locked
        ' deadline box, which is read-only (not disabled), so the browser posts it and it is saved.
        s.Abrir("/forms/doc/doc_documento_solicitud.aspx")
        Dim caja = Regex.Match(s.Html, "<input\b[^>]*name=""[^""]*fec_fechaLimite_fh\$txt_fecha""[^>]*>").Value
        Assert.Contains("readonly", caja)
        Assert.DoesNotContain("disabled", caja)
        Dim limite = Date.ParseExact(s.Valor("fec_fecha_fh$txt_fecha") & " " & s.Valor("fec_fecha_fh$txt_hora"), "dd/MM/yyyy HH:mm", Globalization.CultureInfo.InvariantCulture).AddHours(CInt(alta("tiempoRespuesta")))
        s.Enviar(New Dictionary(Of String, String) From {{"bus_tercero_cliente$drpListado", "2"}, {"bus_prioridadDocumento$drpListado", CStr(alta("id"))}, {"txt_notas$txt_texto", motivo},
            {"fec_fechasugerida_ff$txt_fecha", Date.Today.ToString("dd/MM/yyyy")}, {"fec_fechaLimite_fh$txt_fecha", limite.ToString("dd/MM/yyyy")}, {"fec_fechaLimite_fh$txt_hora", limite.ToString("HH:mm")}}, "imbGuardar")
        Assert.Equal(3, Contar(motivo))
        Assert.Equal(limite, CDate(Conexion.f_obj_escalar("select fechaLimite_fh from doc_documento where id=(select max(id) from `doc_documento.solicitud` where motivoServicio=@p0)", motivo)))

        ' A new request (not from a document) without a client shows the message naming the client and saves nothing.
        s.Abrir("/forms/doc/doc_documento_solicitud.aspx")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_notas$txt_texto", motivo}, {"fec_fechasugerida_ff$txt_fecha", Date.Today.ToString("dd/MM/yyyy")}}, "imbGuardar")
        Assert.Equal(3, Contar(motivo))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
        Assert.Contains("<li>" & Resources.res_metadata.doc_documento_id_tercero_cliente & "</li>", Regex.Match(s.Html, "<div[^>]*vlsFormulario.*?</div>", RegexOptions.Singleline).Value)
    End Sub

    <Fact>
    Public Sub SubtipoConAtributosObligatoriosGuardaBorradorYLoReabre()
        Dim s As New Sitio()
        Dim motivo = "Borrador " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim ot = CInt(Conexion.f_obj_escalar("select id from doc_documento where documento_codigo='OT-F8A'"))
        ' Subtype 15 has a mandatory attribute: the request goes to the user's draft file, not to the table.
        s.Abrir("/forms/doc/doc_documento_solicitud.aspx?src=" & ot & "&st=15")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_notas$txt_texto", motivo}, {"fec_fechasugerida_ff$txt_fecha", Date.Today.AddDays(1).ToString("dd/MM/yyyy")}}, "imbGuardar")
        Assert.Equal(0, Contar(motivo))
        ' ?id=0 reopens the draft.
        s.Abrir("/forms/doc/doc_documento_solicitud.aspx?id=0")
        Assert.Contains(motivo, s.Html)
        ' The draft file is not served over HTTP.
        Dim usuario = Conexion.f_obj_escalar("select id from seg_usuario where usuario='admin'")
        Using v_cli As New Net.Http.HttpClient()
            Assert.Equal(Net.HttpStatusCode.Forbidden, v_cli.GetAsync(Sitio.Base & "/archivos/temp/doc_documento_solicitud_" & usuario.ToString() & ".dat").Result.StatusCode)
        End Using
    End Sub

End Class
