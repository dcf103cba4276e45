Imports System.Configuration
Imports capadatos.Acceso_datos

Namespace samm_web

    ''' <summary>Helpers over the signed-in session: user, company, role, resources and site.</summary>
    Public Module web

        Private ReadOnly Property Sesion() As System.Web.SessionState.HttpSessionState
            Get
                Return HttpContext.Current.Session
            End Get
        End Property

        Private Function f_str_sesion(ByVal p_str_clave As String) As String
            If HttpContext.Current Is Nothing OrElse Sesion Is Nothing OrElse Sesion(p_str_clave) Is Nothing Then Return ""
            Return CStr(Sesion(p_str_clave))
        End Function

        ''' <summary>Id of the signed-in user.</summary>
        Public Function f_int_usuarioActual() As Integer
            Return CInt(Val(f_str_sesion("id_usuario")))
        End Function

        ''' <summary>The current company; with a table, the company that applies to it ("" when the table is shared by all companies).</summary>
        Public Function f_str_empresaActual(Optional ByVal p_str_tabla As String = "") As String
            If p_str_tabla <> "" AndAlso Not samm_logica.Aplicacion.f_bol_tablaMultiempresa(p_str_tabla) Then Return ""
            Return f_str_sesion("eid")
        End Function

        ''' <summary>The company the signed-in user belongs to.</summary>
        Public Function f_str_empresaUsuario() As String
            Return f_str_sesion("eid_usuario")
        End Function

        ''' <summary>The profile (role) id of the signed-in user.</summary>
        Public Function f_str_rolActual() As String
            Return f_str_sesion("id_perfil")
        End Function

        ''' <summary>This installation's licence, as Web.config names it; records are stamped with it.</summary>
        Public Function f_str_licencia(ByVal p_bln_sesion As Boolean) As String
            Return If(ConfigurationManager.AppSettings("licencia"), "")
        End Function

        Public Function f_str_textoDesdeArchivoRecurso(ByVal p_str_archivo As String, ByVal p_str_clave As String) As String
            Return samm_logica.Aplicacion.f_str_textoRecurso(p_str_archivo, p_str_clave)
        End Function

        ''' <summary>The current date and time of the site.</summary>
        Public Function f_dta_fechaConfigurada() As Date
            Return Now
        End Function

        Public Function f_bln_esProveedor() As Boolean
            Return samm_logica.Perfil.f_bool_esProveedor(f_str_rolActual(), f_str_empresaUsuario())
        End Function

        Public Function f_bln_esCliente() As Boolean
            Return samm_logica.Perfil.f_bool_esCliente(f_str_rolActual(), f_str_empresaUsuario())
        End Function

        ''' <summary>The third party of the signed-in client user.</summary>
        Public Function f_int_clienteAutenticado() As Integer
            Return samm_logica.Perfil.f_int_terceroAutenticado(f_int_usuarioActual(), f_str_empresaActual())
        End Function

        ''' <summary>The absolute site root, without a trailing slash.</summary>
        Public Function f_str_sitioWeb() As String
            Dim v_req As HttpRequest = HttpContext.Current.Request
            Return (v_req.Url.GetLeftPart(UriPartial.Authority) & v_req.ApplicationPath).TrimEnd("/"c)
        End Function

        ''' <summary>A preference of the signed-in user; "" when it is not set.</summary>
        Public Function f_str_leerPreferencia(ByVal p_str_clave As String) As String
            Dim v_obj As Object = Conexion.f_obj_escalar("select valor from seg_preferencia where id_usuario=@p0 and preferencia=@p1 and active=1", f_int_usuarioActual(), p_str_clave)
            If v_obj Is Nothing OrElse IsDBNull(v_obj) Then Return ""
            Return CStr(v_obj)
        End Function

    End Module

End Namespace
