Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The equipment catalogue form, driven over HTTP as a person would: inventory codes stay unique.</summary>
Public Class CatalogoEquipoTest

    Private Shared Function Contar(ByVal p_equipo As String) As Integer
        ' The backticks are needed because both the table and the column have a dot in their
        ' names.
        Return CInt(Conexion.f_obj_escalar("select count(*) from `cat_catalogo.equipo` where `catalogo.equipo`=@p0", p_equipo))
    End Function

    <Fact>
    Public Sub CreaValidaCodigoBuscaPorFamiliaAbreCambiaDuplicaYValida()
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Both names share the key, so a text search on it matches both items.
        Dim equipo = "Compresor A " & clave, otro = "Compresor B " & clave
        ' Any existing brand will do, and min(id) picks one that is sure to exist.
        Dim marca = Conexion.f_obj_escalar("select min(id) from cat_marca").ToString()
        ' The search by the root family also finds items of its grandchildren.
        Dim raiz = Conexion.f_obj_escalar("select id from gen_familia where familia_codigo='FEQ'").ToString()
        ' The first item is filed under this grandchild family, and the search by the root must
        ' still reach it.
        Dim nieta = Conexion.f_obj_escalar("select id from gen_familia where familia_codigo='FEQ-CO-TO'").ToString()
        Dim s As New Sitio()
        s.Abrir("/forms/cat/cat_catalogo_equipo.aspx")
        ' The description field is posted under a nested control name, txt_descripcion$txt_texto.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_catalogo_equipo", equipo}, {"txt_codigoInventario", "IA-" & clave}, {"txt_catalogo_codigo", "CA"},
                 {"bus_marca$drpListado", marca}, {"bus_familia$drpListado", nieta}, {"rbl_esNacional", "1"}, {"txt_precioVenta", "2500"}, {"txt_descripcion$txt_texto", "Prueba"}}, "imbGuardar")
        Assert.Equal(1, Contar(equipo))

        ' A second item with the same inventory code is refused; with its own code it is saved.
        s.Enviar(Nothing, "btn_nuevo")
        ' The second item reuses the first item's inventory code on purpose, and it has no family,
        ' so a search by family leaves it out.
        Dim segundo = New Dictionary(Of String, String) From {{"txt_catalogo_equipo", otro}, {"txt_codigoInventario", "IA-" & clave}, {"txt_catalogo_codigo", "CB"},
                 {"bus_marca$drpListado", marca}, {"rbl_esNacional", "0"}}
        s.Enviar(segundo, "imbGuardar")
        ' The repeated inventory code blocks the save: no row is written and the codigoNoValido
        ' message is shown.
        Assert.Equal(0, Contar(otro))
        Assert.Contains(Resources.res_mensajes.codigoNoValido, s.Html)
        segundo("txt_codigoInventario") = "IB-" & clave
        ' The same post with a new code is saved, so the inventory code alone was the cause of the
        ' refusal.
        s.Enviar(segundo, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        s.Enviar(Nothing, "btn_buscar")
        ' The text matches both items, so the family filter alone decides, and only the item under
        ' the root's grandchild is returned.
        s.Enviar(New Dictionary(Of String, String) From {{"bus_familia$drpListado", raiz}, {"txt_catalogo_equipo", clave}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(equipo, grilla)
        Assert.DoesNotContain(otro, grilla)

        s.ElegirFila(0)
        Assert.Equal(equipo, s.Valor("txt_catalogo_equipo"))
        ' Only garantiaHoras is posted; the other fields keep the values of the opened record.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_garantiaHoras", "500"}}, "imbGuardar")
        Assert.Equal(500, CInt(Conexion.f_obj_escalar("select garantiaHoras from `cat_catalogo.equipo` where `catalogo.equipo`=@p0", equipo)))
        ' The count is still 1, so saving the opened record updated it instead of inserting a new
        ' one.
        Assert.Equal(1, Contar(equipo))

        s.Enviar(Nothing, "btn_duplicar")
        ' The copy needs its own inventory code to be accepted, and that code is sent in the same
        ' post as the save.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_codigoInventario", "IC-" & clave}}, "imbGuardar")
        Assert.Equal(2, Contar(equipo))

        s.Enviar(Nothing, "btn_nuevo")
        ' The parent table cat_catalogo is counted, so a failed subtype save must leave no parent
        ' row behind either.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from cat_catalogo"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_catalogo_equipo", ""}, {"txt_codigoInventario", "ID-" & clave}, {"txt_catalogo_codigo", "CD"},
                 {"bus_marca$drpListado", marca}, {"rbl_esNacional", "0"}}, "imbGuardar")
        ' An unchanged count means neither table received a row from the empty-name save.
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from cat_catalogo")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
