''' <summary>Equipment rules: the rental an equipment is in, and the failure tree.</summary>
Public Class EquipoTest

    ''' <summary>
    ''' Runs a scalar query and converts the result with CInt. A null result would make CInt throw.
    ''' </summary>
    Private Shared Function Escalar(ByVal p_str_sql As String, ByVal ParamArray p_objV As Object()) As Integer
        Return CInt(capadatos.Acceso_datos.Conexion.f_obj_escalar(p_str_sql, p_objV))
    End Function

    ' A failure under p_int_padre (0 = root); returns its id.
    Private Shared Function Falla(ByVal p_int_padre As Integer) As Integer
        ' The failure's text is a unique mark, used only to read back the new id.
        Dim marca = Guid.NewGuid().ToString("N")
        ' id_falla holds the parent failure, with 0 for a root. The failure type is always 1.
        capadatos.Acceso_datos.Conexion.f_int_ejecutar("insert into equ_falla (falla, id_falla, id_tipoFalla, eid, uid, active) values (@p0, @p1, 1, 1, '', 1)", marca, p_int_padre)
        Return Escalar("select id from equ_falla where falla=@p0", marca)
    End Function

    ''' <summary>
    ''' Saves a rental of subtype 9 with an empty uid and fails the test if the save returns a
    ''' message. The id is then read through a_int_id.
    ''' </summary>
    Private Shared Function NuevoAlquiler() As capadatos.samm_datos.doc_documento_alquiler
        Dim alquiler As New capadatos.samm_datos.doc_documento_alquiler(0, 1)
        alquiler.a_int_id_subtipoDocumento = 9
        Assert.Equal("", alquiler.f_strInsertar("", "1"))
        Return alquiler
    End Function

    ''' <summary>
    ''' A one-row table holding the columns this test feeds to f_afiliarEquipo.
    ''' </summary>
    Private Shared Function Equipos(ByVal p_int_idEquipo As Integer) As DataTable
        Dim dtt As New DataTable()
        dtt.Columns.Add("id_equipo", GetType(Integer))
        dtt.Columns.Add("id_sucursal", GetType(Integer))
        For Each col In {"fechaDespacho", "fechaCompDev"}
            dtt.Columns.Add(col, GetType(Date))
        Next
        For Each col In {"valor", "valorStandBy", "horometro"}
            dtt.Columns.Add(col, GetType(Double))
        Next
        For Each col In {"fechaInicioFactura", "ultimaLectura"}
            dtt.Columns.Add(col, GetType(Date))
        Next
        ' Rows.Add fills values by position, so these nine values must follow the column order
        ' above. The branch is 0, all dates are today and all amounts are 0.
        dtt.Rows.Add(p_int_idEquipo, 0, Today, Today, 0, 0, 0, Today, Today)
        Return dtt
    End Function

    <Fact>
    Public Sub EquipoAlquiladoNoEntraEnOtroAlquiler()
        ' A random equipment id from 800000 to 899999. It starts with no detail rows, which the
        ' first assertion checks.
        Dim equipo = 800000 + New Random().Next(100000)
        Dim a = NuevoAlquiler()
        Dim b = NuevoAlquiler()
        Try
            ' 0 means the equipment is in no rental.
            Assert.Equal(0, samm_logica.Equipo.f_int_alquilerDelEquipo(equipo, "1"))
            ' Linking to rental a returns an empty string on success.
            Assert.Equal("", samm_logica.doc_Alquiler.f_afiliarEquipo(Equipos(equipo), a, 1, "1", "", "0", "1", 1, ""))
            Assert.Equal(a.a_int_id, samm_logica.Equipo.f_int_alquilerDelEquipo(equipo, "1"))
            ' Saving the same rental again links nothing twice; another rental is refused.
            Assert.Equal("", samm_logica.doc_Alquiler.f_afiliarEquipo(Equipos(equipo), a, 1, "1", "", "0", "1", 1, ""))
            ' A non-empty result is the refusal message: the equipment already belongs to rental
            ' a.
            Assert.NotEqual("", samm_logica.doc_Alquiler.f_afiliarEquipo(Equipos(equipo), b, 1, "1", "", "0", "1", 1, ""))
            ' One detail row after three calls shows that the repeated save and the refused one
            ' added nothing.
            Assert.Equal(1, Escalar("select count(*) from equ_detalleAlquiler where id_equipo=@p0", equipo))
            ' Returned equipment (state 3) is free again.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("update equ_detalleAlquiler set estadoalquiler=3 where id_equipo=@p0", equipo)
            ' After estadoalquiler is set to 3 the lookup gives 0 again, so that state no longer
            ' counts as being in a rental.
            Assert.Equal(0, samm_logica.Equipo.f_int_alquilerDelEquipo(equipo, "1"))
        Finally
            ' Detail rows go first, then each rental's solicitud-style subtable row, then its
            ' doc_documento row.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from equ_detalleAlquiler where id_equipo=@p0", equipo)
            For Each doc In {a.a_int_id, b.a_int_id}
                capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from `doc_documento.alquiler` where id=@p0", doc)
                capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from doc_documento where id=@p0", doc)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub FallaPadreNoPuedeCerrarUnCiclo()
        ' Builds the chain root → child → grandchild.
        Dim raiz = Falla(0)
        Dim hija = Falla(raiz)
        Dim nieta = Falla(hija)
        Try
            ' Read as (candidate parent, failure). Making the grandchild the root's parent would
            ' loop back to the root, so it is rejected; so is making a failure its own parent.
            Assert.False(samm_logica.Equipo.f_bol_validarAgregadoFallaPadre(nieta, raiz, "1"))
            Assert.False(samm_logica.Equipo.f_bol_validarAgregadoFallaPadre(raiz, raiz, "1"))
            ' The root as parent of the grandchild adds no loop, since the root is already its
            ' ancestor.
            Assert.True(samm_logica.Equipo.f_bol_validarAgregadoFallaPadre(raiz, nieta, "1"))
        Finally
            ' All three failures are removed in one statement.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from equ_falla where id in (@p0, @p1, @p2)", raiz, hija, nieta)
        End Try
    End Sub

End Class
