Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The lookup control, driven through the brand form's manufacturer lookup.</summary>
Public Class BusquedaAvanzadaTest

    Private Shared Function Lista(ByVal p_html As String) As String
        Return Regex.Match(p_html, "<select[^>]*bus_tercero_fabricante[^>]*>.*?</select>", RegexOptions.Singleline).Value
    End Function

    <Fact>
    Public Sub ListaSoloFabricantesYConservaElValor()
        Dim sufijo = Guid.NewGuid().ToString("N").Substring(0, 8)
        Conexion.f_int_ejecutar("insert into ter_tercero (tercero, esFabricante, eid, active) values (@p0, 1, 1, 1), (@p1, 0, 1, 1)", "Fab " & sufijo, "NoFab " & sufijo)
        Dim fab = Conexion.f_obj_escalar("select id from ter_tercero where tercero=@p0", "Fab " & sufijo).ToString()
        Dim noFab = Conexion.f_obj_escalar("select id from ter_tercero where tercero=@p0", "NoFab " & sufijo).ToString()
        Try
            Dim s As New Sitio()
            s.Abrir("/forms/cat/cat_marca.aspx")
            ' The filter esFabricante = 'True' keeps the third party that is not a manufacturer out.
            Assert.Contains("value=""" & fab & """>Fab " & sufijo, Lista(s.Html))
            Assert.DoesNotContain("value=""" & noFab & """", Lista(s.Html))

            ' A postback that does not save (turning the field help on) keeps the choice and gives
            ' the lookup its help balloon.
            s.Enviar(New Dictionary(Of String, String) From {
                {"bus_tercero_fabricante$drpListado", fab}, {"chb_ayudaCampo", "on"}, {"__EVENTTARGET", s.Nombre("chb_ayudaCampo")}})
            Assert.Matches("<option (selected=""selected"" value=""" & fab & """|value=""" & fab & """ selected=""selected"")>", Lista(s.Html))
            Assert.Contains(Resources.res_campoAyuda.cat_marca_id_tercero_fabricante, Lista(s.Html))
        Finally
            Conexion.f_int_ejecutar("delete from ter_tercero where tercero in (@p0, @p1)", "Fab " & sufijo, "NoFab " & sufijo)
        End Try
    End Sub

End Class
