Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The session form, driven over HTTP as a person would.</summary>
Public Class SesionTest

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, to tell inserts from updates.
    ''' </summary>
    Private Shared Function Contar(ByVal p_sesion As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from seg_sesion where sesion=@p0", p_sesion))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' The key ends both names and both codes, so the values are new on every run.
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim sesion = "Sesion A " & clave
        Dim otra = "Sesion B " & clave
        s.Abrir("/forms/seg/seg_sesion.aspx")
        ' The codes are "SA" and "SB" plus the key, so each code is tied to one of the two
        ' sessions.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sesion", sesion}, {"txt_sesion_codigo", "SA" & clave}}, "imbGuardar")
        Assert.Equal(1, Contar(sesion))
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sesion", otra}, {"txt_sesion_codigo", "SB" & clave}}, "imbGuardar")
        Assert.Equal(1, Contar(otra))

        ' Search by code finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' The search posts only the code field, and "SA" plus the key matches the first session
        ' and not the second.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sesion_codigo", "SA" & clave}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(sesion, grilla)
        Assert.DoesNotContain(otra, grilla)

        s.ElegirFila(0)
        Assert.Equal(sesion, s.Valor("txt_sesion"))
        ' The code changes to "SC" plus the key and is read back by the session name to confirm
        ' the opened row changed.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sesion_codigo", "SC" & clave}}, "imbGuardar")
        Assert.Equal("SC" & clave, Conexion.f_obj_escalar("select sesion_codigo from seg_sesion where sesion=@p0", sesion).ToString())

        ' Duplicate then save inserts a copy with the same name, so the count becomes 2.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(sesion))

        ' Saving with the code empty saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        ' The count is taken after the form is cleared, so a save without a code would show as
        ' antes plus one.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from seg_sesion"))
        ' The name is filled and only the code is empty, so the refusal comes from the code alone.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_sesion", "Sesion vacia " & clave}, {"txt_sesion_codigo", ""}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from seg_sesion")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
