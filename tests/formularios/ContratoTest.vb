Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The contract form, driven over HTTP as a person would: dates in order, the provider's login contact.</summary>
Public Class ContratoTest

    ''' <summary>
    ''' Counts contracts with exactly this name. Each name in the test carries a random suffix, so
    ''' the count covers only rows this run created.
    ''' </summary>
    Private Shared Function Contar(ByVal p_contrato As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from cnt_contrato where contrato=@p0", p_contrato))
    End Function

    ''' <summary>
    ''' One session runs the whole flow because each post depends on the page state the previous one
    ''' left behind: new mode, search mode, the opened row, the duplicate.
    ''' </summary>
    <Fact>
    Public Sub CreaValidaFechasCreaContactoBuscaAbreCambiaDuplicaYValida()
        ' Takes the first 6 of the 32 hex digits of a new Guid, so names from repeated runs
        ' against the same database are unlikely to collide.
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim contrato = "Contrato A " & clave, otro = "Contrato B " & clave
        ' A service provider with no contact yet.
        Conexion.f_int_ejecutar("insert into ter_tercero (tercero, tercero_codigo, esProveedor, id_estadoTercero, eid, uid, active) values (@p0, @p1, 1, 1, 1, '', 1)", "Proveedor " & clave, "PR" & clave)
        ' The provider's id is read back by its code and posted below as the service provider. The
        ' insert gave it no contact, which is what the login check after the first save depends
        ' on.
        Dim proveedor = Conexion.f_obj_escalar("select id from ter_tercero where tercero_codigo=@p0", "PR" & clave).ToString()
        ' These fields are shared by every save: the lowest client, contract type and period ids.
        ' The test assumes each of these tables already holds at least one matching row.
        Dim datos = New Dictionary(Of String, String) From {
            {"bus_tercero$drpListado", Conexion.f_obj_escalar("select min(id) from ter_tercero where esCliente=1").ToString()},
            {"bus_tipoContrato$drpListado", Conexion.f_obj_escalar("select min(id) from cnt_tipoContrato").ToString()},
            {"bus_periodoContrato$drpListado", Conexion.f_obj_escalar("select min(id) from cnt_periodoContrato").ToString()}}
        Dim s As New Sitio()
        s.Abrir("/forms/cnt/cnt_contrato.aspx")
        ' New Dictionary(datos) copies the shared fields, and the From initializer adds the
        ' contract's own to the copy, so datos itself is unchanged for later saves. The dates are
        ' dd/MM/yyyy: 1 February 2025 to 31 January 2026.
        s.Enviar(New Dictionary(Of String, String)(datos) From {{"txt_contrato", contrato}, {"txt_numero", "N1-" & clave}, {"txt_totalContrato", "1500"},
                 {"fec_fechaInicio_ff$txt_fecha", "01/02/2025"}, {"fec_fechaFin_ff$txt_fecha", "31/01/2026"}, {"bus_tercero_servicio$drpListado", proveedor}}, "imbGuardar")
        Assert.Equal(1, Contar(contrato))
        ' The provider had no contact with a login: one was made, and the form says so.
        Assert.Contains(Resources.res_mensajes.nuevoUsuario, s.Html)
        ' The condition id_usuario>0 counts only contacts linked to a user, so exactly one contact
        ' with a login must now exist for the provider.
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from ter_contacto where id_tercero=@p0 and id_usuario>0", proveedor)))

        ' An end date not after the start saves nothing; in order, it saves.
        s.Enviar(Nothing, "btn_nuevo")
        ' Start and end are both 1 March 2025, so equal dates must also be refused, not only an
        ' end that comes before the start.
        Dim segundo = New Dictionary(Of String, String)(datos) From {{"txt_contrato", otro}, {"txt_numero", "N2-" & clave}, {"fec_fechaInicio_ff$txt_fecha", "01/03/2025"}, {"fec_fechaFin_ff$txt_fecha", "01/03/2025"}}
        s.Enviar(segundo, "imbGuardar")
        Assert.Equal(0, Contar(otro))
        Assert.Contains(Resources.res_mensajes.fechaInvalida, s.Html)
        ' The indexer replaces only the end date. The second save therefore differs from the
        ' refused one just by the date moving to 1 March 2026.
        segundo("fec_fechaFin_ff$txt_fecha") = "01/03/2026"
        s.Enviar(segundo, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by number finds the first and not the second; open it, change the code, save.
        s.Enviar(Nothing, "btn_buscar")
        ' In search mode the save button runs the search. Only the number is posted, and the two
        ' numbers differ only in their N1/N2 prefix.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_numero", "N1-" & clave}}, "imbGuardar")
        ' The lazy .*? with Singleline takes the first table whose opening tag mentions grd, up to
        ' its first closing tag, across line breaks.
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(contrato, grilla)
        Assert.DoesNotContain(otro, grilla)
        s.ElegirFila(0)
        Assert.Equal(contrato, s.Valor("txt_contrato"))
        ' The opened record shows its start date in the same dd/MM/yyyy form it was typed.
        Assert.Equal("01/02/2025", s.Valor("fec_fechaInicio_ff$txt_fecha"))
        ' Only the code is posted; the opened record's other values stay on the page. The save
        ' therefore updates that row, and the count right after stays at 1.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_contrato_codigo", "CC"}}, "imbGuardar")
        Assert.Equal("CC", Conexion.f_obj_escalar("select contrato_codigo from cnt_contrato where contrato=@p0", contrato).ToString())
        Assert.Equal(1, Contar(contrato))

        ' Duplicate copies the opened record and the save inserts it, so the count for this name
        ' goes from 1 to 2.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(contrato))

        s.Enviar(Nothing, "btn_nuevo")
        ' The whole table is counted, because a contract with an empty name cannot be counted by
        ' name.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from cnt_contrato"))
        ' Every other field is valid, so only the missing name can stop this save.
        s.Enviar(New Dictionary(Of String, String)(datos) From {{"txt_contrato", ""}, {"txt_numero", "N3-" & clave}, {"fec_fechaInicio_ff$txt_fecha", "01/03/2025"}, {"fec_fechaFin_ff$txt_fecha", "01/03/2026"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from cnt_contrato")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
