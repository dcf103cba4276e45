' Backs a form for one record of the seg_cargo data object: a name, a code, four yes/no radio
' lists and an hourly rate. s_enlazar loads a record into the controls, and the save button either
' writes them back through s_guardarFormulario or sends a filter from f_str_obtenerFiltro,
' depending on a_enu_estadoFormulario. That state, inherited from formularioASCX, also drives
' s_cambiarEstadoControles: CSS classes, the required validator, the rate's allowed characters and
' whether the "to" rate box is shown. After a save or a search the control raises
' OnActualizaGrilla so the hosting page can refresh its grid, and the help checkbox adds or
' removes the client-side help-bubble handlers.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_logica
Imports samm_web

Partial Class controles_seg_seg_cargo
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set only by s_enlazar from Aplicacion.f_bol_registroEditable; when False the loaded record
    ''' is forced into visualizacion whatever the user's permissions.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    ''' <summary>
    ''' Shadows the base Profile with a typed view of Context.Profile; DirectCast throws
    ''' InvalidCastException if the profile is not a DefaultProfile.
    ''' </summary>
    Protected Overloads ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return DirectCast(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property


    Protected Overloads ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance

        End Get
    End Property


    ''' <summary>
    ''' Labels are filled only on the first request; on postbacks their text comes back from view
    ''' state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Call s_inicializarControles()
        End If
    End Sub

    ''' <summary>
    ''' In nuevo or duplicar the form is saved; in busqueda the current filter is handed to the
    ''' grid; other states do nothing.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            ' s_guardarFormulario throws on a failed save, so the grid refresh and panel update
            ' below are then skipped.
            Call s_guardarFormulario()
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' Refreshes the master page's upp_barra panel; if the master has no control by that
            ' name, CType yields Nothing and the Update call throws.
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' The filter string travels as the command argument, e.g. "1=1 and [esTecnico] = 1".
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", Me.f_str_obtenerFiltro))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            Call establecerToolTipAyuda()
        Else
            Call quitarToolTipAyuda()
        End If
    End Sub

    ''' <summary>
    ''' Sets label texts from the resource files and the validation summary header; called once from
    ''' Page_Load.
    ''' </summary>
    Public Sub s_inicializarControles()
        'Carga de idioma
        lbl_cargo.Text = Resources.res_metadata.seg_cargo_cargo
        lbl_cargo_codigo.Text = Resources.res_metadata.seg_cargo_cargo_codigo
        lbl_esTecnico.Text = Resources.res_metadata.seg_cargo_estecnico
        lbl_esComercial.Text = Resources.res_metadata.seg_cargo_escomercial
        lbl_esCoordinador.Text = Resources.res_metadata.seg_cargo_escoordinador
        ' Read by resource file and key name through web.f_str_textoDesdeArchivoRecurso rather
        ' than a typed resource property.
        lbl_esAdministrativo.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "seg_cargo_esadministrativo")
        lbl_valorHora.Text = Resources.res_metadata.seg_cargo_valorhora

        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
    End Sub

    ''' <summary>
    ''' The base state handling runs first, then exactly one of three branches picks a CSS suffix:
    ''' "_blo" for viewing, "_bus" for searching, none for editing.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            Call s_ocultarControlesBusqueda()
            Call s_quitarPropiedadesEdicion()
            txt_cargo.CssClass = "txt_formulario_blo"
            txt_cargo_codigo.CssClass = "txt_formulario_blo"
            rbl_esTecnico.CssClass = "rbl_blo"
            rbl_esComercial.CssClass = "rbl_blo"
            rbl_esCoordinador.CssClass = "rbl_blo"
            rbl_esAdministrativo.CssClass = "rbl_blo"
            txt_valorHora.CssClass = "txt_precio_blo"
        End If
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Search starts from empty controls, so values of a record being viewed never leak
            ' into the filter.
            Call s_limpiarControles()
            Call s_mostrarControlesBusqueda()
            Call s_quitarPropiedadesEdicion()
            txt_cargo.CssClass = "txt_formulario_bus"
            txt_cargo_codigo.CssClass = "txt_formulario_bus"
            rbl_esTecnico.CssClass = "rbl_bus"
            rbl_esComercial.CssClass = "rbl_bus"
            rbl_esCoordinador.CssClass = "rbl_bus"
            rbl_esAdministrativo.CssClass = "rbl_bus"
            txt_valorHora.CssClass = "txt_precio_bus"
            ' In search the rate box accepts the culture's currency decimal separator as its extra
            ' allowed character, e.g. "," under es-ES.
            ftb_valorHora.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        End If
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            Call s_ocultarControlesBusqueda()
            Call s_controlesEdicion()
            txt_cargo.CssClass = "txt_formulario"
            txt_cargo_codigo.CssClass = "txt_formulario"
            rbl_esTecnico.CssClass = "rbl"
            rbl_esComercial.CssClass = "rbl"
            rbl_esCoordinador.CssClass = "rbl"
            rbl_esAdministrativo.CssClass = "rbl"
            txt_valorHora.CssClass = "txt_precio"
            ' Editing uses the application-wide character set from
            ' Aplicacion.f_str_validarCaracteres instead.
            ftb_valorHora.ValidChars = Aplicacion.f_str_validarCaracteres
        End If
        ' Runs after every branch, so in visualizacion the ValidChars left by the previous state
        ' decides this; it also overwrites the bubble-hiding onkeypress set by
        ' establecerToolTipAyuda.
        If ftb_valorHora.ValidChars = "," Then
            txt_valorHora.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedValue to Nothing clears the radio selection, which f_str_obtenerFiltro reads
    ''' as "no condition" and s_guardarFormulario as "keep the stored value".
    ''' </summary>
    Public Overrides Sub s_limpiarControles()
        txt_cargo.Text = ""
        txt_cargo_codigo.Text = ""
        rbl_esTecnico.SelectedValue = Nothing
        rbl_esComercial.SelectedValue = Nothing
        rbl_esCoordinador.SelectedValue = Nothing
        rbl_esAdministrativo.SelectedValue = Nothing
        txt_valorHora.Text = ""
    End Sub

    ''' <summary>
    ''' Puts the client focus on the name box after the base focus handling.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()
        Me.SetFocus(txt_cargo.ClientID)
    End Sub

    ''' <summary>
    ''' Ids of zero or less are ignored entirely; the controls keep whatever they held before.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        If p_int_idRegistro > 0 Then
            Dim lob_cargo As New capadatos.samm_datos.seg_cargo(p_int_idRegistro, web.f_int_usuarioActual)
            Me.a_int_idRegistroSeleccionado = p_int_idRegistro
            ' The uid is stored on the form and also passed to Aplicacion.f_bol_registroEditable
            ' together with the table name "seg_cargo".
            Me.a_str_uid = lob_cargo.f_str_getUid()
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(lob_cargo.f_str_getUid(), "seg_cargo")
            If Not m_bol_registroEditable Then
                ' Only records that cannot be edited get f_str_enlazarAuxiliares called before
                ' their values are shown.
                lob_cargo.f_str_enlazarAuxiliares()
            End If
            txt_cargo.Text = lob_cargo.a_str_cargo
            txt_cargo_codigo.Text = lob_cargo.a_str_cargo_codigo
            ' Each boolean becomes the list value "1" or "0"; s_guardarFormulario turns these back
            ' with CBool, where "1" gives True and "0" gives False.
            If lob_cargo.a_bol_esTecnico Then
                rbl_esTecnico.SelectedValue = "1"
            Else
                rbl_esTecnico.SelectedValue = "0"
            End If
            If lob_cargo.a_bol_esComercial Then
                rbl_esComercial.SelectedValue = "1"
            Else
                rbl_esComercial.SelectedValue = "0"
            End If
            If lob_cargo.a_bol_esCoordinador Then
                rbl_esCoordinador.SelectedValue = "1"
            Else
                rbl_esCoordinador.SelectedValue = "0"
            End If
            If lob_cargo.a_bol_esAdministrativo Then
                rbl_esAdministrativo.SelectedValue = "1"
            Else
                rbl_esAdministrativo.SelectedValue = "0"
            End If
            ' Shown as currency in the current culture, e.g. 12.5 becomes "12,50 €" under es-ES.
            txt_valorHora.Text = String.Format("{0:C}", lob_cargo.a_dbl_valorHora)

            'Establecemos el estado que mande el registro
            If m_bol_registroEditable Then
                If a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar Then
                    ' An editable record that the user may edit goes into nuevo, the same state
                    ' used for new records, so the save button writes it.
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                ' A record that is not editable is always only viewed, even if the user holds edit
                ' permission.
                Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the data object from the selected id (0 for a new record) and the current user, then
    ''' copies the controls into it.
    ''' </summary>
    Public Sub s_guardarFormulario()
        Dim lob_cargo As New capadatos.samm_datos.seg_cargo(Me.a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        Dim lstr_mensaje As String = ""
        lob_cargo.a_str_cargo = txt_cargo.Text
        lob_cargo.a_str_cargo_codigo = txt_cargo_codigo.Text

        ' A list with no selection compares equal to Nothing, so that field keeps the value
        ' already in the loaded object.
        If rbl_esTecnico.SelectedValue <> Nothing Then
            lob_cargo.a_bol_esTecnico = CBool(rbl_esTecnico.SelectedValue)
        End If
        If rbl_esComercial.SelectedValue <> Nothing Then
            lob_cargo.a_bol_esComercial = CBool(rbl_esComercial.SelectedValue)
        End If
        If rbl_esCoordinador.SelectedValue <> Nothing Then
            lob_cargo.a_bol_esCoordinador = CBool(rbl_esCoordinador.SelectedValue)
        End If
        If rbl_esAdministrativo.SelectedValue <> Nothing Then
            lob_cargo.a_bol_esAdministrativo = CBool(rbl_esAdministrativo.SelectedValue)
        End If

        ' An empty rate is saved as 0.0; text that CDbl cannot convert throws before anything is
        ' written.
        If txt_valorHora.Text <> "" Then
            lob_cargo.a_dbl_valorHora = CDbl(txt_valorHora.Text)
        Else
            lob_cargo.a_dbl_valorHora = 0.0
        End If

        ' Id 0 means insert, using the licence and the current company.
        If Me.a_int_idRegistroSeleccionado = 0 Then 'insertar
            lstr_mensaje = lob_cargo.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)
            ' After a successful insert in duplicar mode, rows in the intermediate tables are
            ' copied from a_int_idRegistroDuplicar to the new id; a non-empty message from that
            ' step counts as a failed save.
            If a_enu_estadoFormulario = enu_estadoFormulario.duplicar AndAlso lstr_mensaje = "" Then
                lstr_mensaje = Aplicacion.f_str_duplicarRegistroEnIntermedias("seg_cargo", a_int_idRegistroDuplicar, lob_cargo.a_int_id, web.f_int_usuarioActual, _
                                                                      web.f_str_empresaActual("seg_cargo"), web.f_str_licencia(True))
            End If
        Else
            'actualizar
            lstr_mensaje = lob_cargo.f_strActualizar(Nothing)
        End If
        'Si ha habido error al grabar/actualizar
        If lstr_mensaje <> "" Then
            ' Any non-empty message is treated as an error and prefixed with the generic
            ' save-error text.
            Throw New Exception(Resources.res_mensajes.errorGuardar & lstr_mensaje)
        Else
            'Si el id del objeto resultante es distinto del que tenemos guardado en el formulario
            'es que se ha cambiado de id y por tanto necesitamos cambiarlo también en el form.
            'cambiamos el estado de los controles
            If Me.a_int_idRegistroSeleccionado <> lob_cargo.a_int_id Then
                ' After an insert the new id is kept, so the next save updates this record instead
                ' of inserting it again.
                Me.a_int_idRegistroSeleccionado = lob_cargo.a_int_id
                ' Re-applies the control state because the selected id has changed.
                Me.s_cambiarEstadoControles()
            End If
        End If
    End Sub

    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starting from "1=1" lets every condition be appended as " and ..."; with no input the
        ' filter matches all rows.
        Dim lstr_filtro As String = "1=1"
        Dim ldbl_valorHora As Double
        'Campo cargo
        If txt_cargo.Text <> "" Then
            ' Single quotes are doubled inside the LIKE pattern, e.g. O'Neil gives [cargo] like
            ' '%O''Neil%'.
            lstr_filtro &= " and [cargo] like '%" & txt_cargo.Text.Replace("'", "''") & "%'"
        End If
        'Campo cargo_codigo
        If txt_cargo_codigo.Text <> "" Then
            lstr_filtro &= " and [cargo_codigo] like '%" & txt_cargo_codigo.Text.Replace("'", "''") & "%'"
        End If
        'Campo esTecnico
        If rbl_esTecnico.SelectedValue <> "" Then
            ' The list value "1" or "0" is appended as is.
            lstr_filtro &= " and [esTecnico] = " & rbl_esTecnico.SelectedValue
        End If
        'Campo esComercial
        If rbl_esComercial.SelectedValue <> "" Then
            lstr_filtro &= " and [esComercial] = " & rbl_esComercial.SelectedValue
        End If
        'Campo esCoordinador
        If rbl_esCoordinador.SelectedValue <> "" Then
            lstr_filtro &= " and [esCoordinador] = " & rbl_esCoordinador.SelectedValue
        End If
        'Campo esAdminsitrativo
        If rbl_esAdministrativo.SelectedValue <> "" Then
            lstr_filtro &= " and [esAdministrativo] = " & rbl_esAdministrativo.SelectedValue
        End If
        'Campo valorHora
        If txt_valorHora.Text <> "" Then
            ' The main rate box is the lower bound and txt_valorHora_bus the upper; text that
            ' fails to parse adds no condition.
            If Double.TryParse(txt_valorHora.Text, ldbl_valorHora) Then
                ' Written with the invariant culture so the decimal mark is a point, e.g. "12,5"
                ' under es-ES gives " and [valorHora] >= 12.5".
                lstr_filtro &= " and [valorHora] >= " & ldbl_valorHora.ToString(System.Globalization.CultureInfo.InvariantCulture)
            End If
        End If
        If txt_valorHora_bus.Text <> "" Then
            If Double.TryParse(txt_valorHora_bus.Text, ldbl_valorHora) Then
                lstr_filtro &= " and [valorHora] <= " & ldbl_valorHora.ToString(System.Globalization.CultureInfo.InvariantCulture)
            End If
        End If
        Return lstr_filtro
    End Function


