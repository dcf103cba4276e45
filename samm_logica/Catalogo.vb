Namespace samm_logica

    ''' <summary>Catalogue rules.</summary>
    Public NotInheritable Class Catalogo

        Private Sub New()
        End Sub

        ''' <summary>
        ''' "" when no other active catalogue item (other than p_int_idRegistro) of the company has
        ''' the inventory code; otherwise the codes of the items that have it. An empty code is
        ''' never a duplicate.
        ''' </summary>
        Public Shared Function f_str_validarCodigo(ByVal p_str_codigoInventario As String, ByVal p_int_idRegistro As Integer, ByVal p_str_empresa As String) As String
            If If(p_str_codigoInventario, "").Trim() = "" Then Return ""
            Dim v_str_sql As String = "select catalogo_codigo from cat_catalogo where active=1 and codigoInventario=@p0 and id<>@p1"
            If Not String.IsNullOrEmpty(p_str_empresa) Then v_str_sql &= " and eid=@p2"
            Dim v_dtt As DataTable = Conexion.f_dtt_consultar(v_str_sql & " order by id", p_str_codigoInventario.Trim(), p_int_idRegistro, f_obj_empresa(p_str_empresa))
            If v_dtt.Rows.Count = 0 Then Return ""
            Return "ya lo usa " & Miscelanea.f_str_campoToComas(v_dtt, "catalogo_codigo", ", ")
        End Function

    End Class

End Namespace
