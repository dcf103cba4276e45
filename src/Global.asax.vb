' Sign-in stand-in: no login service is rebuilt. Every new session takes the user that Web.config
' names (appSettings "usuarioSesion"), with that user's company and profile from the database.
Imports System.Configuration
Imports capadatos.Acceso_datos

Public Class Global_asax
    Inherits System.Web.HttpApplication

    ''' <summary>The site's culture (Web.config), with the two currency decimals Mono's es-CO lacks.</summary>
    Protected Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        Dim v_cul As System.Globalization.CultureInfo = CType(System.Globalization.CultureInfo.GetCultureInfo("es-CO").Clone(), System.Globalization.CultureInfo)
        v_cul.NumberFormat.CurrencyDecimalDigits = 2
        System.Threading.Thread.CurrentThread.CurrentCulture = v_cul
    End Sub

    Protected Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Dim v_dtt As DataTable = Conexion.f_dtt_consultar("select id, id_perfil, eid from seg_usuario where usuario=@p0 and active=1", ConfigurationManager.AppSettings("usuarioSesion"))
        If v_dtt.Rows.Count > 0 Then
            Session("id_usuario") = CInt(v_dtt.Rows(0)("id"))
            Session("id_perfil") = CStr(v_dtt.Rows(0)("id_perfil"))
            Session("eid") = CStr(v_dtt.Rows(0)("eid"))
            Session("eid_usuario") = CStr(v_dtt.Rows(0)("eid"))
        End If
    End Sub

End Class
