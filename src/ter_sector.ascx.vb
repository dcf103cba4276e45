' User control for a sector record with two text fields, the sector name and its code, used both
' as an edit form and as a search form. s_enlazar loads a record by id, checks whether it may be
' edited and sets the form state. s_cambiarEstadoControles then restyles the fields for that
' state. The save button either stores the record through the ter_sector data class or builds a
' search filter, and in either case raises OnActualizaGrilla so the owning page can refresh its
' grid. A checkbox switches client-side help bubbles on the fields on and off.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_web
Imports samm_logica
Imports capadatos.samm_datos


Partial Public Class controles_seg_ter_sector
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set by s_enlazar from the application's editability check; it decides whether auxiliary data
    ''' is bound and which form state the loaded record gets.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Labels and the validation summary header are filled only on the first request, not on
        ' postbacks.
        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click

        ' In nuevo or duplicar state the record is saved before the grid is told to refresh. If
        ' saving throws, no event is raised. Any other state does nothing.
        If (Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then

            s_guardarFormulario()
            Me.OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
        ElseIf (Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda) Then
            ' In search state nothing is saved; the grid receives the filter built from the
            ' current field text.
            Me.OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", Me.f_str_obtenerFiltro))
        End If

    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged

        If chb_ayudaCampo.Checked = True Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If

    End Sub

    Public Sub s_inicializarControles()

        lbl_sector.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "ter_sector_sector")
        lbl_sector_codigo.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "ter_sector_sector_codigo")

        Me.vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios

    End Sub

    Protected Overrides Sub s_cambiarEstadoControles()
        ' The base class handles its own state changes first; this override then sets the CSS
        ' class of both fields to match the state.
        MyBase.s_cambiarEstadoControles()

        If (Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion) Then
            Me.s_ocultarControlesBusqueda()
            Me.txt_sector.CssClass = "txt_formulario_blo"
            Me.txt_sector_codigo.CssClass = "txt_formulario_blo"
        End If

        If (Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda) Then
            ' Entering search state clears both fields, so a search starts from an empty filter.
            Me.s_limpiarControles()
            Me.s_mostrarControlesBusqueda()
            Me.txt_sector.CssClass = "txt_formulario_bus"
            Me.txt_sector_codigo.CssClass = "txt_formulario_bus"
        End If

        If (Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then
            Me.s_ocultarControlesBusqueda()
            Me.txt_sector.CssClass = "txt_formulario"
            Me.txt_sector_codigo.CssClass = "txt_formulario"
        End If

    End Sub

    Public Overrides Sub s_limpiarControles()

        Me.txt_sector.Text = ""
        Me.txt_sector_codigo.Text = ""

    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()
        ' Sets the client-side focus on the sector field, using its rendered ClientID.
        SetFocus(Me.txt_sector.ClientID)
    End Sub

    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        Dim str_strError As String

        ' Ids of zero or less leave the form untouched.
        If (p_int_idRegistro > 0) Then
            Dim _ter_sector As New capadatos.samm_datos.ter_sector(p_int_idRegistro, web.f_int_usuarioActual())

            Me.a_int_idRegistroSeleccionado = p_int_idRegistro
            Me.a_str_uid = _ter_sector.f_str_getUid

            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(Me.a_str_uid, "ter_sector")

            If Not m_bol_registroEditable Then
                str_strError = _ter_sector.f_str_enlazarAuxiliares()
            End If


            Me.txt_sector.Text = _ter_sector.a_str_sector
            Me.txt_sector_codigo.Text = _ter_sector.a_str_sector_codigo

            If m_bol_registroEditable Then
                ' An editable record that the user may edit is put in nuevo state, which is the
                ' state imbGuardar_Click saves from. Otherwise it is only displayed.
                If (Me.a_int_idRegistroSeleccionado = 0 AndAlso Me.a_bln_puedeCrear = True) Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo

                ElseIf (Me.a_int_idRegistroSeleccionado > 0 AndAlso Me.a_bln_puedeEditar = True) Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If

        End If

    End Sub

    Public Sub s_guardarFormulario()

        Dim _ter_sector As New capadatos.samm_datos.ter_sector(Me.a_int_idRegistroSeleccionado, web.f_int_usuarioActual())
        Dim str_strError As String = ""

        _ter_sector.a_str_sector = txt_sector.Text
        _ter_sector.a_str_sector_codigo = txt_sector_codigo.Text

        ' An id of 0 means the record is not stored yet, so it is inserted with the current
        ' licence and company. Any other id updates the existing row.
        If (Me.a_int_idRegistroSeleccionado = 0) Then
            str_strError = _ter_sector.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)
        Else
            str_strError = _ter_sector.f_strActualizar(Nothing)
        End If

        ' The data class reports failure as a non-empty string. That string is appended to the
        ' generic save-error message and thrown.
        If (str_strError <> "") Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & str_strError)
        End If

        ' After an insert the data class holds the new id. Storing it and refreshing the control
        ' state means the next save updates this row instead of inserting it again.
        If (Me.a_int_idRegistroSeleccionado <> _ter_sector.a_int_id) Then
            Me.a_int_idRegistroSeleccionado = _ter_sector.a_int_id
            Me.s_cambiarEstadoControles()
        End If

    End Sub

    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starts from the always-true "1=1", so each non-empty field can simply append an " and"
        ' clause. With both fields empty the filter matches every row.
        Dim str_filtro As String = "1=1"

        If (Me.txt_sector.Text <> "") Then
            ' Single quotes are doubled to fit inside the quoted literal. For example, O'Neil
            ' gives " and [sector] like '%O''Neil%'".
            str_filtro += " and [sector] like '%" + Replace(Me.txt_sector.Text, "'", "''") + "%'"
        End If
        If (Me.txt_sector_codigo.Text <> "") Then
            str_filtro += " and [sector_codigo] like '%" + Replace(Me.txt_sector_codigo.Text, "'", "''") + "%'"
        End If

        Return str_filtro

    End Function

    Private Sub establecerToolTipAyuda()

        ' Shows the help text from the res_campoAyuda resource on click or focus, and hides the
        ' bubble again on blur or on a keypress.
        Me.txt_sector.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "ter_sector_sector") + "')"
        Me.txt_sector.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "ter_sector_sector") + "')"
        Me.txt_sector.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_sector.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        Me.txt_sector_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "ter_sector_sector_codigo") + "')"
        Me.txt_sector_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "ter_sector_sector_codigo") + "')"
        Me.txt_sector_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_sector_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

    End Sub

    Private Sub quitarToolTipAyuda()

        ' Only the show handlers are cleared; the blur and keypress handlers that hide the bubble
        ' stay attached.
        Me.txt_sector.Attributes("onclick") = ""
        Me.txt_sector.Attributes("onfocus") = ""

        Me.txt_sector_codigo.Attributes("onclick") = ""
        Me.txt_sector_codigo.Attributes("onfocus") = ""

    End Sub

    Private Sub s_mostrarControlesBusqueda()
    End Sub
    Private Sub s_ocultarControlesBusqueda()
    End Sub

End Class
