Imports System.Web
Imports samm_logica

''' <summary>
''' The master page joins each page's form (ID frm, a samm_web.formularioASCX whose markup names
''' its view in the attribute "vista" and its table in "tabla") to the toolbar and to the grid of
''' records (ID grd): new, search, duplicate, the ActualizaGrilla event and picking a row.
''' </summary>
Public Class Site
    Inherits System.Web.UI.MasterPage

    Protected WithEvents scm_principal As ScriptManager
    Protected WithEvents upp_barra As UpdatePanel
    Protected WithEvents btn_nuevo As Button
    Protected WithEvents btn_buscar As Button
    Protected WithEvents btn_duplicar As Button
    Protected lbl_mensajeBarra As Label
    Protected cph_contenido As ContentPlaceHolder

    Private ReadOnly Property frm() As formularioASCX
        Get
            Return TryCast(cph_contenido.FindControl("frm"), formularioASCX)
        End Get
    End Property

    Private ReadOnly Property grd() As GridView
        Get
            Return TryCast(cph_contenido.FindControl("grd"), GridView)
        End Get
    End Property

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
        AddHandler frm.ActualizaGrilla, AddressOf s_actualizaGrilla
        AddHandler grd.SelectedIndexChanged, AddressOf grd_SelectedIndexChanged
        AddHandler Page.LoadComplete, AddressOf Page_LoadComplete
        AddHandler Page.Error, AddressOf Page_Error
    End Sub

    ''' <summary>On the first load, before the form's own load: the role's permissions.</summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If IsPostBack Then Return
        Dim v_seg As New Seguridad
        v_seg.s_setPermisos(web.f_str_rolActual())
        frm.a_bln_puedeCrear = v_seg.f_bln_tienePermiso(frm.Attributes("tabla"), "crear")
        frm.a_bln_puedeEditar = v_seg.f_bln_tienePermiso(frm.Attributes("tabla"), "editar")
    End Sub

    ''' <summary>On the first load, after the form's: the record named by ?id= or a new one, and the grid.</summary>
    Private Sub Page_LoadComplete(ByVal sender As Object, ByVal e As EventArgs)
        If IsPostBack Then Return
        If Val(Request.QueryString("id")) > 0 Then
            s_enlazar(CInt(Val(Request.QueryString("id"))))
        Else
            ' A new record's first state (the configured date, the subtype from ?st=) comes after the form's first load.
            frm.a_enu_estadoFormulario = If(frm.a_bln_puedeCrear, enu_estadoFormulario.nuevo, enu_estadoFormulario.visualizacion)
            ' ?id=0 asks a document form for its draft (s_enlazar(0) restores it).
            If Request.QueryString("id") = "0" Then s_enlazar(0)
        End If
        s_llenarGrilla("1=1")
    End Sub

    Private Sub s_enlazar(ByVal p_int_id As Integer)
        CallByName(frm, "s_enlazar", CallType.Method, p_int_id)
    End Sub

    Private Sub s_nuevo()
        frm.a_int_idRegistroSeleccionado = 0
        frm.a_int_idRegistroDuplicar = 0
        frm.a_str_uid = ""
        frm.s_limpiarControles()
        frm.a_enu_estadoFormulario = If(frm.a_bln_puedeCrear, enu_estadoFormulario.nuevo, enu_estadoFormulario.visualizacion)
    End Sub

    Protected Sub btn_nuevo_Click(ByVal sender As Object, ByVal e As EventArgs)
        s_nuevo()
    End Sub

    Protected Sub btn_buscar_Click(ByVal sender As Object, ByVal e As EventArgs)
        frm.a_int_idRegistroSeleccionado = 0
        frm.a_enu_estadoFormulario = enu_estadoFormulario.busqueda
    End Sub

    ''' <summary>The open record becomes the source of a copy: saving inserts a new record.</summary>
    Protected Sub btn_duplicar_Click(ByVal sender As Object, ByVal e As EventArgs)
        If frm.a_int_idRegistroSeleccionado <= 0 OrElse Not frm.a_bln_puedeCrear Then Return
        frm.a_int_idRegistroDuplicar = frm.a_int_idRegistroSeleccionado
        ' The state is set while the form still holds the source record, so its duplicate branch
        ' keeps the source's values; the id then goes to 0 so that saving inserts.
        frm.a_enu_estadoFormulario = enu_estadoFormulario.duplicar
        frm.a_int_idRegistroSeleccionado = 0
    End Sub

    Private Sub grd_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        s_enlazar(CInt(grd.SelectedDataKey.Value))
    End Sub

    ''' <summary>"ActualizaGrilla" carries the search filter; "guardarRegistro" reloads every record.</summary>
    Private Sub s_actualizaGrilla(ByVal sender As Object, ByVal e As CommandEventArgs)
        If e.CommandName = "ActualizaGrilla" Then
            s_llenarGrilla(CStr(e.CommandArgument))
        Else
            s_llenarGrilla("1=1")
        End If
    End Sub

    Private Sub s_llenarGrilla(ByVal p_str_filtro As String)
        Dim v_str_sql As String = "select * from " & frm.Attributes("vista") & " where (" & p_str_filtro & ")"
        ' A page whose form works in modes (?f=) names each mode's rows: filtro_f="...".
        Dim v_str_modo As String = frm.Attributes("filtro_" & Request.QueryString("f"))
        If Not String.IsNullOrEmpty(v_str_modo) Then v_str_sql &= " and (" & v_str_modo & ")"
        Dim v_str_empresa As String = web.f_str_empresaActual(frm.Attributes("tabla"))
        If v_str_empresa <> "" Then v_str_sql &= " and eid=@p0"
        grd.DataSource = capadatos.Acceso_datos.Conexion.f_dtt_consultar(v_str_sql & " order by id", v_str_empresa)
        grd.SelectedIndex = -1
        grd.DataBind()
    End Sub

    ''' <summary>A save error thrown by a form is shown in the bar of a plain page, with a way back.</summary>
    Private Sub Page_Error(ByVal sender As Object, ByVal e As EventArgs)
        Dim v_ex As Exception = Server.GetLastError()
        While v_ex.InnerException IsNot Nothing AndAlso TypeOf v_ex Is HttpUnhandledException
            v_ex = v_ex.InnerException
        End While
        Server.ClearError()
        Response.Clear()
        Response.Write("<html><body><p class=""lbl_mensajeBarra"">" & HttpUtility.HtmlEncode(v_ex.Message) & "</p><a href=""" & HttpUtility.HtmlAttributeEncode(Request.RawUrl) & """>Volver</a></body></html>")
        Response.End()
    End Sub

    Protected Sub scm_principal_AsyncPostBackError(ByVal sender As Object, ByVal e As AsyncPostBackErrorEventArgs) Handles scm_principal.AsyncPostBackError
        scm_principal.AsyncPostBackErrorMessage = e.Exception.Message
    End Sub

End Class
