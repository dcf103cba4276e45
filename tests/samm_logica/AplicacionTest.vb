''' <summary>Record locks and the copy of intermediate rows when a record is duplicated.</summary>
Public Class AplicacionTest

    <Fact>
    Public Sub RegistroBloqueadoNoEsEditable()
        ' A random uid means no lock row exists for it before the insert below.
        Dim uid = "lic-" & Guid.NewGuid().ToString("N")
        ' A draft was never stored: no uid, always editable.
        Assert.True(samm_logica.Aplicacion.f_bol_registroEditable("", "cat_marca"))
        ' A uid with no lock row is editable.
        Assert.True(samm_logica.Aplicacion.f_bol_registroEditable(uid, "cat_marca"))
        ' Lock row for table cat_marca held by user 1. The uid column is empty because only the
        ' record's uid_registro identifies what is locked.
        capadatos.Acceso_datos.Conexion.f_int_ejecutar("insert into seg_bloqueoRegistro (tabla, uid_registro, id_usuario, eid, uid, active) values ('cat_marca', @p0, 1, 1, '', 1)", uid)
        ' The Finally block deletes the lock even when an assertion fails, so a leftover row
        ' cannot block later runs.
        Try
            Assert.False(samm_logica.Aplicacion.f_bol_registroEditable(uid, "cat_marca"))
            ' The lock holds only for its table, and only while active.
            Assert.True(samm_logica.Aplicacion.f_bol_registroEditable(uid, "seg_cargo"))
            ' Deactivates the lock without deleting it, to show that an inactive row no longer
            ' blocks editing.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("update seg_bloqueoRegistro set active=0 where uid_registro=@p0", uid)
            Assert.True(samm_logica.Aplicacion.f_bol_registroEditable(uid, "cat_marca"))
        Finally
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from seg_bloqueoRegistro where uid_registro=@p0", uid)
        End Try
    End Sub

    <Fact>
    Public Sub DuplicarCopiaLasIntermediasActivasAlNuevoId()
        ' Two profiles are saved through the data class. Their ids, read later from a_int_id, come
        ' from these inserts; an empty string from f_strInsertar means success.
        Dim origen As New capadatos.samm_datos.seg_perfil(0, 1) With {.a_str_perfil = "Perfil origen"}
        Dim nuevo As New capadatos.samm_datos.seg_perfil(0, 1) With {.a_str_perfil = "Perfil copia"}
        Assert.Equal("", origen.f_strInsertar("vieja", "1"))
        Assert.Equal("", nuevo.f_strInsertar("vieja", "1"))
        Try
            ' Each tuple is (subtype, active): subtypes 3 and 4 are linked active, and 5 inactive.
            ' All three links carry the uid "vieja".
            For Each v In {(3, 1), (4, 1), (5, 0)}
                capadatos.Acceso_datos.Conexion.f_int_ejecutar("insert into seg_perfil_subtipoDocumento (id_perfil, id_subtipoDocumento, eid, uid, active) values (@p0, @p1, 1, 'vieja', @p2)", origen.a_int_id, v.Item1, v.Item2)
            Next
            ' Copies the source's intermediate rows for table seg_perfil onto the new id, using
            ' "nueva" as the uid for the copies. An empty result means success.
            Assert.Equal("", samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("seg_perfil", origen.a_int_id, nuevo.a_int_id, 1, "1", "nueva"))
            ' Only the active links are copied, onto the new id, stamped with the new licence.
            Dim copia = capadatos.Acceso_datos.Conexion.f_dtt_consultar("select id_subtipoDocumento, uid from seg_perfil_subtipoDocumento where id_perfil=@p0 order by id_subtipoDocumento", nuevo.a_int_id)
            ' order by makes the joined text deterministic. f_str_campoToComas joins the column's
            ' values with commas, so subtype 5 being absent shows up as "3,4".
            Assert.Equal("3,4", samm_logica.Miscelanea.f_str_campoToComas(copia, "id_subtipoDocumento"))
            Assert.Equal("nueva,nueva", samm_logica.Miscelanea.f_str_campoToComas(copia, "uid"))
            ' The source keeps all three links, inactive one included; copying does not move them.
            Assert.Equal(3, CInt(capadatos.Acceso_datos.Conexion.f_obj_escalar("select count(*) from seg_perfil_subtipoDocumento where id_perfil=@p0", origen.a_int_id)))
        Finally
            ' The links are removed before the profiles that they reference.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from seg_perfil_subtipoDocumento where id_perfil in (@p0, @p1)", origen.a_int_id, nuevo.a_int_id)
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from seg_perfil where id in (@p0, @p1)", origen.a_int_id, nuevo.a_int_id)
        End Try
    End Sub

End Class
