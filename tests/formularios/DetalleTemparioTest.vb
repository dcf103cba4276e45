Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The labour-time form, driven over HTTP as a person would.</summary>
Public Class DetalleTemparioTest

    ''' <summary>
    ''' Counts labour-time lines with exactly this name. The random suffix keeps rows from other
    ''' runs out of the count.
    ''' </summary>
    Private Shared Function Contar(ByVal p_tempario As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleTempario where detalleTempario=@p0", p_tempario))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim tempario = "Tempario A " & clave
        Dim hijo = "Tempario B " & clave
        ' The catalogue is found by a fixed code and the system is the lowest id. The test needs
        ' both to exist beforehand.
        Dim catalogo = Conexion.f_obj_escalar("select id from cat_catalogo where catalogo_codigo='TMP-MANT'").ToString()
        Dim sistema = Conexion.f_obj_escalar("select id from cat_sistema order by id limit 1").ToString()
        s.Abrir("/forms/cat/cat_detalleTempario.aspx")
        ' A standard quantity of "1,5" is 1.5 with a decimal comma. Order and tropicalised
        ' quantity are filled so the save is not refused.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleTempario", tempario}, {"bus_catalogo$drpListado", catalogo}, {"bus_Sistema$drpListado", sistema},
                 {"txt_cantidadEstandar", "1,5"}, {"txt_orden", "1"}, {"txt_cantidadTropicalizada", "2"}}, "imbGuardar")
        Assert.Equal(1, Contar(tempario))
        ' The first line's id is read back; it becomes the parent of the second line.
        Dim id = Conexion.f_obj_escalar("select id from cat_detalleTempario where detalleTempario=@p0", tempario).ToString()

        ' The second line hangs from the first one (the parent list is read when the page opens).
        s.Abrir("/forms/cat/cat_detalleTempario.aspx")
        ' Closing option tags are removed first so that [^/]* can run from the parent list's id to
        ' an option without stopping at a slash. The match then requires an option whose value is
        ' the new id.
        Assert.Matches("padre_drpListado""[^>]*>[^/]*<option[^>]*value=""" & id & """", Regex.Replace(s.Html, "</option>", ""))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleTempario", hijo}, {"bus_detalleTempario_padre$drpListado", id},
                 {"txt_cantidadEstandar", "3"}, {"txt_orden", "2"}, {"txt_cantidadTropicalizada", "4"}}, "imbGuardar")
        ' The second line must store the first line's id as its parent.
        Assert.Equal(id, Conexion.f_obj_escalar("select id_detalleTempario_padre from cat_detalleTempario where detalleTempario=@p0", hijo).ToString())

        ' Search by a range of the standard quantity finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' The standard quantity is limited to between 1 and 2.5. The first line (1.5) falls inside
        ' and the second (3) outside; both names contain the suffix.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleTempario", clave}, {"txt_cantidadEstandar", "1"}, {"txt_cantidadEstandar_bus", "2,5"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(tempario, grilla)
        Assert.DoesNotContain(hijo, grilla)

        s.ElegirFila(0)
        Assert.Equal(tempario, s.Valor("txt_detalleTempario"))
        ' The opened line shows 1.5 as "1,50", with two decimals and a comma.
        Assert.Equal("1,50", s.Valor("txt_cantidadEstandar"))
        ' Only the order is posted, so the opened line keeps its other values and the save updates
        ' it.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_orden", "7"}}, "imbGuardar")
        Assert.Equal(7, CInt(Conexion.f_obj_escalar("select orden from cat_detalleTempario where detalleTempario=@p0", tempario)))

        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        ' The copy must keep order 7, quantity 1.5 and the same system. Together with the
        ' original, that makes 2 matching rows.
        Assert.Equal(2, CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleTempario where detalleTempario=@p0 and orden=7 and cantidadEstandar=1.5 and id_Sistema=@p1", tempario, sistema)))

        ' Saving with the order empty saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleTempario"))
        ' The quantities are filled and only the order is empty, so the refusal comes from the
        ' missing order.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleTempario", "Tempario vacio " & clave}, {"txt_cantidadEstandar", "1"}, {"txt_orden", ""}, {"txt_cantidadTropicalizada", "1"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleTempario")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
