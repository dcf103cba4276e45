Imports capadatos.Acceso_datos

''' <summary>The SQL Server forms the query path adapts before MariaDB runs them.</summary>
Public Class AdaptarSqlTest

    <Fact>
    Public Sub ConvertSmalldatetimeSeLeeComoFecha()
        ' Style 103 reads the text as day/month/year, so '05/03/2024' must come back as 5 March
        ' 2024, not 3 May; without a time part the date comes back at midnight.
        Assert.Equal(New Date(2024, 3, 5, 14, 30, 0), CDate(Conexion.f_obj_escalar("select convert(smalldatetime, '05/03/2024 14:30',103)")))
        Assert.Equal(New Date(2024, 3, 5), CDate(Conexion.f_obj_escalar("select convert(smalldatetime, '05/03/2024',103)")))
    End Sub

    <Fact>
    Public Sub TopEnCamposYSubconsultaSeVuelveLimit()
        ' The expected text shows the rewrite: "top 1" leaves the field list and "LIMIT 1 "
        ' (trailing space included) goes after the order by, while the subquery with no top is
        ' left as it is.
        Assert.Equal("select id from gen_empresa where id in (select id from seg_usuario) order by id LIMIT 1 ",
                     Conexion.f_str_adaptarSql("select top 1 id from gen_empresa where id in (select id from seg_usuario) order by id"))
        ' Both the outer top and the top inside the scalar subquery in the field list must be
        ' rewritten for MariaDB to run this, and the outer limit still gives exactly one row.
        Dim v_dtt = Conexion.f_dtt_consultar("select top 1 id, (select top 1 usuario from seg_usuario where id=1 order by id) as u from view_seg_perfil order by id")
        Assert.Equal(1, v_dtt.Rows.Count)
        Assert.Equal("admin", CStr(v_dtt.Rows(0)("u")))
    End Sub

    <Fact>
    Public Sub BanderaComparadaConTrueSeVuelveUno()
        ' The seed administrator profile shows the buttons: without the rewrite 'True' compares as 0.
        Assert.Equal(1L, CLng(Conexion.f_obj_escalar("select count(*) from view_seg_perfil where id=1 and mostrarBotones = 'True'")))
        ' No spaces around '=' here, so both spacings are checked; 'False' becomes 0, and the seed
        ' profile, whose buttons are on, gives no row.
        Assert.Equal(0L, CLng(Conexion.f_obj_escalar("select count(*) from view_seg_perfil where id=1 and mostrarBotones='False'")))
    End Sub

    <Fact>
    Public Sub TextosUnidosConMasSeVuelvenConcat()
        ' The request form's zone filter: zone 1 (code 01) and its sub-zone 2 (code 0101).
        Dim v_str_sql = "select id from gen_zona where ( [id] =1 or [id] in ( select id from gen_zona where  zona_codigo like '%'+(select top 1 zona_codigo from gen_zona where id=1  ) +'%' )) order by id"
        ' '%'+(subquery)+'%' becomes concat('%', (subquery), '%'), and the subquery's own top
        ' becomes a LIMIT inside its parentheses.
        Assert.Contains("like concat('%', (select zona_codigo from gen_zona where id=1 LIMIT 1 ), '%')", Conexion.f_str_adaptarSql(v_str_sql))
        ' Zone 1 matches by its id, and zone 2 matches because its code 0101 contains 01; the
        ' result is ordered by id, giving 1, 2.
        Assert.Equal({1, 2}, Conexion.f_dtt_consultar(v_str_sql).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("id"))).ToArray())
    End Sub

End Class
