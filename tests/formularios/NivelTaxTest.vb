Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The taxonomy-level form, driven over HTTP: the level names a table of the database, its main column and a filter.</summary>
Public Class NivelTaxTest

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, so the tests can tell an insert (the count
    ''' grows) from an update (it stays the same).
    ''' </summary>
    Private Shared Function Contar(ByVal p_nivel As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from tax_nivelTax where nivelTax=@p0", p_nivel))
    End Function

    ''' <summary>
    ''' Builds the five posted fields for one level: name, table, main column, filter, and the
    ''' esEquipo radio value ("0" or "1"). Callers may add keys to the returned dictionary, as the
    ''' parent lookup does below.
    ''' </summary>
    Private Shared Function Campos(ByVal p_nivel As String, ByVal p_tabla As String, ByVal p_columna As String, ByVal p_filtro As String, ByVal p_esEquipo As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"txt_nivelTax", p_nivel}, {"txt_tabla", p_tabla}, {"txt_columnaPrincipal", p_columna}, {"txt_filtro", p_filtro}, {"rbl_esEquipo", p_esEquipo}}
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim etiqueta = Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Both names carry the same tag, so a search by the tag reaches both and the equipment
        ' flag is what separates them.
        Dim padre = "Nivel " & etiqueta & " A", hijo = "Nivel " & etiqueta & " B"
        s.Abrir("/forms/tax/tax_nivelTax.aspx")
        ' The parent level points at cat_marca, column marca, with filter active=1, and is not
        ' equipment. The typed table name is then checked in its stored form.
        s.Enviar(Campos(padre, "cat_marca", "marca", "active=1", "0"), "imbGuardar")
        ' The table is stored as its view.
        Assert.Equal("view_cat_marca", Conexion.f_obj_escalar("select tabla from tax_nivelTax where nivelTax=@p0", padre).ToString())
        ' The parent's id, as text, is the value the parent lookup list posts as its selection.
        Dim idPadre = Conexion.f_obj_escalar("select id from tax_nivelTax where nivelTax=@p0", padre).ToString()
        ' Reopening the page gives a blank form for the second level.
        s.Abrir("/forms/tax/tax_nivelTax.aspx")
        Dim v = Campos(hijo, "ter_tercero", "tercero", "esCliente=1", "1")
        ' Selecting the parent in the lookup makes the second level a child of the first.
        v("bus_nivelTax$drpListado") = idPadre
        s.Enviar(v, "imbGuardar")
        Assert.Equal(1, Contar(hijo))

        ' Search by name and "is equipment" finds the second level only.
        s.Enviar(Nothing, "btn_buscar")
        ' Only the child was saved with esEquipo=1, so the grid should list the child and not the
        ' parent.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_nivelTax", etiqueta}, {"rbl_esEquipo", "1"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(hijo, grilla)
        Assert.DoesNotContain(padre, grilla)

        ' Opened, it shows the table without the view prefix; a changed filter is saved on the same row.
        s.ElegirFila(0)
        ' The stored value is view_ter_tercero, but the opened form shows ter_tercero. The next
        ' save must add the prefix back, which is checked after it.
        Assert.Equal("ter_tercero", s.Valor("txt_tabla"))
        ' Only the filter is posted. Both the new filter and the re-prefixed table are then read
        ' from the same named row.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_filtro", "esProveedor=1"}}, "imbGuardar")
        Assert.Equal("esProveedor=1", Conexion.f_obj_escalar("select filtro from tax_nivelTax where nivelTax=@p0", hijo).ToString())
        Assert.Equal("view_ter_tercero", Conexion.f_obj_escalar("select tabla from tax_nivelTax where nivelTax=@p0", hijo).ToString())

        ' The copy keeps its parent: max(id_nivelTax) over the two rows with this name still
        ' equals idPadre.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(hijo))
        Assert.Equal(idPadre, Conexion.f_obj_escalar("select max(id_nivelTax) from tax_nivelTax where nivelTax=@p0", hijo).ToString())

        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from tax_nivelTax"))
        ' An empty table name is refused with the required-field message, and the total row count
        ' stays at antes.
        s.Enviar(Campos("Sin tabla", "", "marca", "1=1", "0"), "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from tax_nivelTax")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

    ''' <summary>The table, its column and the filter are checked against the database before saving.</summary>
    <Theory>
    <InlineData("tabla_que_no_existe", "marca", "1=1", "tax_tabla")>
    <InlineData("mar", "marca", "1=1", "tax_tabla")>
    <InlineData("cat_marca", "columna_que_no_existe", "1=1", "tax_tablaColumna")>
    <InlineData("view_cat_marca", "marca", "columna_que_no_existe = 1", "tax_tablaFiltro")>
    Public Sub RechazaTablaColumnaOFiltroQueNoExisten(ByVal p_tabla As String, ByVal p_columna As String, ByVal p_filtro As String, ByVal p_mensaje As String)
        ' Each InlineData row breaks exactly one check. The table may be missing, or "mar" (a
        ' fragment, not a table); the column may be missing; or the filter may name a missing
        ' column. Each case names the resource key of the expected message. A table given already
        ' as view_cat_marca passes the table check, since that case fails only on its filter.
        Dim s As New Sitio()
        ' A fresh name means Contar returning 0 proves the refused level was not saved.
        Dim nivel = "Nivel invalido " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/tax/tax_nivelTax.aspx")
        s.Enviar(Campos(nivel, p_tabla, p_columna, p_filtro, "0"), "imbGuardar")
        Assert.Equal(0, Contar(nivel))
        ' The message is looked up by its resource key and HTML-encoded before searching. The page
        ' carries the text encoded, so characters such as quotes or accents would not match raw.
        Assert.Contains(Net.WebUtility.HtmlEncode(Resources.res_metadata.ResourceManager.GetString(p_mensaje)), s.Html)
    End Sub

End Class
