Namespace samm_logica

    ''' <summary>Permissions of a role (profile) on objects and actions, from seg_permisoPerfil.</summary>
    Public Class Seguridad

        Private ReadOnly m_hsh_permisos As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        ''' <summary>Loads the permissions of the role (profile id, as the session keeps it); a role that is not an id has none.</summary>
        Public Sub s_setPermisos(ByVal p_str_rol As String)
            m_hsh_permisos.Clear()
            Dim v_int_perfil As Integer
            If Not Integer.TryParse(If(p_str_rol, "").Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, v_int_perfil) Then Exit Sub
            For Each v_row As DataRow In Conexion.f_dtt_consultar("select objeto, accion from seg_permisoPerfil where active=1 and id_perfil=@p0", v_int_perfil).Rows
                m_hsh_permisos.Add(CStr(v_row("objeto")) & "|" & CStr(v_row("accion")))
            Next
        End Sub

        ''' <summary>True when the loaded role may do the action on the object.</summary>
        Public Function f_bln_tienePermiso(ByVal p_str_objeto As String, ByVal p_str_accion As String) As Boolean
            Return m_hsh_permisos.Contains(p_str_objeto & "|" & p_str_accion)
        End Function

    End Class

End Namespace
