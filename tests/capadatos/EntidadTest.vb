Imports capadatos.samm_datos

''' <summary>The reflection CRUD of capadatos.samm_datos.entidad, against the database.</summary>
Public Class EntidadTest

    ''' <summary>An entity whose table does not exist: its insert must fail with a message.</summary>
    Private Class entidadSinTabla
        Inherits entidad
        ''' <summary>
        ''' The base class's CRUD writes to the table this names, so a name with no table behind it
        ''' makes the insert fail.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "tabla_inexistente"
            End Get
        End Property
        Public Property a_str_nombre As String
        Public Sub New()
            ' Id 0 starts an empty entity with no row loaded, as the brand test checks with its
            ' empty name.
            MyBase.New(0, 1)
        End Sub
    End Class

    <Fact>
    Public Sub MarcaSeGuardaCargaYActualiza()
        ' The random suffix keeps the brand name unique across runs on the same database.
        Dim v_str_marca = "Marca " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim v_obj As New cat_marca(0, 1)
        Assert.Equal("", v_obj.a_str_marca)
        v_obj.a_str_marca = v_str_marca
        ' The apostrophe checks that a quote survives both the save and the reload unchanged.
        v_obj.a_str_marca_codigo = "M'1"
        v_obj.a_int_id_tercero_fabricante = 7
        ' An empty string means success, and the insert fills a_int_id with the new row's id.
        Assert.Equal("", v_obj.f_strInsertar("licencia-prueba", "1", Nothing))
        Dim v_int_primero = v_obj.a_int_id
        Assert.True(v_int_primero > 0)

        Dim v_obj_leido As New cat_marca(v_int_primero, 1)
        Assert.Equal(v_int_primero, v_obj_leido.a_int_id)
        Assert.Equal(v_str_marca, v_obj_leido.a_str_marca)
        Assert.Equal("M'1", v_obj_leido.a_str_marca_codigo)
        Assert.Equal(7, v_obj_leido.a_int_id_tercero_fabricante)
        ' The uid given to f_strInsertar is stored with the row and read back by f_str_getUid.
        Assert.Equal("licencia-prueba", v_obj_leido.f_str_getUid())
        ' The new row comes back active even though the object never set active before inserting.
        Assert.True(v_obj_leido.a_bol_active)

        v_obj_leido.a_str_marca = v_str_marca & " bis"
        v_obj_leido.a_bol_active = False
        Assert.Equal("", v_obj_leido.f_strActualizar(Nothing))
        Dim v_obj_actualizado As New cat_marca(v_int_primero, 1)
        Assert.Equal(v_str_marca & " bis", v_obj_actualizado.a_str_marca)
        Assert.False(v_obj_actualizado.a_bol_active)
        ' After the update the row's eid is still 1.
        Assert.Equal(1, CInt(capadatos.Acceso_datos.Conexion.f_obj_escalar("select eid from cat_marca where id=@p0", v_int_primero)))

        ' Inserting the same object again adds another row (the form loops like this).
        Assert.Equal("", v_obj.f_strInsertar("licencia-prueba", "1", Nothing))
        ' After each insert a_int_id holds that insert's new id, so a second insert adds a row
        ' rather than updating the first.
        Assert.NotEqual(v_int_primero, v_obj.a_int_id)
    End Sub

    <Fact>
    Public Sub IdInexistenteDejaIdCero()
        ' An id that matches no row leaves a_int_id at 0, so callers can test for 0 to detect a
        ' missing record.
        Assert.Equal(0, New cat_marca(Integer.MaxValue, 1).a_int_id)
    End Sub

    <Fact>
    Public Sub InsercionFallidaDevuelveElError()
        Dim v_obj As New entidadSinTabla()
        Dim v_str_error = v_obj.f_strInsertar("licencia-prueba", "1", Nothing)
        ' The failure comes back as a message that names the table, with no exception, and the id
        ' stays 0.
        Assert.Contains("tabla_inexistente", v_str_error)
        Assert.Equal(0, v_obj.a_int_id)
    End Sub

    <Fact>
    Public Sub SubtipoGuardaCadaColumnaEnSuTabla()
        ' cat_catalogo_equipo is a cat_catalogo (see the DirectCast below), and one insert has to
        ' write the parent's columns and the subtype's columns.
        Dim v_obj As New cat_catalogo_equipo(0, 1)
        v_obj.a_str_catalogo_equipo = "Torno"
        v_obj.a_str_catalogo_codigo = "CAT-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        v_obj.a_bol_esNacional = True
        Assert.Equal("", v_obj.f_strInsertar("licencia-prueba", "1", Nothing))
        Dim v_dtt = cat_catalogo_equipo_vista(v_obj.a_int_id)
        ' The view exposes the subtype column under its own dotted name and the parent's column
        ' with the prefix cat_catalogo_equipo_.
        Assert.Equal("Torno", CStr(v_dtt.Rows(0)("catalogo.equipo")))
        Assert.Equal(v_obj.a_str_catalogo_codigo, CStr(v_dtt.Rows(0)("cat_catalogo_equipo_catalogo_codigo")))
        Dim v_obj_leido As New cat_catalogo_equipo(v_obj.a_int_id, 1)
        ' esNacional is read through the parent type, which shows that loading the subtype also
        ' fills the inherited fields.
        Assert.True(DirectCast(v_obj_leido, cat_catalogo).a_bol_esNacional)
        Assert.Equal("Torno", v_obj_leido.a_str_catalogo_equipo)
    End Sub

    Private Shared Function cat_catalogo_equipo_vista(p_int_id As Integer) As DataTable
        ' @p0 is filled from the trailing argument.
        Return capadatos.Acceso_datos.Conexion.f_dtt_consultar("select * from view_cat_catalogo_equipo where id=@p0", p_int_id)
    End Function

End Class
