' Code-behind for a user control that shows, edits and searches gui_ayuda records, each holding a
' help text, a code and a related id chosen in the bus_ayuda lookup. s_enlazar loads a record by
' id, decides whether it is editable and sets a_enu_estadoFormulario. s_cambiarEstadoControles
' then styles the fields for that state. The save button either stores the record and raises
' OnActualizaGrilla with "guardarRegistro", or, in search state, raises it with "ActualizaGrilla"
' and the filter from f_str_obtenerFiltro. The shared state is the inherited form state and
' a_int_idRegistroSeleccionado.
Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos.samm_datos
Imports samm_logica
Imports samm_logica.Aplicacion
Imports samm_controles
Partial Class controles_seg_gui_ayuda
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set by s_enlazar from f_bol_registroEditable; when False the record is shown with its
    ''' auxiliary text and the form is forced into visualizacion.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Labels and the validation header are filled only on the first request; postbacks do not
        ' set them again here.
        If Not Page.IsPostBack Then s_inicializarControles()
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles imbGuardar.Click
        ' s_enlazar also puts an existing editable record into nuevo, so this branch covers
        ' updates too; s_guardarFormulario picks insert or update from
        ' a_int_idRegistroSeleccionado.
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' s_guardarFormulario throws when saving fails, so on failure neither the grid event
            ' nor the panel refresh happens.
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' If the master page has no control named upp_barra, CType yields Nothing and the
            ' Update call fails.
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' In search state the button runs a search, passing the filter string as the command
            ' argument.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(sender As Object, e As EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

    Public Sub s_inicializarControles()
        lbl_ayuda.Text = Resources.res_metadata.gui_ayuda_ayuda
        lbl_ayuda_codigo.Text = Resources.res_metadata.gui_ayuda_ayuda_codigo
        lbl_id_ayuda.Text = Resources.res_metadata.gui_ayuda_id_ayuda
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
    End Sub

    ''' <summary>
    ''' The base runs first; then each state group gets its CSS suffix: _blo for read-only, _bus for
    ''' search and none for editing.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then

            s_ocultarControlesBusqueda()
            s_quitarPropiedadesEdicion()

            txt_ayuda.CssClass = "txt_formulario_blo"
            txt_ayuda_codigo.CssClass = "txt_formulario_blo"

            bus_ayuda.CssClass = "_blo"


        End If

        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then

            ' Search starts from empty fields so values of the last shown record do not turn into
            ' filter criteria.
            s_limpiarControles()

            s_mostrarControlesBusqueda()
            s_quitarPropiedadesEdicion()
            txt_ayuda.CssClass = "txt_formulario_bus"
            txt_ayuda_codigo.CssClass = "txt_formulario_bus"

            bus_ayuda.CssClass = "_bus"

        End If

        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or
          a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

            s_ocultarControlesBusqueda()
            s_controlesEdicion()

            txt_ayuda.CssClass = "txt_formulario"
            txt_ayuda_codigo.CssClass = "txt_formulario"

            bus_ayuda.CssClass = ""

        End If
    End Sub

    Public Overrides Sub s_limpiarControles()
        txt_ayuda.Text = ""
        txt_ayuda_codigo.Text = ""
        bus_ayuda.s_limpiar()
    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()
        Me.SetFocus(txt_ayuda.ClientID)
    End Sub

    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' Ids of zero or below do nothing, leaving the fields and the form state unchanged.
        If p_int_idRegistro > 0 Then
            Dim _ayuda As New gui_ayuda(p_int_idRegistro, samm_web.web.f_int_usuarioActual)

            a_int_idRegistroSeleccionado = p_int_idRegistro
            ' The uid is what f_bol_registroEditable checks against the gui_ayuda table.
            a_str_uid = _ayuda.f_str_getUid
            'Verificamos si es Editable o es Una intermedia
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "gui_ayuda")
            ' For non-editable records f_str_enlazarAuxiliares fills a_str_ayuda_aux, which the
            ' lookup shows as plain text instead of a selected value.
            If Not m_bol_registroEditable Then
                _ayuda.f_str_enlazarAuxiliares()
            End If

            txt_ayuda.Text = _ayuda.a_str_ayuda
            txt_ayuda_codigo.Text = _ayuda.a_str_ayuda_codigo

            If m_bol_registroEditable Then
                bus_ayuda.ValorSeleccionado = _ayuda.a_int_id_ayuda
                bus_ayuda.a_str_texto = ""
            Else
                bus_ayuda.a_str_texto = _ayuda.a_str_ayuda_aux
            End If

            'Establecemos el estado del formulario
            If m_bol_registroEditable Then
                ' The id is above zero here, so a_bln_puedeEditar decides between the editable
                ' state (nuevo) and visualizacion.
                If a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear = True Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar = True Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
        End If

    End Sub

    Public Sub s_guardarFormulario()

        ' An id of 0 leads to the insert below; any other id leads to an update.
        Dim _ayuda As New gui_ayuda(a_int_idRegistroSeleccionado, samm_web.web.f_int_usuarioActual)
        Dim _str_resultado As String = ""

        _ayuda.a_str_ayuda = txt_ayuda.Text
        _ayuda.a_str_ayuda_codigo = txt_ayuda_codigo.Text

        ' -1 means nothing is selected in the lookup, and then a_int_id_ayuda is left as the
        ' object holds it.
        If bus_ayuda.ValorSeleccionado <> -1 Then _ayuda.a_int_id_ayuda = bus_ayuda.ValorSeleccionado

        If a_int_idRegistroSeleccionado = 0 Then
            _str_resultado = _ayuda.f_strInsertar(samm_web.web.f_str_licencia(True), samm_web.web.f_str_empresaActual, Nothing)

            ' Duplication copies intermediate-table rows from a_int_idRegistroDuplicar to the new
            ' id, and only after the insert returned an empty string.
            If _str_resultado = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                _str_resultado = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("gui_ayuda", a_int_idRegistroDuplicar, _ayuda.a_int_id,
                                                                           samm_web.web.f_int_usuarioActual, samm_web.web.f_str_empresaActual("gui_ayuda"),
                                                                           samm_web.web.f_str_licencia(True))
            End If
        Else
            _str_resultado = _ayuda.f_strActualizar(Nothing)
        End If

        ' Any non-empty result is error text, added after the errorGuardar message.
        If _str_resultado <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & _str_resultado)
        End If

        ' After an insert the id changes from 0 to the new one, so the next save updates it, and
        ' the controls are restyled.
        If a_int_idRegistroSeleccionado <> _ayuda.a_int_id Then
            a_int_idRegistroSeleccionado = _ayuda.a_int_id
            s_cambiarEstadoControles()
        End If

    End Sub

    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starting with "1=1" lets each condition be added with " and ". For example, the text
        ' O'Neil gives 1=1 and [ayuda] like '%O''Neil%', with the quote doubled.
        Dim _str_filtro As String = "1=1"

        If txt_ayuda.Text <> "" Then _str_filtro = _str_filtro & " and [ayuda] like '%" & Replace(txt_ayuda.Text, "'", "''") & "%'"
        If txt_ayuda_codigo.Text <> "" Then _str_filtro = _str_filtro & " and [ayuda_codigo] like '%" & Replace(txt_ayuda_codigo.Text, "'", "''") & "%'"

        If bus_ayuda.ValorSeleccionado <> -1 Then
            ' The lookup value is added as an integer, with no quotes.
            _str_filtro = _str_filtro & " and [id_ayuda] =" & bus_ayuda.ValorSeleccionado
        End If

        Return _str_filtro
    End Function

    Private Sub establecerToolTipAyuda()
        ' The help text from resources goes inside a single-quoted JavaScript string passed to
        ' s_mostrarBocadillo.
        txt_ayuda.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gui_ayuda_ayuda & "')"
        txt_ayuda.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gui_ayuda_ayuda & "')"
        ' Leaving the field or typing hides the tbl_bocadillo balloon.
        txt_ayuda.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_ayuda.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_ayuda_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gui_ayuda_ayuda_codigo & "')"
        txt_ayuda_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gui_ayuda_ayuda_codigo & "')"
        txt_ayuda_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_ayuda_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        ' The lookup takes its balloon text through textoBocadillo, and quitarToolTipAyuda empties
        ' it.
        bus_ayuda.textoBocadillo = Resources.res_campoAyuda.gui_ayuda_id_ayuda
    End Sub

    Private Sub quitarToolTipAyuda()

        ' Only the click and focus handlers are cleared; the blur and keypress handlers stay and
        ' still hide the balloon.
        txt_ayuda.Attributes("onclick") = ""
        txt_ayuda.Attributes("onfocus") = ""

        txt_ayuda_codigo.Attributes("onclick") = ""
        txt_ayuda_codigo.Attributes("onfocus") = ""

        bus_ayuda.textoBocadillo = ""
    End Sub

#Region " Metodos especificos Buscar "

    Private Sub s_mostrarControlesBusqueda()

    End Sub

    Private Sub s_ocultarControlesBusqueda()

    End Sub

#End Region

#Region " Metodos especificos Editar "

    Private Sub s_controlesEdicion()

    End Sub

    Private Sub s_quitarPropiedadesEdicion()

    End Sub

#End Region

End Class
