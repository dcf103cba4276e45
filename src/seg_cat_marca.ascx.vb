' Runs a user control that creates, duplicates, edits, views and searches brand records, each
' optionally linked to a manufacturer third party. s_enlazar loads a record into the fields and,
' from the record's editable flag and the user's rights, picks the form state.
' s_cambiarEstadoControles restyles the fields for that state. The save button either stores the
' record through cat_marca and asks the host to refresh its grid, or, in search state, sends a
' filter built from the fields. The help checkbox adds or removes tooltip handlers on the fields.
Imports capadatos.samm_datos
Imports capadatos
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos.Acceso_datos
Imports samm_logica
Imports samm_web.web

Partial Class controles_seg_cat_marca
    Inherits samm_web.formularioASCX

#Region "Campos"

    ''' <summary>
    ''' Set by s_enlazar from the application's editable check on the loaded record's uid. When it
    ''' is false, the manufacturer is shown as auxiliary text instead of a selected id, and the form
    ''' is held in view state.
    ''' </summary>
    Dim m_bol_registroEditable As Boolean
#End Region

#Region "Eventos"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Labels and the picker filter are set only on the first request, so postbacks do not redo
        ' them.
        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles imbGuardar.Click
        ' Both nuevo and duplicar save. Only after a successful save is the host told
        ' "guardarRegistro" and the master page's toolbar panel updated; if s_guardarFormulario
        ' throws, neither happens.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            Me.OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            CType(Me.Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Nothing is saved in search state; the filter string travels as the command argument.
            Me.OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", Me.f_str_obtenerFiltro()))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

#End Region

#Region "Métodos"

    Public Sub s_inicializarControles()
        ' Restricts the picker to third parties flagged as manufacturers.
        bus_tercero_fabricante.a_str_filtros = "esFabricante = 'True'"
        lbl_marca.Text = Resources.res_metadata.cat_marca_marca
        lbl_marca_codigo.Text = Resources.res_metadata.cat_marca_marca_codigo
        lbl_id_tercero_fabricante.Text = Resources.res_metadata.cat_marca_id_tercero_fabricante
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios

    End Sub

    Protected Overrides Sub s_cambiarEstadoControles()
        ' Base state handling runs first, then each state gets its CSS classes: _blo for view,
        ' _bus for search, plain for new or duplicate.
        MyBase.s_cambiarEstadoControles()
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            txt_marca.CssClass = "txt_formulario_blo"
            txt_marca_codigo.CssClass = "txt_formulario_blo"
            bus_tercero_fabricante.CssClass = "_blo"
        End If
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Fields are cleared on entering search so values from a shown record do not end up in
            ' the filter.
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            txt_marca.CssClass = "txt_formulario_bus"
            txt_marca_codigo.CssClass = "txt_formulario_bus"
            bus_tercero_fabricante.CssClass = "_bus"
        End If
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            txt_marca.CssClass = "txt_formulario"
            txt_marca_codigo.CssClass = "txt_formulario"
            bus_tercero_fabricante.CssClass = ""
        End If
    End Sub

    Public Overrides Sub s_limpiarControles()
        txt_marca.Text = ""
        txt_marca_codigo.Text = ""
        bus_tercero_fabricante.s_limpiar()
    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()
        Me.SetFocus(txt_marca.ClientID)
    End Sub

    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' Ids of zero or less leave the form unchanged.
        If p_int_idRegistro > 0 Then
            Dim objRegistro As cat_marca
            objRegistro = New cat_marca(p_int_idRegistro, f_int_usuarioActual)
            Me.a_int_idRegistroSeleccionado = p_int_idRegistro
            Me.a_str_uid = objRegistro.f_str_getUid()
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(Me.a_str_uid, "cat_marca")
            If m_bol_registroEditable = False Then
                ' Read-only records load auxiliary data so the manufacturer name can be shown as
                ' text.
                objRegistro.f_str_enlazarAuxiliares()
            End If

            txt_marca.Text = objRegistro.a_str_marca
            txt_marca_codigo.Text = objRegistro.a_str_marca_codigo
            ' Editable records give the picker the manufacturer id and blank its text; read-only
            ' ones only show the auxiliary name.
            If m_bol_registroEditable Then
                bus_tercero_fabricante.ValorSeleccionado = objRegistro.a_int_id_tercero_fabricante
                bus_tercero_fabricante.a_str_texto = ""
            Else
                bus_tercero_fabricante.a_str_texto = objRegistro.a_str_tercero_fabricante_aux
            End If
            If m_bol_registroEditable Then
                ' With the id just set from a positive value, a_bln_puedeEditar decides the state:
                ' with it the form enters nuevo, the state imbGuardar_Click saves from, and
                ' without it the form is view only.
                If (Me.a_int_idRegistroSeleccionado = 0 AndAlso Me.a_bln_puedeCrear) Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf (Me.a_int_idRegistroSeleccionado > 0 AndAlso Me.a_bln_puedeEditar) Then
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
        Dim objRegistro As cat_marca
        ' An id of 0 inserts a new record; any other id updates the loaded one.
        objRegistro = New cat_marca(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual)
        Dim mensaje As String = ""
        objRegistro.a_str_marca = txt_marca.Text
        objRegistro.a_str_marca_codigo = txt_marca_codigo.Text
        ' Picker values of zero or below are stored as 0.
        If (bus_tercero_fabricante.ValorSeleccionado > 0) Then
            objRegistro.a_int_id_tercero_fabricante = bus_tercero_fabricante.ValorSeleccionado
        Else
            objRegistro.a_int_id_tercero_fabricante = 0
        End If

        If Me.a_int_idRegistroSeleccionado = 0 Then
            mensaje = objRegistro.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)
            ' After a successful insert in duplicate state, the intermediate-table rows of
            ' a_int_idRegistroDuplicar are copied to the new id. An error message from either step
            ' ends the save.
            If mensaje = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                mensaje = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("cat_marca", a_int_idRegistroDuplicar, objRegistro.a_int_id, f_int_usuarioActual, f_str_empresaActual("cat_marca"), f_str_licencia(True))
            End If
        Else
            mensaje = objRegistro.f_strActualizar(Nothing)
        End If
        ' Any non-empty message becomes an exception prefixed with errorGuardar, so the caller
        ' skips the grid refresh.
        If mensaje <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & mensaje)
        Else
            ' After an insert the new id is kept, so a second save updates instead of inserting
            ' again.
            If (Me.a_int_idRegistroSeleccionado <> objRegistro.a_int_id) Then
                Me.a_int_idRegistroSeleccionado = objRegistro.a_int_id
                s_cambiarEstadoControles()
            End If
        End If
    End Sub
    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starting from "1=1" lets every condition begin with " and ". For example, marca O'Neil
        ' gives "1=1 and [marca] like '%O''Neil%'", since single quotes are doubled.
        Dim filtro As String = "1=1"
        If txt_marca.Text <> "" Then
            filtro = filtro & " and [marca] like '%" & txt_marca.Text.Replace("'", "''") & "%'"
        End If
        If txt_marca_codigo.Text <> "" Then
            filtro = filtro & " and [marca_codigo] like '%" & txt_marca_codigo.Text.Replace("'", "''") & "%'"
        End If
        ' Only -1 counts as no selection; any other value, including 0, adds an equality test.
        If (bus_tercero_fabricante.ValorSeleccionado <> -1) Then
            filtro = filtro & " and [id_tercero_fabricante] =" & bus_tercero_fabricante.ValorSeleccionado
        End If
        Return filtro
    End Function
    Private Sub establecerToolTipAyuda()
        ' The same help text shows on click and on focus; blur or a key press hides the bubble
        ' table.
        txt_marca.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_marca_marca & "')"
        txt_marca.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_marca_marca & "')"
        txt_marca.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_marca.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_marca_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_marca_marca_codigo & "')"
        txt_marca_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_marca_marca_codigo & "')"
        txt_marca_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_marca_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        bus_tercero_fabricante.textoBocadillo = Resources.res_campoAyuda.cat_marca_id_tercero_fabricante
    End Sub
    Private Sub quitarToolTipAyuda()
        ' Only the click and focus handlers are cleared; the blur and keypress handlers stay, and
        ' they only hide the bubble.
        txt_marca.Attributes("onclick") = ""
        txt_marca.Attributes("onfocus") = ""
        txt_marca_codigo.Attributes("onclick") = ""
        txt_marca_codigo.Attributes("onfocus") = ""
        bus_tercero_fabricante.textoBocadillo = ""
    End Sub

    Private Sub s_mostrarControlesBusqueda()
    End Sub

    Private Sub s_ocultarControlesBusqueda()
    End Sub

#End Region

End Class
