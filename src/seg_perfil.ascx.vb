' Code-behind for the user control that edits, creates, duplicates and searches security profiles,
' including the profile's links to document subtypes. Page_Load sets label texts once, and
' s_enlazar loads a record into the controls and picks the form state from edit rights and the
' record's editability. s_cambiarEstadoControles then restyles the fields for that state. The save
' button either writes the profile and its subtype links through s_guardarFormulario or, in search
' state, raises the grid refresh with the filter from f_str_obtenerFiltro. The form state, the
' selected record id and the record uid are shared base-class members that these methods read and
' set.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_web.web
Imports capadatos.samm_datos
Imports samm_logica
Imports samm_logica.Aplicacion

Partial Public Class controles_seg_seg_perfil
    Inherits samm_web.formularioASCX

    'Variables privadas
    Private m_bol_registroEditable As Boolean

#Region "Metodos de pagina"
    ''' <summary>
    ''' Evento load de la pagina
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Captions and client handlers are set only on the first request; postbacks keep them,
        ' relying on view state.
        If Not IsPostBack Then
            s_inicializarControles()
        End If

    End Sub
#End Region
#Region "Metodos de controles"
    ''' <summary>
    ''' The same button does two different things: it saves in the nuevo and duplicar states and
    ''' runs a search in the busqueda state; in visualizacion it does nothing.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' The grid is told to refresh only after s_guardarFormulario returns; if saving
            ' throws, this line and the toolbar panel update are skipped.
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()

        ElseIf a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' The filter string travels as the command argument, so the grid receives a
            ' WHERE-style expression such as "1=1 and [mostrarBotones] = 1".
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", Me.f_str_obtenerFiltro()))

        End If
    End Sub

    ''' <summary>
    ''' Adds or removes the field-help popups whenever the help checkbox changes.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            Me.establecerToolTipAyuda()
        Else
            Me.quitarToolTipAyuda()
        End If
    End Sub

#End Region

#Region "Metodos de control"
    Public Sub s_inicializarControles()
        lbl_perfil.Text = Resources.res_metadata.seg_perfil_perfil
        lbl_perfil_codigo.Text = Resources.res_metadata.seg_perfil_perfil_codigo
        lbl_descripcion.Text = Resources.res_metadata.seg_perfil_descripcion
        ' These captions are looked up by resource file and key name instead of through the typed
        ' Resources properties.
        lbl_mostrarBotones.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "seg_perfil_mostrarbotones")
        lbl_paraCliente.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "seg_perfil_paracliente")
        lbl_paraProveedor.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "seg_perfil_paraproveedor")
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
        ' Each radio list passes its own client id first and the other list's id second, so
        ' cambiarperfil always receives the clicked list before its counterpart.
        rbl_paraCliente.Attributes("onclick") = "javascript:cambiarperfil('" & rbl_paraCliente.ClientID & "','" & rbl_paraProveedor.ClientID & "');"
        rbl_paraProveedor.Attributes("onclick") = "javascript:cambiarperfil('" & rbl_paraProveedor.ClientID & "','" & rbl_paraCliente.ClientID & "');"

        lbl_subtipo.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "subtipoDocumento")

    End Sub
    ''' <summary>
    ''' The base class runs first, and then each state gets its own CSS suffix: "_blo" for
    ''' visualizacion, "_bus" for busqueda, and none for nuevo or duplicar.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()
        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            txt_perfil.CssClass = "txt_formulario_blo"
            txt_perfil_codigo.CssClass = "txt_formulario_blo"
            txt_descripcion.CssClass = "txt_formulario_blo"
            rbl_mostrarBotones.CssClass = "rbl_blo"
            rbl_paraCliente.CssClass = "rbl_blo"
            rbl_paraProveedor.CssClass = "rbl_blo"

        Else
            If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
                ' Clearing before search means an untouched search form yields the filter "1=1",
                ' which matches every row.
                s_limpiarControles()
                s_mostrarControlesBusqueda()
                txt_perfil.CssClass = "txt_formulario_bus"
                txt_perfil_codigo.CssClass = "txt_formulario_bus"
                txt_descripcion.CssClass = "txt_formulario_bus"
                rbl_mostrarBotones.CssClass = "rbl_bus"
                rbl_paraCliente.CssClass = "rbl_bus"
                rbl_paraProveedor.CssClass = "rbl_bus"
                ' Search must be able to filter on both flags even when s_enlazar had disabled
                ' them for a profile with linked users.
                rbl_paraCliente.Enabled = True
                rbl_paraProveedor.Enabled = True

            End If

            If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                s_ocultarControlesBusqueda()
                txt_perfil.CssClass = "txt_formulario"
                txt_perfil_codigo.CssClass = "txt_formulario"
                txt_descripcion.CssClass = "txt_formulario"
                rbl_mostrarBotones.CssClass = "rbl"
                rbl_paraCliente.CssClass = "rbl"
                rbl_paraProveedor.CssClass = "rbl"

                ' The client and provider lists are re-enabled only for a duplicate or an unsaved
                ' record; for an existing record, the Enabled values set by s_enlazar are kept.
                If a_enu_estadoFormulario = enu_estadoFormulario.duplicar Or a_int_idRegistroSeleccionado = 0 Then
                    rbl_paraCliente.Enabled = True
                    rbl_paraProveedor.Enabled = True
                End If
            End If
        End If
    End Sub
    Public Overrides Sub s_limpiarControles()
        txt_perfil.Text = ""
        txt_perfil_codigo.Text = ""
        txt_descripcion.Text = ""
        ' Resetting the selections lets f_str_obtenerFiltro skip these flags and lets
        ' s_guardarFormulario keep the record's loaded values.
        rbl_mostrarBotones.SelectedValue = Nothing
        rbl_paraCliente.SelectedValue = Nothing
        rbl_paraProveedor.SelectedValue = Nothing
        Me.busm_subtipoDocumento.ValorSeleccionado = ""
    End Sub
    ''' <summary>
    ''' Moves the browser focus to the profile name box by its client id after the base focus logic.
    ''' </summary>
    Public Overrides Sub [Focus]()
        MyBase.Focus()
        SetFocus(txt_perfil.ClientID)
    End Sub
    ''' <summary>
    ''' Ids of zero or less leave the controls untouched. Otherwise the method loads the profile,
    ''' stores its id and uid, and fills every field. It then chooses the form state and locks the
    ''' client and provider flags when users still reference the profile.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        If p_int_idRegistro > 0 Then
            Dim l_obj_seg_perfil As New seg_perfil(p_int_idRegistro, f_int_usuarioActual)
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = l_obj_seg_perfil.f_str_getUid()
            ' The editability result is kept in the field so the state choice further down can use
            ' it.
            m_bol_registroEditable = f_bol_registroEditable(a_str_uid, "seg_perfil")
            If Not m_bol_registroEditable Then
                l_obj_seg_perfil.f_str_enlazarAuxiliares()
            End If
            txt_perfil.Text = l_obj_seg_perfil.a_str_perfil
            txt_perfil_codigo.Text = l_obj_seg_perfil.a_str_perfil_codigo
            txt_descripcion.Text = l_obj_seg_perfil.a_str_descripcion


            ' The filter reads, for example, "id_perfil = 5 and active = 1", and only active links
            ' are shown, sorted by subtype id.
            Dim l_dtt_seg_perfil_subtipoDocumento As DataTable = seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("id_perfil = " & p_int_idRegistro & " and active = 1", "", "id_subtipoDocumento", f_str_empresaActual)
            If l_dtt_seg_perfil_subtipoDocumento.Rows.Count > 0 Then
                Dim str_subtipoDocumento As String = ""
                Dim l_dtr_seg_perfil_subtipoDocumento As DataRow
                For Each l_dtr_seg_perfil_subtipoDocumento In l_dtt_seg_perfil_subtipoDocumento.Rows
                    str_subtipoDocumento = str_subtipoDocumento & "," & l_dtr_seg_perfil_subtipoDocumento.Item("id_subtipoDocumento")
                Next
                ' Each row prepends a comma, so rows 4 and 7 build ",4,7"; Substring(1) drops the
                ' leading comma to give "4,7".
                Me.busm_subtipoDocumento.ValorSeleccionado = str_subtipoDocumento.Substring(1)
            Else
                Me.busm_subtipoDocumento.ValorSeleccionado = ""
            End If
            ' The radio lists use "1" and "0" as their values, so the booleans map to them
            ' directly.
            If l_obj_seg_perfil.a_bol_mostrarBotones Then
                rbl_mostrarBotones.SelectedValue = "1"
            Else
                rbl_mostrarBotones.SelectedValue = "0"
            End If
            If l_obj_seg_perfil.a_bol_paraCliente Then
                rbl_paraCliente.SelectedValue = "1"
            Else
                rbl_paraCliente.SelectedValue = "0"
            End If
            If l_obj_seg_perfil.a_bol_paraProveedor Then
                rbl_paraProveedor.SelectedValue = "1"
            Else
                rbl_paraProveedor.SelectedValue = "0"
            End If

            ' An editable record with edit rights opens in the nuevo state, so saving it reaches
            ' the update branch because its id is above zero. Without those rights, or when the
            ' record is not editable, it opens read-only in visualizacion.
            If m_bol_registroEditable Then
                If a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If

            Else
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If

            'si el perfil tiene usuarios enlazados no se podra modificar el campo para cliente o para proveedor
            If Me.a_int_idRegistroSeleccionado > 0 Then
                ' If even one user has this profile, the client and provider flags are frozen so
                ' the profile's audience can't change under those users.
                Dim l_dtt_seg_usuario As DataTable = seg_usuario.f_dttseg_usuarios("id_perfil=" & Me.a_int_idRegistroSeleccionado, "", "id", f_str_empresaActual("seg_usuario"))
                If l_dtt_seg_usuario.Rows.Count > 0 Then
                    rbl_paraCliente.Enabled = False
                    rbl_paraProveedor.Enabled = False
                Else
                    rbl_paraCliente.Enabled = True
                    rbl_paraProveedor.Enabled = True
                End If
            Else
                rbl_paraCliente.Enabled = True
                rbl_paraProveedor.Enabled = True
                Me.busm_subtipoDocumento.ValorSeleccionado = ""
            End If

        End If
    End Sub
    ''' <summary>
    ''' An id of 0 inserts a new profile, and any other id updates the existing one. Only after the
    ''' profile row succeeds are the subtype links rewritten, because they need the final profile
    ''' id.
    ''' </summary>
    Public Sub s_guardarFormulario()
        Dim l_obj_seg_perfil As New seg_perfil(a_int_idRegistroSeleccionado, f_int_usuarioActual)
        Dim strError As String = ""
        l_obj_seg_perfil.a_str_perfil = txt_perfil.Text
        l_obj_seg_perfil.a_str_perfil_codigo = txt_perfil_codigo.Text
        l_obj_seg_perfil.a_str_descripcion = txt_descripcion.Text


        ' An unselected list leaves the loaded value on the object; a value of "1" or "0" converts
        ' implicitly to True or False.
        If Not rbl_mostrarBotones.SelectedValue = Nothing Then
            l_obj_seg_perfil.a_bol_mostrarBotones = rbl_mostrarBotones.SelectedValue
        End If
        If Not rbl_paraCliente.SelectedValue = Nothing Then
            l_obj_seg_perfil.a_bol_paraCliente = rbl_paraCliente.SelectedValue
        End If
        If Not rbl_paraProveedor.SelectedValue = Nothing Then
            l_obj_seg_perfil.a_bol_paraProveedor = rbl_paraProveedor.SelectedValue
        End If
        If a_int_idRegistroSeleccionado = 0 Then 'Insertar
            strError = l_obj_seg_perfil.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)
            ' Copying the linked intermediate rows from the source record happens only when the
            ' insert returned no error and the form is duplicating.
            If strError = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                strError = f_str_duplicarRegistroEnIntermedias("seg_perfil", a_int_idRegistroDuplicar, l_obj_seg_perfil.a_int_id, f_int_usuarioActual, f_str_empresaActual("seg_perfil"), f_str_licencia(True))
            End If
        Else
            strError = l_obj_seg_perfil.f_strActualizar(Nothing)
        End If

        If Not strError = "" Then
            ' An error aborts before the subtype links are touched, and imbGuardar_Click never
            ' raises its grid refresh.
            Throw New Exception(Resources.res_mensajes.errorGuardar & strError)
        Else
            ' After an insert, the id goes from 0 to the new id, so the stored id is updated and
            ' the controls are restyled for it; updates keep the same id and skip this.
            If Not (a_int_idRegistroSeleccionado = l_obj_seg_perfil.a_int_id) Then
                a_int_idRegistroSeleccionado = l_obj_seg_perfil.a_int_id
                s_cambiarEstadoControles()
            End If
        End If

        '----------------------------Guardar el subtipo de documento al cual se asocia el perfil-----------------------------------------
        If busm_subtipoDocumento.ValorSeleccionado <> "" Then
            ' Existing active links are first switched to inactive by setting active to 0 and
            ' calling f_strActivar. The current selection is then inserted as new rows, so the
            ' stored set mirrors the picker.
            Dim dtt_perfil_subtipoDocumento As DataTable = seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("id_perfil = " & Me.a_int_idRegistroSeleccionado & " and active = 1", "", "id", f_str_empresaActual)
            Dim dtr_perfil_subtipoDocumento As DataRow
            For Each dtr_perfil_subtipoDocumento In dtt_perfil_subtipoDocumento.Rows
                Dim l_obj_perfil_subtipoDocumento As New seg_perfil_subtipoDocumento(dtr_perfil_subtipoDocumento.Item("id"), f_int_usuarioActual)
                l_obj_perfil_subtipoDocumento.a_bol_active = 0
                l_obj_perfil_subtipoDocumento.f_strActivar(Nothing)
            Next

            Dim l_obj_seg_perfil_subtipoDocumento As New seg_perfil_subtipoDocumento(f_int_usuarioActual)
            ' The picker's value is the comma list built in s_enlazar, for example "4,7", giving
            ' one insert per subtype id; each string id is converted implicitly to an integer.
            For Each str_subtipoDocumento As String In Me.busm_subtipoDocumento.ValorSeleccionado.Split(",")
                l_obj_seg_perfil_subtipoDocumento.a_int_id_perfil = Me.a_int_idRegistroSeleccionado
                l_obj_seg_perfil_subtipoDocumento.a_int_id_subtipoDocumento = str_subtipoDocumento
                l_obj_seg_perfil_subtipoDocumento.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)
            Next
        Else
            'si no hay asociados debe de buscarse el perfil_subtipoDocumento y ponerse inactivo el registro
            Dim dtt_perfil_subtipoDocumento As DataTable = seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("id_perfil = " & Me.a_int_idRegistroSeleccionado & " and active = 1", "", "id", f_str_empresaActual)
            ' With nothing selected, every active link of the profile is deactivated and nothing
            ' is inserted.
            If dtt_perfil_subtipoDocumento.Rows.Count > 0 Then
                Dim dtr_perfil_subtipoDocumento As DataRow
                For Each dtr_perfil_subtipoDocumento In dtt_perfil_subtipoDocumento.Rows
                    Dim l_obj_perfil_subtipoDocumento As New seg_perfil_subtipoDocumento(dtr_perfil_subtipoDocumento.Item("id"), f_int_usuarioActual)
                    l_obj_perfil_subtipoDocumento.a_bol_active = 0
                    l_obj_perfil_subtipoDocumento.f_strActivar(Nothing)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The filter starts from "1=1" so each condition can be appended with " and " without checking
    ''' whether it comes first.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        Dim strFiltro As String = "1=1"
        If txt_perfil.Text <> "" Then
            ' Single quotes are doubled so the text stays inside the literal; "a'b" becomes
            ' "[perfil] like '%a''b%'".
            strFiltro &= " and [perfil] like '%" & txt_perfil.Text.Replace("'", "''") & "%'"
        End If
        If txt_perfil_codigo.Text <> "" Then
            strFiltro &= " and [perfil_codigo] like '%" & txt_perfil_codigo.Text.Replace("'", "''") & "%'"
        End If
        If txt_descripcion.Text <> "" Then
            strFiltro &= " and [descripcion] like '%" & txt_descripcion.Text.Replace("'", "''") & "%'"
        End If
        If rbl_mostrarBotones.SelectedValue <> "" Then
            ' The radio values "1" or "0" are appended unquoted, since they are compared as
            ' numbers.
            strFiltro &= " and [mostrarBotones] = " & rbl_mostrarBotones.SelectedValue
        End If
        If rbl_paraCliente.SelectedValue <> "" Then
            strFiltro &= " and [paraCliente] = " & rbl_paraCliente.SelectedValue
        End If
        If rbl_paraProveedor.SelectedValue <> "" Then
            strFiltro &= " and [paraProveedor] = " & rbl_paraProveedor.SelectedValue
        End If

        Return strFiltro
    End Function

#End Region
#Region "Métodos Privados"
    ''' <summary>
    ''' Each text box shows its help bubble on click or focus and hides 'tbl_bocadillo' on blur or
    ''' keypress. The radio lists instead clear document.onmousedown while the pointer is over them
    ''' and restore ocultar_bocadillo when it leaves.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        txt_perfil.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_perfil & "')"
        txt_perfil.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_perfil & "')"
        txt_perfil.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_perfil.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_perfil_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_perfil_codigo & "')"
        txt_perfil_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_perfil_codigo & "')"
        txt_perfil_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_perfil_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_descripcion.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_descripcion & "')"
        txt_descripcion.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_descripcion & "')"
        txt_descripcion.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_descripcion.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        rbl_mostrarBotones.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_mostrarbotones & "')"
        rbl_mostrarBotones.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_mostrarbotones & "')"
        rbl_mostrarBotones.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_mostrarBotones.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        ' Setting onclick replaces the handler from s_inicializarControles, so the cambiarperfil
        ' call is appended here to keep it running.
        rbl_paraCliente.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_paracliente & "');cambiarperfil('" & rbl_paraCliente.ClientID & "','" & rbl_paraProveedor.ClientID & "');"
        rbl_paraCliente.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_paracliente & "')"
        rbl_paraCliente.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_paraCliente.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        rbl_paraProveedor.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_paraproveedor & "');cambiarperfil('" & rbl_paraProveedor.ClientID & "','" & rbl_paraCliente.ClientID & "');"
        rbl_paraProveedor.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_perfil_paraproveedor & "')"
        rbl_paraProveedor.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_paraProveedor.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

    End Sub

    ''' <summary>
    ''' Only the onclick and onfocus handlers are reset. The onblur, onkeypress and mouse handlers
    ''' stay in place, and the two radio lists get back their plain cambiarperfil onclick.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        txt_perfil.Attributes("onclick") = ""
        txt_perfil.Attributes("onfocus") = ""

        txt_perfil_codigo.Attributes("onclick") = ""
        txt_perfil_codigo.Attributes("onfocus") = ""

        txt_descripcion.Attributes("onclick") = ""
        txt_descripcion.Attributes("onfocus") = ""

        rbl_mostrarBotones.Attributes("onclick") = ""
        rbl_mostrarBotones.Attributes("onfocus") = ""

        rbl_paraCliente.Attributes("onfocus") = ""
        rbl_paraProveedor.Attributes("onfocus") = ""
        rbl_paraCliente.Attributes("onclick") = "javascript:cambiarperfil('" & rbl_paraCliente.ClientID & "','" & rbl_paraProveedor.ClientID & "');"
        rbl_paraProveedor.Attributes("onclick") = "javascript:cambiarperfil('" & rbl_paraProveedor.ClientID & "','" & rbl_paraCliente.ClientID & "');"
    End Sub

    Private Sub s_mostrarControlesBusqueda()
    End Sub

    Private Sub s_ocultarControlesBusqueda()
    End Sub
#End Region

End Class
