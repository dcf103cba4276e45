Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos
Imports capadatos.samm_datos

''' <summary>
''' The rental form, driven over HTTP as a person would: a rental created from a work order links
''' its equipment; a work order whose equipment is already rented (db/97_f8b.sql) is refused.
''' </summary>
Public Class AlquilerTest

    Private Shared Function Contar(ByVal p_codigo As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from doc_documento where id_tipoDocumento=9 and documento_codigo=@p0", p_codigo))
    End Function

    ''' <summary>A work order of the demo client on a new, free equipment.</summary>
    Private Shared Function f_int_crearOT(ByVal p_str_serial As String, ByRef p_int_equipo As Integer) As Integer
        Dim v_equ As New equ_equipo() With {.a_str_equipo_serial = p_str_serial, .a_int_id_estadoEquipo = 1, .a_int_id_tercero = 2, .a_int_id_sucursal = 2}
        Assert.Equal("", v_equ.f_strInsertar("", "1"))
        p_int_equipo = v_equ.a_int_id
        Dim v_ot As New doc_documento_ot(0, 1) With {.a_str_documento_ot = "OT " & p_str_serial, .a_int_id_equipo = v_equ.a_int_id, .a_int_id_sucursal = 2,
            .a_int_id_subtipoDocumento = 2, .a_int_id_prioridadDocumento = 4, .a_int_id_moneda = 1, .a_int_id_tercero_cliente = 2,
            .a_dat_fecha_fh = Date.Today.AddDays(-1), .a_dat_fechaSugerida_fh = Date.Today.AddDays(1), .a_dat_fechaLimite_fh = Date.Today.AddDays(2)}
        v_ot.a_int_id_estadoTipoDocumento = CInt(Conexion.f_obj_escalar("select id from doc_estadoTipoDocumento where id_tipoDocumento=2 and estadoTipoDocumento_codigo='NUE'"))
        Assert.Equal("", v_ot.f_strInsertar("", "1"))
        Return v_ot.a_int_id
    End Function

    <Fact>
    Public Sub CreaDesdeOTRechazaEquipoAlquiladoBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim equipo As Integer
        Dim ot = f_int_crearOT("EQ-" & clave, equipo)
        Dim datos = New Dictionary(Of String, String) From {{"bus_subtipoDocumento$drpListado", "9"}, {"drp_mesVencido", "1"}, {"txt_alquiler_codigo", "A" & clave}}

        ' From the work order: its client and text come filled in; saving links its equipment.
        s.Abrir("/forms/doc/doc_documento_alquiler.aspx?src=" & ot)
        Assert.Equal("OT EQ-" & clave, s.Valor("txt_alquiler"))
        s.Enviar(datos, "imbGuardar")
        Assert.Equal(1, Contar("A" & clave))
        Dim id = CInt(Conexion.f_obj_escalar("select id from doc_documento where id_tipoDocumento=9 and documento_codigo=@p0", "A" & clave))
        Assert.Equal(ot, CInt(Conexion.f_obj_escalar("select id_documento from doc_documento where id=@p0", id)))
        Assert.Equal(2, CInt(Conexion.f_obj_escalar("select id_tercero_cliente from doc_documento where id=@p0", id)))
        Assert.Equal(ot, CInt(Conexion.f_obj_escalar("select `id_documento.ot` from `doc_documento.alquiler` where id=@p0", id)))
        Assert.Equal(id, CInt(Conexion.f_obj_escalar("select `id_documento.alquiler` from equ_detalleAlquiler where active=1 and id_equipo=@p0", equipo)))

        ' The seeded work order's equipment is already rented: the rental is refused.
        Dim otAlquilada = CInt(Conexion.f_obj_escalar("select id from doc_documento where documento_codigo='OT-F8B-ALQ'"))
        s.Abrir("/forms/doc/doc_documento_alquiler.aspx?src=" & otAlquilada)
        datos("txt_alquiler_codigo") = "R" & clave
        s.Enviar(datos, "imbGuardar")
        Assert.Equal(0, Contar("R" & clave))
        Assert.Contains("EQ-F8B-ALQ", s.Html)

        ' A second rental without a source, of the subtype named by ?st=, and its copy, then search by code.
        s.Abrir("/forms/doc/doc_documento_alquiler.aspx?st=10")
        datos.Remove("bus_subtipoDocumento$drpListado")
        datos("txt_alquiler_codigo") = "B" & clave
        datos("bus_tercero$drpListado") = "2"
        datos("bus_prioridadDocumento$drpListado") = "25"
        datos("txt_alquiler") = "Alquiler B " & clave
        datos("fec_fechaCompromiso_ff$txt_fecha") = Date.Today.ToString("dd/MM/yyyy")
        s.Enviar(datos, "imbGuardar")
        Assert.Equal(1, Contar("B" & clave))
        Assert.Equal(10, CInt(Conexion.f_obj_escalar("select id_subtipoDocumento from doc_documento where id_tipoDocumento=9 and documento_codigo=@p0", "B" & clave)))
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar("B" & clave))
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_alquiler_codigo", "A" & clave}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains("A" & clave, grilla)
        Assert.DoesNotContain("B" & clave, grilla)

        ' Opened, its subtype is locked: rendered disabled, so saving keeps it.
        s.ElegirFila(0)
        Assert.Equal("A" & clave, s.Valor("txt_alquiler_codigo"))
        Assert.Matches("<select[^>]*bus_subtipoDocumento\$drpListado""[^>]*disabled=""disabled""", s.Html)
        s.Enviar(New Dictionary(Of String, String) From {{"txt_alquiler", "Cambiado " & clave}}, "imbGuardar")
        Assert.Equal("Cambiado " & clave, Conexion.f_obj_escalar("select `documento.alquiler` from `doc_documento.alquiler` where id=@p0", id).ToString())
        Assert.Equal(9, CInt(Conexion.f_obj_escalar("select id_subtipoDocumento from doc_documento where id=@p0", id)))


        ' Saving with the client empty shows the message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from doc_documento"))
        datos("txt_alquiler_codigo") = "V" & clave
        datos("bus_tercero$drpListado") = ""
        s.Enviar(datos, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from doc_documento")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
