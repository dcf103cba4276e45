Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The contract-type form, driven over HTTP as a person would.</summary>
Public Class TipoContratoTest

    ''' <summary>
    ''' Counts contract types by exact name; the random suffix keeps earlier runs out of the count.
    ''' </summary>
    Private Shared Function Contar(ByVal p_tipo As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from cnt_tipoContrato where tipoContrato=@p0", p_tipo))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' Each name gets its own random slice, so the two names differ beyond their "Tipo A"/"Tipo
        ' B" part.
        Dim tipo = "Tipo A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim otro = "Tipo B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/cnt/cnt_tipoContrato.aspx")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tipoContrato", tipo}, {"txt_tipoContrato_codigo", "TA"}}, "imbGuardar")
        Assert.Equal(1, Contar(tipo))
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tipoContrato", otro}, {"txt_tipoContrato_codigo", "TB"}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by part of the name finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' Substring(5) drops "Tipo ", leaving for example "A 1a2b3c". That text never occurs in
        ' the "Tipo B …" name, so the second row must be absent.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tipoContrato", tipo.Substring(5)}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(tipo, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' Open it from the grid, change the code and save: the same row is updated.
        s.ElegirFila(0)
        Assert.Equal(tipo, s.Valor("txt_tipoContrato"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tipoContrato_codigo", "TC"}}, "imbGuardar")
        Assert.Equal("TC", Conexion.f_obj_escalar("select tipoContrato_codigo from cnt_tipoContrato where tipoContrato=@p0", tipo).ToString())
        Assert.Equal(1, Contar(tipo))

        ' Duplicating and saving with no edits stores a second row with the same name. The
        ' expected count of 2 shows names are not unique here.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(tipo))

        s.Enviar(Nothing, "btn_nuevo")
        ' Counts the whole table, because a row with an empty name cannot be found by name.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from cnt_tipoContrato"))
        ' Only the name is empty; the code "VACIO" is filled, so the refusal comes from the name
        ' alone.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tipoContrato", ""}, {"txt_tipoContrato_codigo", "VACIO"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from cnt_tipoContrato")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
