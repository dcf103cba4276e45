Imports capadatos.samm_datos

''' <summary>The shared queries (filter, order, field list, company) over the entities' views.</summary>
Public Class ConsultaTest

    <Fact>
    Public Sub FiltraOrdenaEligeCamposYEmpresa()
        Dim v_int_perfil = New Random().Next(100000, 900000)
        For Each v_par In {(10, "1"), (30, "1"), (20, "1"), (40, "2")}
            Dim v_obj As New seg_perfil_subtipoDocumento(1)
            v_obj.a_int_id_perfil = v_int_perfil
            v_obj.a_int_id_subtipoDocumento = v_par.Item1
            Assert.Equal("", v_obj.f_strInsertar("licencia-prueba", v_par.Item2, Nothing))
        Next
        Dim v_dtt = seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("id_perfil = " & v_int_perfil & " and active = 1", "id_subtipoDocumento desc", "id_subtipoDocumento", "1")
        Assert.Equal(1, v_dtt.Columns.Count)
        Assert.Equal({30, 20, 10}, v_dtt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray())

        ' Deactivating a link takes it out of the active ones; with no company every company is listed.
        Dim v_int_id = CInt(seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("id_perfil = " & v_int_perfil & " and id_subtipoDocumento = 20", "", "id", "1").Rows(0)("id"))
        Dim v_obj_link As New seg_perfil_subtipoDocumento(v_int_id, 1)
        v_obj_link.a_bol_active = 0
        Assert.Equal("", v_obj_link.f_strActivar(Nothing))
        Assert.Equal(3, seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("id_perfil = " & v_int_perfil & " and active = 1", "", "", "").Rows.Count)
    End Sub

End Class
