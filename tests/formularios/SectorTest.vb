Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The sector form, driven over HTTP as a person would.</summary>
Public Class SectorTest

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, to tell inserts from updates.
    ''' </summary>
    Private Shared Function Contar(ByVal p_sector As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from ter_sector where sector=@p0", p_sector))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' Separate GUID fragments make the two names differ after the shared "Sector " prefix.
        Dim sector = "Sector A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim otro = "Sector B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/ter/ter_sector.aspx")
        ' The first sector is saved with code TA, and the second below with TB.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sector", sector}, {"txt_sector_codigo", "TA"}}, "imbGuardar")
        Assert.Equal(1, Contar(sector))
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sector", otro}, {"txt_sector_codigo", "TB"}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by part of the name finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' Substring(7) drops "Sector " and leaves "A " plus the fragment, which only the first
        ' name contains.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sector", sector.Substring(7)}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(sector, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' Open it from the grid, change the code and save: the same row is updated.
        s.ElegirFila(0)
        Assert.Equal(sector, s.Valor("txt_sector"))
        ' Only the code changes, to TC. Reading it by name with the count still at 1 shows the
        ' same row was updated.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sector_codigo", "TC"}}, "imbGuardar")
        Assert.Equal("TC", Conexion.f_obj_escalar("select sector_codigo from ter_sector where sector=@p0", sector).ToString())
        Assert.Equal(1, Contar(sector))

        ' Duplicate then save inserts a copy with the same name, so the count becomes 2.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(sector))

        s.Enviar(Nothing, "btn_nuevo")
        ' The count is taken after btn_nuevo clears the form, so an accepted empty name would show
        ' as antes plus one.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from ter_sector"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sector", ""}, {"txt_sector_codigo", "VACIO"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from ter_sector")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
