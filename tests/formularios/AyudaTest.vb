Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The help form (a tree of entries), driven over HTTP as a person would.</summary>
Public Class AyudaTest

    Private Shared Function Contar(ByVal p_ayuda As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from gui_ayuda where ayuda=@p0", p_ayuda))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim padre = "Ayuda A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim hija = "Ayuda B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/gui/gui_ayuda.aspx")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_ayuda", padre}, {"txt_ayuda_codigo", "AA"}}, "imbGuardar")
        Assert.Equal(1, Contar(padre))
        Dim idPadre = Conexion.f_obj_escalar("select id from gui_ayuda where ayuda=@p0", padre).ToString()
        ' The second entry hangs under the first: the parent lookup lists the entries (those there when the page opened).
        s.Abrir("/forms/gui/gui_ayuda.aspx")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_ayuda", hija}, {"bus_ayuda$drpListado", idPadre}}, "imbGuardar")
        Assert.Equal(idPadre, Conexion.f_obj_escalar("select id_ayuda from gui_ayuda where ayuda=@p0", hija).ToString())

        ' Search by parent finds the child and not the parent.
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"bus_ayuda$drpListado", idPadre}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(hija, grilla)
        Assert.DoesNotContain(padre, grilla)

        ' Open it from the grid, change the code and save: the same row is updated.
        s.ElegirFila(0)
        Assert.Equal(hija, s.Valor("txt_ayuda"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_ayuda_codigo", "AB"}}, "imbGuardar")
        Assert.Equal("AB", Conexion.f_obj_escalar("select ayuda_codigo from gui_ayuda where ayuda=@p0", hija).ToString())

        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(hija))
        Assert.Equal(idPadre, Conexion.f_obj_escalar("select max(id_ayuda) from gui_ayuda where ayuda=@p0", hija).ToString())

        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from gui_ayuda"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_ayuda", ""}, {"txt_ayuda_codigo", "VACIA"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from gui_ayuda")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
