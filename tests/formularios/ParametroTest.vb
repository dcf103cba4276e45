Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The licence-parameter form, driven over HTTP as a person would.</summary>
Public Class ParametroTest

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, to tell inserts from updates.
    ''' </summary>
    Private Shared Function Contar(ByVal p_parametro As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from lic_parametro where parametro=@p0", p_parametro))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' Separate GUID fragments make the two names differ after the shared "Parametro " prefix.
        Dim parametro = "Parametro A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim otro = "Parametro B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/lic/lic_parametro.aspx")
        ' The description goes through the nested text control's field name,
        ' txt_descripcion$txt_texto.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_parametro", parametro}, {"txt_parametro_codigo", "PA"}, {"txt_descripcion$txt_texto", "Usuarios simultaneos"}}, "imbGuardar")
        Assert.Equal(1, Contar(parametro))
        s.Enviar(Nothing, "btn_nuevo")
        ' The second parameter is saved without a description, which shows the description is
        ' optional.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_parametro", otro}, {"txt_parametro_codigo", "PB"}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by name finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' Substring(10) drops "Parametro " and leaves "A " plus the fragment, which the second
        ' name does not contain.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_parametro", parametro.Substring(10)}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(parametro, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' Open it from the grid, change the description and save: the same row is updated.
        s.ElegirFila(0)
        Assert.Equal(parametro, s.Valor("txt_parametro"))
        ' Only the description is posted. Reading it back by name checks that the opened row took
        ' the change.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_descripcion$txt_texto", "Equipos"}}, "imbGuardar")
        Assert.Equal("Equipos", Conexion.f_obj_escalar("select descripcion from lic_parametro where parametro=@p0", parametro).ToString())

        ' Duplicate then save inserts a copy with the same name, so the count reaches 2.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(parametro))

        ' The code is required too: without it nothing is saved.
        s.Enviar(Nothing, "btn_nuevo")
        ' The count is taken after the form is cleared, so a save without a code would show as
        ' antes plus one.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from lic_parametro"))
        ' The name is filled and only the code is empty, so the refusal comes from the code alone.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_parametro", "Sin codigo"}, {"txt_parametro_codigo", ""}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from lic_parametro")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
