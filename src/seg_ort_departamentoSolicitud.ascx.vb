' Code-behind for a user control that shows, searches, creates, duplicates and edits one
' ort_departamentoSolicitud record through samm_datos.ort_departamentoSolicitud. s_enlazar loads a
' record into the inputs and picks the form state. s_cambiarEstadoControles restyles the inputs
' for that state. The save button either persists through s_guardarFormulario or, in search mode,
' sends a WHERE filter from f_str_obtenerFiltro to the grid. The selected record id, the record
' uid and the form state are kept in inherited members shared by these methods.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports controles
Imports samm_logica
Imports Resources
Imports samm_web.web
Imports capadatos
Partial Class controles_seg_ort_departamentoSolicitud
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set by s_enlazar from Aplicacion.f_bol_registroEditable for the loaded uid, and read only
    ''' there to choose between editing and read-only view.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Labels are filled only on the first request; on postbacks ASP.NET view state keeps their
    ''' text.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

#Region "Formulario"

    ''' <summary>
    ''' Only nuevo and duplicar save, and busqueda only refreshes the grid, so other states such as
    ''' visualizacion do nothing here. If s_guardarFormulario throws, the grid event and panel
    ''' refresh are skipped.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            Me.OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' The master page's upp_barra UpdatePanel is refreshed so that part of the page
            ' redraws after a save.
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        Else
            If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
                Me.OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
            End If
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked = True Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

    ''' <summary>
    ''' Label captions and the validation summary header come from resource files, so the text
    ''' follows the resource culture.
    ''' </summary>
    Public Sub s_inicializarControles()
        lbl_departamentoSolicitud.Text = Resources.res_metadata.ort_departamentosolicitud_departamentosolicitud
        lbl_departamentoSolicitud_codigo.Text = Resources.res_metadata.ort_departamentosolicitud_departamentosolicitud_codigo
        lbl_recibeSolicitudes.Text = Resources.res_metadata.ort_departamentosolicitud_recibesolicitudes
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
    End Sub

    ''' <summary>
    ''' The base class runs first, then each state overrides the CSS classes: _blo for read-only
    ''' view, _bus for search and plain classes for entry. Entering busqueda also empties the
    ''' fields, so a search starts from blank inputs.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            txt_departamentoSolicitud.CssClass = "txt_formulario_blo"
            txt_departamentoSolicitud_codigo.CssClass = "txt_formulario_blo"
            rbl_recibeSolicitudes.CssClass = "rbl_blo"
        End If
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            txt_departamentoSolicitud.CssClass = "txt_formulario_bus"
            txt_departamentoSolicitud_codigo.CssClass = "txt_formulario_bus"
            rbl_recibeSolicitudes.CssClass = "rbl_bus"
        End If
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            txt_departamentoSolicitud.CssClass = "txt_formulario"
            txt_departamentoSolicitud_codigo.CssClass = "txt_formulario"
            rbl_recibeSolicitudes.CssClass = "rbl"
        End If
    End Sub

    Public Overrides Sub s_limpiarControles()
        txt_departamentoSolicitud.Text = ""
        txt_departamentoSolicitud_codigo.Text = ""
        rbl_recibeSolicitudes.SelectedValue = Nothing
    End Sub

    ''' <summary>
    ''' The first text box gets focus by its client id once the base focus has run.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()
        SetFocus(txt_departamentoSolicitud.ClientID)
    End Sub


    ''' <summary>
    ''' Ids of zero or less leave the form untouched. For records that are not editable,
    ''' f_str_enlazarAuxiliares runs before the fields are copied. The boolean is written as
    ''' "1"/"0", the same values that s_guardarFormulario and f_str_obtenerFiltro read back.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        Dim l_ort_departamentoSolicitud As samm_datos.ort_departamentoSolicitud
        If p_int_idRegistro > 0 Then
            l_ort_departamentoSolicitud = New samm_datos.ort_departamentoSolicitud(p_int_idRegistro, f_int_usuarioActual)
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = l_ort_departamentoSolicitud.f_str_getUid
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "ort_departamentoSolicitud")
            If Not m_bol_registroEditable Then l_ort_departamentoSolicitud.f_str_enlazarAuxiliares()
            txt_departamentoSolicitud.Text = l_ort_departamentoSolicitud.a_str_departamentoSolicitud
            txt_departamentoSolicitud_codigo.Text = l_ort_departamentoSolicitud.a_str_departamentoSolicitud_codigo
            If l_ort_departamentoSolicitud.a_bol_recibeSolicitudes Then
                rbl_recibeSolicitudes.SelectedValue = "1"
            Else
                rbl_recibeSolicitudes.SelectedValue = "0"
            End If

            ' The id was just set to a positive value, so an editable record opens in nuevo state
            ' when a_bln_puedeEditar holds, and otherwise in visualizacion.
            If m_bol_registroEditable Then
                If Me.a_int_idRegistroSeleccionado = 0 AndAlso Me.a_bln_puedeCrear Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf Me.a_int_idRegistroSeleccionado > 0 AndAlso Me.a_bln_puedeEditar Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
        End If
    End Sub

    ''' <summary>
    ''' A selected id of 0 means insert. Any other id means update of the record loaded with that
    ''' id. A non-empty error string from the data layer is thrown, prefixed by the errorGuardar
    ''' message.
    ''' </summary>
    Public Sub s_guardarFormulario()
        Dim l_ort_departamentoSolicitud As samm_datos.ort_departamentoSolicitud
        Dim l_str_error As String
        l_ort_departamentoSolicitud = New samm_datos.ort_departamentoSolicitud(a_int_idRegistroSeleccionado, f_int_usuarioActual)
        l_str_error = ""

        l_ort_departamentoSolicitud.a_str_departamentoSolicitud = txt_departamentoSolicitud.Text
        l_ort_departamentoSolicitud.a_str_departamentoSolicitud_codigo = txt_departamentoSolicitud_codigo.Text
        ' With no option picked, the entity keeps the value it loaded. Visual Basic converts "1"
        ' to True and "0" to False.
        If rbl_recibeSolicitudes.SelectedValue <> Nothing Then
            l_ort_departamentoSolicitud.a_bol_recibeSolicitudes = CType(rbl_recibeSolicitudes.SelectedValue, Boolean)
        End If
        If Me.a_int_idRegistroSeleccionado = 0 Then
            l_str_error = l_ort_departamentoSolicitud.f_strInsertar( _
                f_str_licencia(True), _
                f_str_empresaActual(), _
                Nothing)

            ' In duplicar mode, a successful insert is followed by copying the intermediate-table
            ' rows of a_int_idRegistroDuplicar onto the new id, and that call's error string
            ' replaces the empty one.
            If l_str_error = "" AndAlso Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                l_str_error = Aplicacion.f_str_duplicarRegistroEnIntermedias( _
                    "ort_departamentoSolicitud", _
                    Me.a_int_idRegistroDuplicar, _
                    l_ort_departamentoSolicitud.a_int_id, _
                    f_int_usuarioActual, _
                    f_str_empresaActual("ort_departamentoSolicitud"), _
                    f_str_licencia(True))
            End If
        Else
            l_str_error = l_ort_departamentoSolicitud.f_strActualizar(Nothing)
        End If

        If l_str_error <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & l_str_error)
        Else
            ' After an insert, a_int_id differs from the old 0. For example, 0 becoming 57 stores
            ' 57 and restyles the controls; an update keeps the same id and skips this.
            If a_int_idRegistroSeleccionado <> l_ort_departamentoSolicitud.a_int_id Then
                a_int_idRegistroSeleccionado = l_ort_departamentoSolicitud.a_int_id
                s_cambiarEstadoControles()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The filter starts with "1=1" so each condition can be appended with " and ". For example,
    ''' name a'b and option "1" give 1=1 and [departamentoSolicitud] like '%a''b%' and
    ''' [recibeSolicitudes] = 1.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        Dim l_str_where As String
        l_str_where = "1=1"

        ' Single quotes are doubled so the typed text stays inside the SQL string literal.
        If txt_departamentoSolicitud.Text <> "" Then l_str_where += " and [departamentoSolicitud] like '%" & txt_departamentoSolicitud.Text.Replace("'", "''") & "%'"
        If txt_departamentoSolicitud_codigo.Text <> "" Then l_str_where += " and [departamentoSolicitud_codigo] like '%" & txt_departamentoSolicitud_codigo.Text.Replace("'", "''") & "%'"
        If rbl_recibeSolicitudes.SelectedValue <> "" Then l_str_where += " and [recibeSolicitudes] = " & rbl_recibeSolicitudes.SelectedValue
        Return l_str_where
    End Function

#End Region

    ''' <summary>
    ''' Clicking or focusing a field shows its help text from res_campoAyuda in the
    ''' s_mostrarBocadillo bubble, and blur or a keypress hides tbl_bocadillo. On the radio list,
    ''' hovering clears document.onmousedown and leaving restores ocultar_bocadillo.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        txt_departamentoSolicitud.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.ort_departamentosolicitud_departamentosolicitud + "')")
        txt_departamentoSolicitud.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.ort_departamentosolicitud_departamentosolicitud + "')")
        txt_departamentoSolicitud.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_departamentoSolicitud.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        txt_departamentoSolicitud_codigo.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.ort_departamentosolicitud_departamentosolicitud_codigo + "')")
        txt_departamentoSolicitud_codigo.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.ort_departamentosolicitud_departamentosolicitud_codigo + "')")
        txt_departamentoSolicitud_codigo.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_departamentoSolicitud_codigo.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        rbl_recibeSolicitudes.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.ort_departamentosolicitud_recibesolicitudes + "')")
        rbl_recibeSolicitudes.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.ort_departamentosolicitud_recibesolicitudes + "')")
        rbl_recibeSolicitudes.Attributes.Add("onmouseover", "document.onmousedown = null;")
        rbl_recibeSolicitudes.Attributes.Add("onmouseout", "document.onmousedown=ocultar_bocadillo;")
    End Sub

    ''' <summary>
    ''' Only onclick and onfocus are blanked by replacing their values. The hide handlers and mouse
    ''' handlers added earlier stay in place.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        txt_departamentoSolicitud.Attributes.Add("onclick", "")
        txt_departamentoSolicitud.Attributes.Add("onfocus", "")

        txt_departamentoSolicitud_codigo.Attributes.Add("onclick", "")
        txt_departamentoSolicitud_codigo.Attributes.Add("onfocus", "")

        rbl_recibeSolicitudes.Attributes.Add("onclick", "")
        rbl_recibeSolicitudes.Attributes.Add("onfocus", "")
    End Sub

    ''' <summary>
    ''' Called when entering busqueda. Its body is empty, so the call changes nothing.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()

    End Sub

    ''' <summary>
    ''' Called for visualizacion, nuevo and duplicar. Its body is empty, so those calls change
    ''' nothing.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()

    End Sub
End Class
