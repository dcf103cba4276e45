Namespace samm_logica

    ''' <summary>What the signed-in user's profile and contact link say about them.</summary>
    Public NotInheritable Class Perfil

        Private Sub New()
        End Sub

        ''' <summary>The third party whose active contact has this user as login (ter_contacto.id_usuario); 0 when there is none.</summary>
        Public Shared Function f_int_terceroAutenticado(ByVal p_int_idUsuario As Integer, ByVal p_str_empresa As String) As Integer
            If p_int_idUsuario <= 0 Then Return 0
            Dim v_str_sql As String = "select id_tercero from ter_contacto where active=1 and id_usuario=@p0"
            If Not String.IsNullOrEmpty(p_str_empresa) Then v_str_sql &= " and (eid=@p1 or eid is null)"
            Return f_int_valor(Conexion.f_obj_escalar(v_str_sql & " order by id limit 1", p_int_idUsuario, f_obj_empresa(p_str_empresa)))
        End Function

        ''' <summary>True when the profile (id, as the session keeps it) is a client profile (seg_perfil.paraCliente).</summary>
        Public Shared Function f_bool_esCliente(ByVal p_str_perfil As String, ByVal p_str_empresa As String) As Boolean
            Return f_bol_marcaPerfil(p_str_perfil, "paraCliente")
        End Function

        ''' <summary>True when the profile (id, as the session keeps it) is a provider profile (seg_perfil.paraProveedor).</summary>
        Public Shared Function f_bool_esProveedor(ByVal p_str_perfil As String, ByVal p_str_empresa As String) As Boolean
            Return f_bol_marcaPerfil(p_str_perfil, "paraProveedor")
        End Function

        Private Shared Function f_bol_marcaPerfil(ByVal p_str_perfil As String, ByVal p_str_columna As String) As Boolean
            Dim v_int_perfil As Integer
            If Not Integer.TryParse(If(p_str_perfil, "").Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, v_int_perfil) OrElse v_int_perfil <= 0 Then Return False
            Return f_bol_valor(Conexion.f_obj_escalar("select " & p_str_columna & " from seg_perfil where id=@p0", v_int_perfil))
        End Function

    End Class

End Namespace
