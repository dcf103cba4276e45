''' <summary>The list helpers of samm_logica.Miscelanea that build SQL IN lists and id vectors.</summary>
Public Class MiscelaneaTest

    <Fact>
    Public Sub CampoToComasYCrearLista()
        Dim dtt As New DataTable()
        dtt.Columns.Add("id", GetType(Integer))
        Assert.Equal("", samm_logica.Miscelanea.f_str_campoToComas(dtt, "id"))
        dtt.Rows.Add(5)
        dtt.Rows.Add(9)
        ' No quotes, no spaces, no trailing separator: "id in (5,9)" must stay valid SQL.
        Assert.Equal("5,9", samm_logica.Miscelanea.f_str_campoToComas(dtt, "id"))
        Assert.Equal("5;9", samm_logica.Miscelanea.f_str_campoToComas(dtt, "id", ";"))
        ' A lookup's comma list, with blanks and a trailing comma, gives just the ids.
        Assert.Equal(New Integer() {3, 7}, samm_logica.Miscelanea.f_intV_crearLista("3, 7,"))
        Assert.Empty(samm_logica.Miscelanea.f_intV_crearLista(""))
    End Sub

End Class
