Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The report form, driven over HTTP as a person would.</summary>
Public Class ReporteTest

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, to tell inserts from updates.
    ''' </summary>
    Private Shared Function Contar(ByVal p_reporte As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from rep_reporte where reporte=@p0", p_reporte))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreDuplicaYValida()
        Dim s As New Sitio()
        ' The two report names share this prefix, so a search by the prefix reaches both.
        Dim prefijo = "Reporte " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim reporte = prefijo & " A", otro = prefijo & " B"
        ' The test needs at least one row in rep_funcionalidad. Its id is posted as the selected
        ' functionality.
        Dim funcionalidad = Conexion.f_obj_escalar("select id from rep_funcionalidad order by id limit 1").ToString()
        s.Abrir("/forms/rep/rep_reporte.aspx")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_reporte", reporte}, {"txt_reporte_codigo", "RA"}, {"bus_funcionalidad$drpListado", funcionalidad},
                 {"txt_orden", "3"}, {"rbl_esFormato", "1"}, {"rbl_tieneGraficos", "0"}, {"rbl_basica", "1"}}, "imbGuardar")
        ' A single query checks all three flags, the order and the functionality together, so a
        ' count of 1 means every posted value was stored.
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from rep_reporte where reporte=@p0 and esFormato=1 and basica=1 and tieneGraficos=0 and orden=3 and id_funcionalidad=@p1", reporte, funcionalidad)))
        s.Enviar(Nothing, "btn_nuevo")
        ' The second report takes the opposite flags, so esFormato separates the two in the search
        ' below.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_reporte", otro}, {"rbl_esFormato", "0"}, {"rbl_tieneGraficos", "1"}, {"rbl_basica", "0"}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by name and the format flag finds the first and not the second.
        s.Abrir("/forms/rep/rep_reporte.aspx")
        ' The page was reopened fresh before switching to search mode.
        s.Enviar(Nothing, "btn_buscar")
        ' Searching by the prefix with esFormato=1 should list only the first report.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_reporte", prefijo}, {"rbl_esFormato", "1"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(reporte, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' Picking the row opens it; a change is saved; duplicating saves a copy.
        s.ElegirFila(0)
        Assert.Equal(reporte, s.Valor("txt_reporte"))
        ' Only the order changes. Reading 7 back by name confirms the opened row was updated.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_orden", "7"}}, "imbGuardar")
        Assert.Equal(7, CInt(Conexion.f_obj_escalar("select orden from rep_reporte where reporte=@p0", reporte)))
        ' Duplicate then save inserts a copy with the same name, so the count becomes 2.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(reporte))

        ' Saving with the name empty shows the required-field message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        ' The count is taken after the form is cleared, so an accepted empty name would show as
        ' antes plus one.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from rep_reporte"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_reporte", ""}, {"rbl_esFormato", "0"}, {"rbl_tieneGraficos", "0"}, {"rbl_basica", "0"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from rep_reporte")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
