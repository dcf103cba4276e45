Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The brand form, driven over HTTP as a person would.</summary>
Public Class MarcaTest

    Private Shared Function Contar(ByVal p_marca As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from cat_marca where marca=@p0", p_marca))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreDuplicaYValida()
        Dim s As New Sitio()
        Dim marca = "Marca A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim otra = "Marca B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/cat/cat_marca.aspx")
        Assert.Contains(">Marca<", s.Html)
        ' The manufacturer lookup lists only third parties flagged as manufacturers.
        Dim fabricante = Conexion.f_obj_escalar("select id from ter_tercero where esFabricante=1 order by id limit 1").ToString()
        Assert.Matches("<option[^>]*value=""" & fabricante & """", s.Html)

        s.Enviar(New Dictionary(Of String, String) From {{"txt_marca", marca}, {"txt_marca_codigo", "MA"}, {"bus_tercero_fabricante$drpListado", fabricante}}, "imbGuardar")
        Assert.Equal(1, Contar(marca))
        Assert.Contains(marca, s.Html)
        s.Enviar(New Dictionary(Of String, String) From {{"txt_marca", otra}, {"txt_marca_codigo", "OT"}}, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_marca", otra}, {"txt_marca_codigo", "OT"}}, "imbGuardar")

        ' Search by part of the name finds it and not the other brand.
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_marca", marca.Substring(3)}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(marca, grilla)
        Assert.DoesNotContain(otra, grilla)

        ' Picking the row opens the record; duplicating saves a copy with a new id.
        s.ElegirFila(0)
        Assert.Equal(marca, s.Valor("txt_marca"))
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(marca))
        Assert.Equal(fabricante, Conexion.f_obj_escalar("select max(id_tercero_fabricante) from cat_marca where marca=@p0", marca).ToString())

        ' Saving with the name empty shows the required-field message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from cat_marca"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_marca", ""}, {"txt_marca_codigo", "VACIA"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from cat_marca")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
