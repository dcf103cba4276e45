Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The report-option form, driven over HTTP as a person would.</summary>
Public Class OpcionReporteTest

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, to tell inserts from updates.
    ''' </summary>
    Private Shared Function Contar(ByVal p_opcion As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from rep_opcionReporte where opcionReporte=@p0", p_opcion))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' Each name has its own GUID fragment, so the two share only the "Opcion " prefix.
        Dim opcion = "Opcion A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim otra = "Opcion B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/rep/rep_opcionReporte.aspx")
        ' The first option is saved with code OA. The count of 1 confirms one row was inserted.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_opcionReporte", opcion}, {"txt_opcionReporte_codigo", "OA"}}, "imbGuardar")
        Assert.Equal(1, Contar(opcion))
        ' btn_nuevo clears the form so the next save inserts rather than overwrites.
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_opcionReporte", otra}, {"txt_opcionReporte_codigo", "OB"}}, "imbGuardar")
        Assert.Equal(1, Contar(otra))

        ' Search by code finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' Substring(7) drops the seven characters of "Opcion " and keeps "A " plus the fragment,
        ' e.g. "Opcion A 3f9c1e" gives "A 3f9c1e". Only the first name contains that.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_opcionReporte", opcion.Substring(7)}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(opcion, grilla)
        Assert.DoesNotContain(otra, grilla)

        ' Open it from the grid, change the code and save: the same row is updated.
        s.ElegirFila(0)
        Assert.Equal(opcion, s.Valor("txt_opcionReporte"))
        ' Only the code changes to OC. Reading it back by name, with the count still 1, shows the
        ' opened row was updated.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_opcionReporte_codigo", "OC"}}, "imbGuardar")
        Assert.Equal("OC", Conexion.f_obj_escalar("select opcionReporte_codigo from rep_opcionReporte where opcionReporte=@p0", opcion).ToString())
        Assert.Equal(1, Contar(opcion))

        ' Duplicate then save inserts a copy with the same name, so the count becomes 2.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(opcion))

        s.Enviar(Nothing, "btn_nuevo")
        ' The count is taken after the form is cleared, so an accepted empty name would show as
        ' antes plus one.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from rep_opcionReporte"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_opcionReporte", ""}, {"txt_opcionReporte_codigo", "VACIA"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from rep_opcionReporte")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
