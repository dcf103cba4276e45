Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The third-party form, driven over HTTP as a person would: unique NIT, first branch, a prospect's quotation.</summary>
Public Class TerceroTest

    ''' <summary>
    ''' Counts rows whose name matches p_tercero exactly. Every name in the test carries a random
    ''' key, so each expected count starts from zero for that run.
    ''' </summary>
    Private Shared Function Contar(ByVal p_tercero As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from ter_tercero where tercero=@p0", p_tercero))
    End Function

    ''' <summary>
    ''' Returns the lowest id with that name, as text ready to pass as a parameter. Once a duplicate
    ''' shares the name, min keeps pointing at the first row saved.
    ''' </summary>
    Private Shared Function Id(ByVal p_tercero As String) As String
        Return Conexion.f_obj_escalar("select min(id) from ter_tercero where tercero=@p0", p_tercero).ToString()
    End Function

    <Fact>
    Public Sub CreaConSucursalValidaNitCotizaProspectoBuscaAbreCambiaDuplicaYValida()
        ' One random key per run feeds every name and NIT. The NIT uniqueness checks below
        ' therefore only collide with rows this test made.
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim tercero = "Cliente A " & clave, otro = "Cliente B " & clave, prospecto = "Prospecto " & clave
        ' Base fields for a plain client: only the client flag is on. Zone, state and nature take
        ' the lowest existing id, so no fixed seed ids are needed. Each post copies this
        ' dictionary, so the base is never altered.
        Dim cliente = New Dictionary(Of String, String) From {
            {"rbl_esProspecto", "0"}, {"rbl_esCliente", "1"}, {"rbl_esProveedor", "0"}, {"rbl_esTransportador", "0"}, {"rbl_esFabricante", "0"}, {"rbl_esEmpresaPropia", "0"},
            {"bus_zona$drpListado", Conexion.f_obj_escalar("select min(id) from gen_zona").ToString()},
            {"bus_estadoTercero$drpListado", Conexion.f_obj_escalar("select min(id) from ter_estadoTercero").ToString()},
            {"bus_naturalezaTercero$drpListado", Conexion.f_obj_escalar("select min(id) from ter_naturalezaTercero").ToString()},
            {"txt_direccion", "Calle 1"}, {"txt_telefono", "6015550000"}}
        ' The sector is sent only with the first client, so the sector link check applies to that
        ' client alone.
        Dim sector = Conexion.f_obj_escalar("select min(id) from ter_sector").ToString()
        Dim s As New Sitio()
        s.Abrir("/forms/ter/ter_tercero.aspx")
        ' The From initializer calls Add on the copy, which throws on a key already in the base.
        ' Only keys absent from cliente may be added this way.
        s.Enviar(New Dictionary(Of String, String)(cliente) From {{"txt_tercero", tercero}, {"txt_tercero_nombreCorto", "CA"}, {"txt_tercero_nit", "A-" & clave}, {"bus_sector$lstListado", sector}}, "imbGuardar")
        Assert.Equal(1, Contar(tercero))
        ' Its first branch is made with it, coded after the NIT, and its sector is linked.
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from ter_sucursal where id_tercero=@p0 and sucursal_codigo=@p1", Id(tercero), "A-" & clave & "-1")))
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from ter_tercero_sector where active=1 and id_tercero=@p0 and id_sector=@p1", Id(tercero), sector)))

        ' Another client with the same NIT is refused; with its own NIT it is saved.
        s.Enviar(Nothing, "btn_nuevo")
        ' Reuses the first client's NIT, "A-" & clave. It is kept in a variable so the retry below
        ' changes only the NIT.
        Dim segundo = New Dictionary(Of String, String)(cliente) From {{"txt_tercero", otro}, {"txt_tercero_nombreCorto", "CB"}, {"txt_tercero_nit", "A-" & clave}}
        s.Enviar(segundo, "imbGuardar")
        Assert.Equal(0, Contar(otro))
        Assert.Contains(Resources.res_mensajes.nitInvalido, s.Html)
        ' The indexer replaces the existing key. Add would throw here.
        segundo("txt_tercero_nit") = "B-" & clave
        s.Enviar(segundo, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' A prospect needs only its name, contact and phone, and gets its first quotation, opened in a new window.
        s.Enviar(Nothing, "btn_nuevo")
        ' Only the prospect flag, name, contact, phone and a quotation subtype are posted. The
        ' subtype is the lowest-id subtype of document type 4.
        s.Enviar(New Dictionary(Of String, String) From {{"rbl_esProspecto", "1"}, {"rbl_esEmpresaPropia", "0"}, {"txt_tercero", prospecto}, {"txt_contacto", "Ana"}, {"txt_telefono", "3000000000"},
                 {"bus_subtipoCotizacion$drpListado", Conexion.f_obj_escalar("select id from doc_subtipoDocumento where id_tipoDocumento=4 order by id limit 1").ToString()}}, "imbGuardar")
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from ter_tercero where esProspecto=1 and tercero=@p0", prospecto)))
        ' The quotation is taken to be the newest document whose client is the prospect. The page
        ' must link to exactly that id.
        Dim cotizacion = Conexion.f_obj_escalar("select max(id) from doc_documento where id_tercero_cliente=@p0", Id(prospecto)).ToString()
        Assert.Contains("doc_documento_cotizacion.aspx?id=" & cotizacion, s.Html)

        ' btn_buscar switches the form to search mode, so the following imbGuardar runs a search
        ' rather than a save.
        s.Enviar(Nothing, "btn_buscar")
        ' "A-" & clave matches the first client's NIT but not the second's "B-" NIT, which the
        ' grid check relies on.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tercero_nit", "A-" & clave}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(tercero, grilla)
        Assert.DoesNotContain(otro, grilla)
        ' Opens the first grid row, which the next assertion expects to be the first client.
        s.ElegirFila(0)
        Assert.Equal(tercero, s.Valor("txt_tercero"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tercero_codigo", "CA2"}}, "imbGuardar")
        Assert.Equal("CA2", Conexion.f_obj_escalar("select tercero_codigo from ter_tercero where tercero=@p0", tercero).ToString())

        ' The copy keeps the name but needs a fresh NIT ("C-"), since a repeated NIT is refused as
        ' shown above.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tercero_nit", "C-" & clave}}, "imbGuardar")
        Assert.Equal(2, Contar(tercero))

        s.Enviar(Nothing, "btn_nuevo")
        ' The table-wide count is needed because a row with an empty name cannot be found by name.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from ter_tercero"))
        ' Every other required value is filled from the base, so the empty name is the only cause
        ' of the refusal.
        s.Enviar(New Dictionary(Of String, String)(cliente) From {{"txt_tercero", ""}, {"txt_tercero_nombreCorto", "CD"}, {"txt_tercero_nit", "D-" & clave}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from ter_tercero")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