#Region "Métodos privados"

    ''' <summary>
    ''' Text boxes show the help bubble on click or focus and hide it on blur or keypress; the radio
    ''' lists instead clear document.onmousedown while the pointer is over them, so clicking an
    ''' option does not hide the bubble.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        'cargo
        txt_cargo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_cargo & "')"
        txt_cargo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_cargo & "')"
        txt_cargo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_cargo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        'cargo_codigo
        txt_cargo_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_cargo_codigo & "')"
        txt_cargo_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_cargo_codigo & "')"
        txt_cargo_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_cargo_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        'esTecnico
        rbl_esTecnico.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_estecnico & "')"
        rbl_esTecnico.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_estecnico & "')"
        rbl_esTecnico.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esTecnico.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        'esComercial
        rbl_esComercial.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_escomercial & "')"
        rbl_esComercial.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_escomercial & "')"
        rbl_esComercial.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esComercial.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        'esCoordinador
        rbl_esCoordinador.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_escoordinador & "')"
        rbl_esCoordinador.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_escoordinador & "')"
        rbl_esCoordinador.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esCoordinador.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        'esAdministrativo
        rbl_esAdministrativo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "seg_cargo_esadministrativo") & "')"
        rbl_esAdministrativo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "seg_cargo_esadministrativo") & "')"
        rbl_esAdministrativo.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esAdministrativo.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        'valorHora
        txt_valorHora.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_valorhora & "')"
        txt_valorHora.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.seg_cargo_valorhora & "')"
        txt_valorHora.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        ' This replaces any pulsaNumero keypress handler on the rate box until quitarToolTipAyuda
        ' puts it back.
        txt_valorHora.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
    End Sub

    ''' <summary>
    ''' Only onclick and onfocus are cleared; the hide handlers and the list mouse handlers stay in
    ''' place, and they only hide the bubble, except that the rate box gets pulsaNumero back when
    ''' the separator is a comma.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        'cargo
        txt_cargo.Attributes("onclick") = ""
        txt_cargo.Attributes("onfocus") = ""
        'cargo_codigo
        txt_cargo_codigo.Attributes("onclick") = ""
        txt_cargo_codigo.Attributes("onfocus") = ""
        'esTecnico
        rbl_esTecnico.Attributes("onclick") = ""
        rbl_esTecnico.Attributes("onfocus") = ""
        'esComercial
        rbl_esComercial.Attributes("onclick") = ""
        rbl_esComercial.Attributes("onfocus") = ""
        'esCoordinador
        rbl_esCoordinador.Attributes("onclick") = ""
        rbl_esCoordinador.Attributes("onfocus") = ""
        'esAdministrativo
        rbl_esAdministrativo.Attributes("onclick") = ""
        rbl_esAdministrativo.Attributes("onfocus") = ""
        'valorHora
        txt_valorHora.Attributes("onclick") = ""
        txt_valorHora.Attributes("onfocus") = ""
        If ftb_valorHora.ValidChars = "," Then
            txt_valorHora.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If
    End Sub

    ''' <summary>
    ''' Shows the "from"/"to" labels and the upper-bound rate box used only in search; the label
    ''' texts are set again on each call.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()
        lbl_valorHora_busDesde.Text = Resources.res_controles.desde
        lbl_valorHora_busA.Text = Resources.res_controles.a
        lbl_valorHora_busDesde.Visible = True
        lbl_valorHora_busA.Visible = True
        txt_valorHora_bus.Visible = True
    End Sub

    ''' <summary>
    ''' Hides the search-only rate range controls for viewing and editing.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()
        lbl_valorHora_busDesde.Visible = False
        lbl_valorHora_busA.Visible = False
        txt_valorHora_bus.Visible = False
    End Sub

    ''' <summary>
    ''' Puts the name box in the "form" validation group and turns on its required validator, so a
    ''' record cannot be saved without a name.
    ''' </summary>
    Private Sub s_controlesEdicion()
        txt_cargo.ValidationGroup = "form"
        rfv_cargo.Enabled = True
    End Sub

    Private Sub s_quitarPropiedadesEdicion()
        ' Viewing and search need no name, so only the validator is turned off; the name box keeps
        ' its validation group.
        rfv_cargo.Enabled = False
    End Sub

#End Region

End Class
