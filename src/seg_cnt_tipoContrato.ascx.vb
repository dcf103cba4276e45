' Code-behind for a user control that edits and searches contract-type records through two text
' boxes, a name and a code. s_enlazar loads a record by id, decides from its editability and the
' user's permissions whether the form is editable or view-only, and fills the boxes. The save
' button then takes one of two paths, chosen by a_enu_estadoFormulario. In new or duplicate state
' it writes through s_guardarFormulario and refreshes the grid. In search state it raises a grid
' refresh carrying the SQL filter from f_str_obtenerFiltro. a_int_idRegistroSeleccionado decides
' between insert and update.
Imports Resources

Partial Class controles_seg_cnt_tipoContrato
    Inherits samm_web.formularioASCX

#Region "Metodos para controlar los eventos de la pagina"

    ''' <summary>
    ''' Labels and the validation summary header are filled from resources only on the first
    ''' request, not on postbacks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    ''' <summary>
    ''' Save button handler. In any state other than new, duplicate or search it does nothing.
    ''' Because s_guardarFormulario throws when saving fails, the grid refresh and panel update
    ''' below run only after a successful save.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click

        'Guardar
        If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then

            'Si hay que guardar el registro, guardamos y actualizamos la fila en el formulario
            s_guardarFormulario()

            'Actualizamos la grilla
            OnActualizaGrilla(New System.Web.UI.WebControls.CommandEventArgs("guardarRegistro", ""))

            'Actualizamos el panel de barra
            DirectCast(Page.Master.FindControl("upp_barra"), System.Web.UI.UpdatePanel).Update()

        ElseIf Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then

            ' In search state nothing is saved; the filter text travels as the command argument of
            ' the grid refresh event.
            OnActualizaGrilla(New System.Web.UI.WebControls.CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub

    ''' <summary>
    ''' Toggles the client-side help bubbles on both text boxes to match the checkbox.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

#End Region

#Region " Metodos privados para manejo de formularios"

    Public Sub s_inicializarControles()

        lbl_tipoContrato.Text = res_metadata.cnt_tipocontrato_tipocontrato
        lbl_tipoContrato_codigo.Text = res_metadata.cnt_tipocontrato_tipocontrato_codigo
        vlsFormulario.HeaderText = res_mensajes.camposObligatorios
    End Sub

    ''' <summary>
    ''' Runs the base state logic first, then picks the text-box CSS class for the state. View gets
    ''' the blocked style, search gets the search style, and new or duplicate gets the normal style.
    ''' Any other state keeps whatever the base method set.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        'Formulario en modo vista
        If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion Then

            s_ocultarControlesBusqueda()

            txt_tipoContrato.CssClass = "txt_formulario_blo"
            txt_tipoContrato_codigo.CssClass = "txt_formulario_blo"
        End If

        'Formulario en modo busqueda
        If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then

            ' Clears the boxes on entering search, so values from the last loaded record don't end
            ' up as search criteria.
            s_limpiarControles() 'Borra los datos de los controles
            s_mostrarControlesBusqueda()

            txt_tipoContrato.CssClass = "txt_formulario_bus"
            txt_tipoContrato_codigo.CssClass = "txt_formulario_bus"
        End If

        'Formulario en modo edicion
        If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then

            s_ocultarControlesBusqueda()

            txt_tipoContrato.CssClass = "txt_formulario"
            txt_tipoContrato_codigo.CssClass = "txt_formulario"
        End If
    End Sub

    Public Overrides Sub s_limpiarControles()

        txt_tipoContrato.Text = ""
        txt_tipoContrato_codigo.Text = ""

    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()

        ' Focus goes to the name box by its client id, after the base Focus has run.
        SetFocus(txt_tipoContrato.ClientID)
    End Sub

    ''' <summary>
    ''' An id of zero or less leaves the form unchanged. Editing an existing record uses the nuevo
    ''' state, which lets the save button treat it as a save.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)

        If p_int_idRegistro > 0 Then

            Dim l_cnt_tipoContrato As New capadatos.samm_datos.cnt_tipoContrato(p_int_idRegistro, samm_web.web.f_int_usuarioActual())

            a_int_idRegistroSeleccionado = p_int_idRegistro
            Me.a_str_uid = l_cnt_tipoContrato.f_str_getUid()

            ' Editability is checked against the record's uid. Auxiliary data is loaded only when
            ' the record is not editable.
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "cnt_tipoContrato")

            If Not m_bol_registroEditable Then
                l_cnt_tipoContrato.f_str_enlazarAuxiliares()
            End If

            txt_tipoContrato.Text = l_cnt_tipoContrato.a_str_tipoContrato
            txt_tipoContrato_codigo.Text = l_cnt_tipoContrato.a_str_tipoContrato_codigo

            'Si no tiene permiso de modificar el registro pasa el form a modo vista
            If m_bol_registroEditable Then
                If Me.a_int_idRegistroSeleccionado = 0 And a_bln_puedeCrear Then
                    Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo
                ElseIf Me.a_int_idRegistroSeleccionado > 0 And a_bln_puedeEditar Then
                    Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion
                End If
            Else
                Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion
            End If

        End If
    End Sub

    ''' <summary>
    ''' Id 0 means insert; any other id means update. When the form is in duplicate state and the
    ''' insert returns an empty message, rows in intermediate tables are copied from
    ''' a_int_idRegistroDuplicar to the new id. A non-empty message from any step is thrown with the
    ''' save-error prefix.
    ''' </summary>
    Public Sub s_guardarFormulario()

        Dim l_cnt_tipoContrato As New capadatos.samm_datos.cnt_tipoContrato(a_int_idRegistroSeleccionado, samm_web.web.f_int_usuarioActual())
        Dim l_str_mensaje As String = ""

        l_cnt_tipoContrato.a_str_tipoContrato = txt_tipoContrato.Text
        l_cnt_tipoContrato.a_str_tipoContrato_codigo = txt_tipoContrato_codigo.Text

        If a_int_idRegistroSeleccionado = 0 Then
            l_str_mensaje = l_cnt_tipoContrato.f_strInsertar(samm_web.web.f_str_licencia(True), samm_web.web.f_str_empresaActual(), Nothing)

            If l_str_mensaje = "" AndAlso Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
                l_str_mensaje = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("cnt_tipoContrato", Me.a_int_idRegistroDuplicar, l_cnt_tipoContrato.a_int_id, samm_web.web.f_int_usuarioActual(), samm_web.web.f_str_empresaActual("cnt_tipoContrato"), samm_web.web.f_str_licencia(True))
            End If
        Else
            l_str_mensaje = l_cnt_tipoContrato.f_strActualizar(Nothing)
        End If

        If l_str_mensaje <> "" Then
            Throw New Exception(res_mensajes.errorGuardar & l_str_mensaje)
        End If

        ' After an insert the record takes its new id. For example, id 0 becomes 42, so the next
        ' save updates record 42 instead of inserting again, and the controls are restyled.
        If a_int_idRegistroSeleccionado <> l_cnt_tipoContrato.a_int_id Then
            a_int_idRegistroSeleccionado = l_cnt_tipoContrato.a_int_id
            Me.s_cambiarEstadoControles()
        End If
    End Sub

    ''' <summary>
    ''' Starts from "1=1" so that each non-empty box can add its own " and ..." clause. Single
    ''' quotes are doubled. For example, a name of a'b gives "1=1 and [tipoContrato] like '%a''b%'",
    ''' and two empty boxes give just "1=1".
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String

        Dim l_str_filtro As String = "1=1"

        If txt_tipoContrato.Text <> "" Then
            l_str_filtro = l_str_filtro & " and [tipoContrato] like '%" & txt_tipoContrato.Text.Replace("'", "''") & "%'"
        End If
        If txt_tipoContrato_codigo.Text <> "" Then
            l_str_filtro = l_str_filtro & " and [tipoContrato_codigo] like '%" & txt_tipoContrato_codigo.Text.Replace("'", "''") & "%'"
        End If

        Return l_str_filtro

    End Function

    ''' <summary>
    ''' onclick and onfocus show the bubble with each field's help text; onblur and onkeypress hide
    ''' it.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        'Permite mostrar el ToolTip para los campos
        txt_tipoContrato.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.cnt_tipocontrato_tipocontrato & "')"
        txt_tipoContrato.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.cnt_tipocontrato_tipocontrato & "')"
        txt_tipoContrato.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_tipoContrato.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_tipoContrato_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.cnt_tipocontrato_tipocontrato_codigo & "')"
        txt_tipoContrato_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.cnt_tipocontrato_tipocontrato_codigo & "')"
        txt_tipoContrato_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_tipoContrato_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
    End Sub

    ''' <summary>
    ''' Only the show handlers are cleared; the hide handlers on blur and keypress stay in place.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        'Quita el ToolTip de los campos
        txt_tipoContrato.Attributes.Item("onclick") = ""
        txt_tipoContrato.Attributes.Item("onfocus") = ""
        txt_tipoContrato_codigo.Attributes.Item("onclick") = ""
        txt_tipoContrato_codigo.Attributes.Item("onfocus") = ""
    End Sub

    Private Sub s_mostrarControlesBusqueda()

    End Sub

    Private Sub s_ocultarControlesBusqueda()

    End Sub

#End Region

#Region " Variables privadas "

    ''' <summary>
    ''' Set by s_enlazar for the loaded record; when false, the form is always put in view mode.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

#End Region

End Class
