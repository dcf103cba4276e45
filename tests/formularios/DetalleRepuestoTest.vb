Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The spare-part composition form, driven over HTTP as a person would.</summary>
Public Class DetalleRepuestoTest

    ''' <summary>
    ''' Counts composition rows with exactly this name. The random suffix keeps other runs' rows out
    ''' of the count.
    ''' </summary>
    Private Shared Function Contar(ByVal p_repuesto As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleRepuesto where detalleRepuesto=@p0", p_repuesto))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim repuesto = "Repuesto A " & clave
        Dim otro = "Repuesto B " & clave
        ' Both catalogue items are found by fixed codes, so they must exist in the database before
        ' the test runs.
        Dim padre = Conexion.f_obj_escalar("select id from cat_catalogo where catalogo_codigo='REP-FILTRO'").ToString()
        Dim hijo = Conexion.f_obj_escalar("select id from cat_catalogo where catalogo_codigo='REP-EMPAQUE'").ToString()
        s.Abrir("/forms/cat/cat_detalleRepuesto.aspx")
        ' The quantity is typed with a decimal comma: "2,5" means 2.5.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleRepuesto", repuesto}, {"bus_catalogo_repuesto$drpListado", padre}, {"bus_catalogo_repuesto_hijo$drpListado", hijo}, {"txt_cantidad", "2,5"}}, "imbGuardar")
        Assert.Equal(1, Contar(repuesto))
        ' The column name contains a dot, so it is quoted in backticks. The stored child must be
        ' the item chosen in the second list.
        Assert.Equal(hijo, Conexion.f_obj_escalar("select `id_catalogo.repuesto_hijo` from cat_detalleRepuesto where detalleRepuesto=@p0", repuesto).ToString())
        s.Enviar(Nothing, "btn_nuevo")
        ' The second record uses the child item as its part. A search filtered by the parent part
        ' must therefore leave it out.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleRepuesto", otro}, {"bus_catalogo_repuesto$drpListado", hijo}, {"txt_cantidad", "1"}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by the part finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' Both names contain the suffix, so only the part filter separates the two records.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleRepuesto", clave}, {"bus_catalogo_repuesto$drpListado", padre}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(repuesto, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' The opened record shows its quantity; a change is saved.
        s.ElegirFila(0)
        Assert.Equal(repuesto, s.Valor("txt_detalleRepuesto"))
        ' The form shows the quantity with two decimals and a comma: 2.5 comes back as "2,50".
        Assert.Equal("2,50", s.Valor("txt_cantidad"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_cantidad", "3,75"}}, "imbGuardar")
        ' Only the quantity is posted. "3,75" must be stored as 3.75 in the same row.
        Assert.Equal(3.75, CDbl(Conexion.f_obj_escalar("select cantidad from cat_detalleRepuesto where detalleRepuesto=@p0", repuesto)))

        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        ' This counts rows that keep the changed quantity and the parent part. The copy must carry
        ' both, not just the name, for the count to reach 2.
        Assert.Equal(2, CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleRepuesto where detalleRepuesto=@p0 and cantidad=3.75 and `id_catalogo.repuesto`=@p1", repuesto, padre)))

        ' Saving with the quantity empty saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleRepuesto"))
        ' The name is given and only the quantity is empty, so the refusal comes from the missing
        ' quantity.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_detalleRepuesto", "Repuesto vacio " & clave}, {"txt_cantidad", ""}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from cat_detalleRepuesto")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
