' Drives an ASP.NET user control for viewing, creating, duplicating and searching "lic_licencia"
' records, with the current mode held in a_enu_estadoFormulario from the base formularioASCX.
' s_enlazar loads a record through capadatos.samm_datos.lic_licencia, fills the controls and picks
' the mode from editability and permissions. s_cambiarEstadoControles then restyles the fields for
' that mode. The save button either writes the record through s_guardarFormulario or, in search
' mode, turns the fields into a SQL WHERE fragment with f_str_obtenerFiltro. In both cases it
' hands the result to the host through OnActualizaGrilla.
Imports System.Web.UI.WebControls
Imports samm_web
Imports samm_logica

Public Class controles_seg_lic_licencia
    Inherits samm_web.formularioASCX

    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents lbl_licencia As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_licencia As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_licencia As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_licencia_codigo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_licencia_codigo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbl_serial As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A custom text control whose value is read and written through Texto rather than Text; its
    ''' inner TextBox is reached by FindControl when it is made read-only.
    ''' </summary>
    Protected WithEvents txt_serial As Global.samm_controles.controles_general_textoAvanzado
    Protected WithEvents lbl_clave As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_clave As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbl_fechaInicio_ff As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaInicio_ff_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaInicio_ff_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents fec_fechaInicio_ff As Global.samm_controles.controles_general_fechaAvanzada
    ''' <summary>
    ''' Shown only in search mode, where it is the upper bound of a start-date range;
    ''' fec_fechaInicio_ff then serves as the lower bound.
    ''' </summary>
    Protected WithEvents fec_fechaInicio_ff_bus As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents lbl_fechaFin_ff As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaFin_ff_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaFin_ff_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents fec_fechaFin_ff As Global.samm_controles.controles_general_fechaAvanzada
    ''' <summary>
    ''' Upper bound of the end-date range in search mode, paired with fec_fechaFin_ff as the lower
    ''' bound.
    ''' </summary>
    Protected WithEvents fec_fechaFin_ff_bus As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents lbl_id_tercero As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_tercero As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_id_catalogo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_catalogo As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents imbGuardar As Global.controles.BotonImagen
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo

    ''' <summary>
    ''' Set by s_enlazar; when False the lookups show stored auxiliary text instead of an id, and
    ''' the form is forced into visualizacion. As an ordinary field it keeps its value only for the
    ''' current request.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            ' Casts the context profile to DefaultProfile so the page can use it with a typed
            ' reference.
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Labels and read-only flags are set once, on the first request; on later postbacks the
        ' controls keep them through their own state.
        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

#Region "Gestor de eventos"

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' In nuevo or duplicar mode the record is saved before the host is told to refresh its
        ' grid. s_guardarFormulario throws on failure, so the grid event and the "upp_barra" panel
        ' refresh in the master page run only after a successful save.
        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' The "guardarRegistro" command carries an empty argument; the host tells it apart
            ' from a search by the command name.
            OnActualizaGrilla(New System.Web.UI.WebControls.CommandEventArgs("guardarRegistro", ""))
            CType(Page.Master.FindControl("upp_barra"), System.Web.UI.UpdatePanel).Update()
        ElseIf a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then
            ' In search mode nothing is saved; the WHERE fragment goes to the host as the argument
            ' of the "ActualizaGrilla" command. Any other mode, such as visualizacion, makes the
            ' button do nothing.
            OnActualizaGrilla(New System.Web.UI.WebControls.CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(sender As Object, e As EventArgs) Handles chb_ayudaCampo.CheckedChanged
        ' Toggles the help bubbles for every field.
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

#End Region

#Region "Metodos"

    Public Sub s_inicializarControles()
        ' Each caption is read by key from the "res_metadata" resource file; the keys must match
        ' entries in that file.
        lbl_licencia.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_licencia")
        lbl_licencia_codigo.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_licecia_codigo")
        lbl_serial.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_serial")
        lbl_clave.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_clave")
        lbl_fechaInicio_ff.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_fechaInicio_ff")
        lbl_fechaFin_ff.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_fechaFin_ff")
        lbl_id_tercero.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_id_tercero")
        lbl_id_catalogo.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "lic_licencia_id_catalogo")
        vlsFormulario.HeaderText = web.f_str_textoDesdeArchivoRecurso("res_metadata", "camposObligatorios")
        ' Serial and key can be displayed and saved but not typed into, because both text boxes
        ' are read-only.
        CType(txt_serial.FindControl("txt_texto"), TextBox).ReadOnly = True
        txt_clave.ReadOnly = True
    End Sub

    Protected Overrides Sub s_cambiarEstadoControles()
        ' The base class runs first, and the mode-specific CSS below is applied after it. Each
        ' mode uses a class suffix: "_blo" for visualizacion, "_bus" for busqueda, none for nuevo
        ' and duplicar.
        MyBase.s_cambiarEstadoControles()
        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            txt_licencia.CssClass = "txt_formulario_blo"
            txt_licencia_codigo.CssClass = "txt_formulario_blo"
            txt_serial.CssClass = "txt_formulario_blo"
            txt_clave.CssClass = "txt_formulario_blo"
            fec_fechaInicio_ff.CssClass = "txt_fecha_blo"
            fec_fechaInicio_ff.CssClassHora = "txt_hora_blo"
            fec_fechaFin_ff.CssClass = "txt_fecha_blo"
            fec_fechaFin_ff.CssClassHora = "txt_hora_blo"
            bus_tercero.CssClass = "_blo"
            bus_catalogo.CssClass = "_blo"
        End If
        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then
            ' Entering search mode clears any loaded record, so typed values act only as criteria.
            ' It also shows the second date pickers used as range upper bounds.
            s_limpiarControles()
            s_mostrarControlesBusqueda()

            txt_licencia.CssClass = "txt_formulario_bus"
            txt_licencia_codigo.CssClass = "txt_formulario_bus"
            txt_serial.CssClass = "txt_formulario_bus"
            txt_clave.CssClass = "txt_formulario_bus"
            fec_fechaInicio_ff.CssClass = "txt_fecha_bus"
            fec_fechaInicio_ff.CssClassHora = "txt_hora_bus"
            fec_fechaFin_ff.CssClass = "txt_fecha_bus"
            fec_fechaFin_ff.CssClassHora = "txt_hora_bus"
            bus_tercero.CssClass = "_bus"
            bus_catalogo.CssClass = "_bus"
        End If
        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
            ' The range pickers used only for searching are hidden in edit modes.
            s_ocultarControlesBusqueda()

            txt_licencia.CssClass = "txt_formulario"
            txt_licencia_codigo.CssClass = "txt_formulario"
            txt_serial.CssClass = "txt_formulario"
            txt_clave.CssClass = "txt_formulario"
            fec_fechaInicio_ff.CssClass = "txt_fecha"
            fec_fechaInicio_ff.CssClassHora = "txt_hora"
            fec_fechaFin_ff.CssClass = "txt_fecha"
            fec_fechaFin_ff.CssClassHora = "txt_hora"
            bus_tercero.CssClass = ""
            bus_catalogo.CssClass = ""
        End If
    End Sub

    Public Overrides Sub s_limpiarControles()
        txt_licencia.Text = ""
        txt_licencia_codigo.Text = ""
        txt_serial.Texto = ""
        txt_clave.Text = ""
        ' Setting the dates to Nothing also empties their Texto, and f_str_obtenerFiltro and
        ' s_guardarFormulario test Texto to skip blank dates.
        fec_fechaInicio_ff.FechaSeleccionada = Nothing
        fec_fechaFin_ff.FechaSeleccionada = Nothing
        ' The lookups are reset through their own s_limpiar, which makes ValorSeleccionado read as
        ' -1, the no-selection value tested elsewhere.
        bus_tercero.s_limpiar()
        bus_catalogo.s_limpiar()
    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()
        ' Focus goes to the first field by its rendered client id, because the control is nested
        ' in naming containers.
        SetFocus(txt_licencia.ClientID)
    End Sub

    Public Sub s_enlazar(p_int_idRegistro As Integer)
        ' An id of zero or less loads nothing and leaves the form and its mode unchanged.
        If p_int_idRegistro > 0 Then
            Dim _lic_licencia As New capadatos.samm_datos.lic_licencia(p_int_idRegistro, web.f_int_usuarioActual())
            a_int_idRegistroSeleccionado = p_int_idRegistro
            ' The uid, not the numeric id, is what Aplicacion.f_bol_registroEditable uses to
            ' decide editability.
            a_str_uid = _lic_licencia.f_str_getUid()

            'Saber si el registro es editable o no
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "lic_licencia")

            'Datos auxiliares
            If Not m_bol_registroEditable Then
                ' Read-only records have their display texts for third party and catalogue loaded
                ' through f_str_enlazarAuxiliares, because the lookups show only text in that
                ' case.
                _lic_licencia.f_str_enlazarAuxiliares()
            End If

            txt_licencia.Text = _lic_licencia.a_str_licencia
            txt_licencia_codigo.Text = _lic_licencia.a_str_licencia_codigo
            txt_serial.Texto = _lic_licencia.a_str_serial
            txt_clave.Text = _lic_licencia.a_str_clave
            fec_fechaInicio_ff.FechaSeleccionada = _lic_licencia.a_dat_fechaInicio_ff
            fec_fechaFin_ff.FechaSeleccionada = _lic_licencia.a_dat_fechaFin_ff

            If m_bol_registroEditable Then
                'Registro editable
                bus_tercero.ValorSeleccionado = _lic_licencia.a_int_id_tercero
                ' Editable records bind the lookup by id and blank its free text, so the control
                ' resolves the caption itself.
                bus_tercero.a_str_texto = ""
            Else
                'Registro auxiliar
                bus_tercero.a_str_texto = _lic_licencia.a_str_tercero_aux
            End If

            If m_bol_registroEditable Then
                'Registro editable
                bus_catalogo.ValorSeleccionado = _lic_licencia.a_int_id_catalogo
                bus_catalogo.a_str_texto = ""
            Else
                'Registro auxiliar
                bus_catalogo.a_str_texto = _lic_licencia.a_str_catalogo_aux
            End If

            If m_bol_registroEditable Then
                ' a_int_idRegistroSeleccionado was set to the positive id just above, so here
                ' a_bln_puedeEditar alone chooses between nuevo, which makes the form editable,
                ' and visualizacion.
                If (a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear) OrElse (a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar) Then
                    '-> Esta agregando o puede editar
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo
                Else
                    '-> Solo puede leer
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion
                End If
            Else
                ' Records that are not editable always open read-only, whatever the user's
                ' permissions.
                a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion
            End If
        End If

    End Sub

    Public Sub s_guardarFormulario()
        'Si el ID del registro es cero es porque se va a INSERTAR un nuevo registro
        Dim _lic_licencia As New capadatos.samm_datos.lic_licencia(a_int_idRegistroSeleccionado, web.f_int_usuarioActual())
        Dim _str_error As String = ""

        _lic_licencia.a_str_licencia = txt_licencia.Text
        _lic_licencia.a_str_licencia_codigo = txt_licencia_codigo.Text
        _lic_licencia.a_str_serial = txt_serial.Texto
        _lic_licencia.a_str_clave = txt_clave.Text
        ' A blank date is not copied, so the object keeps whatever date value it was constructed
        ' with.
        If Not fec_fechaInicio_ff.Texto = "" Then _lic_licencia.a_dat_fechaInicio_ff = fec_fechaInicio_ff.FechaSeleccionada
        If Not fec_fechaFin_ff.Texto = "" Then _lic_licencia.a_dat_fechaFin_ff = fec_fechaFin_ff.FechaSeleccionada
        ' -1 means nothing was picked in the lookup, so the foreign key is left as the object
        ' holds it.
        If bus_tercero.ValorSeleccionado <> -1 Then _lic_licencia.a_int_id_tercero = bus_tercero.ValorSeleccionado
        If bus_catalogo.ValorSeleccionado <> -1 Then _lic_licencia.a_int_id_catalogo = bus_catalogo.ValorSeleccionado

        If a_int_idRegistroSeleccionado = 0 Then
            ' Insert takes the licence string and current company from the web helper and returns
            ' an empty string on success or an error text otherwise.
            _str_error = _lic_licencia.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)
            If _str_error = "" AndAlso a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
                ' When duplicating, intermediate-table rows tied to the source record
                ' a_int_idRegistroDuplicar are copied to the new id in _lic_licencia.a_int_id.
                ' This runs only when the insert succeeded.
                _str_error = Aplicacion.f_str_duplicarRegistroEnIntermedias("lic_licencia", a_int_idRegistroDuplicar, _lic_licencia.a_int_id, web.f_int_usuarioActual(), web.f_str_empresaActual("lic_licencia"),
                web.f_str_licencia(True))
            End If
        Else
            _str_error = _lic_licencia.f_strActualizar(Nothing)
        End If

        If _str_error <> "" Then
            ' Errors are raised as an exception prefixed with the localized "errorGuardar"
            ' message, which stops imbGuardar_Click before it refreshes the grid.
            Throw New Exception(web.f_str_textoDesdeArchivoRecurso("res_mensajes", "errorGuardar") & _str_error)
        Else
            ' After an insert the new id differs from the stored one (0). Storing it means a later
            ' save updates this record instead of inserting again, and the controls are restyled
            ' for the new state.
            If Not a_int_idRegistroSeleccionado = _lic_licencia.a_int_id Then
                a_int_idRegistroSeleccionado = _lic_licencia.a_int_id
                s_cambiarEstadoControles()
            End If
        End If
    End Sub

    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starting from "1=1" lets every condition be appended as " and ..."; with all fields
        ' blank the filter stays "1=1" and matches every row.
        Dim _str_retorno As String = "1=1"

        If Not txt_licencia.Text = "" Then
            ' Single quotes are doubled so the typed text stays inside the SQL literal. For
            ' example, ab'c gives " and [licencia] like '%ab''c%'", a contains match.
            _str_retorno &= " and [licencia] like '%" & txt_licencia.Text.Replace("'", "''") & "%'"
        End If

        If Not txt_licencia_codigo.Text = "" Then
            _str_retorno &= " and [licencia_codigo] like '%" & txt_licencia_codigo.Text.Replace("'", "''") & "%'"
        End If

        If Not txt_serial.Texto = "" Then
            _str_retorno &= " and [serial] like '%" & txt_serial.Texto.Replace("'", "''") & "%'"
        End If

        If Not txt_clave.Text = "" Then
            _str_retorno &= " and [clave] like '%" & txt_clave.Text.Replace("'", "''") & "%'"
        End If

        If Not fec_fechaInicio_ff.Texto = "" Then
            ' Dates are formatted as dd/MM/yyyy and converted with SQL Server style 103, which
            ' reads that same day/month/year order. The main picker gives the inclusive lower
            ' bound of the range.
            _str_retorno &= " and [fechaInicio_ff] >= convert(smalldatetime, '" & Format(fec_fechaInicio_ff.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If Not fec_fechaInicio_ff_bus.Texto = "" Then
            ' The search-only picker gives the inclusive upper bound; filling just one picker
            ' leaves that side of the range open.
            _str_retorno &= " and [fechaInicio_ff] <= convert(smalldatetime, '" & Format(fec_fechaInicio_ff_bus.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If

        If Not fec_fechaFin_ff.Texto = "" Then
            _str_retorno &= " and [fechaFin_ff] >= convert(smalldatetime, '" & Format(fec_fechaFin_ff.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If Not fec_fechaFin_ff_bus.Texto = "" Then
            _str_retorno &= " and [fechaFin_ff] <= convert(smalldatetime, '" & Format(fec_fechaFin_ff_bus.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If

        If bus_tercero.ValorSeleccionado <> -1 Then
            ' Lookups filter by exact id. For example, third party 7 appends " and [id_tercero]
            ' =7", and -1 adds no condition.
            _str_retorno &= " and [id_tercero] =" & CStr(bus_tercero.ValorSeleccionado)
        End If

        If bus_catalogo.ValorSeleccionado <> -1 Then
            _str_retorno &= " and [id_catalogo] =" & CStr(bus_catalogo.ValorSeleccionado)
        End If

        Return _str_retorno
    End Function

    Private Sub establecerToolTipAyuda()
        ' Help text from "res_campoAyuda" is placed inside a quoted JavaScript argument. Click and
        ' focus show the bubble, and blur and key presses hide the 'tbl_bocadillo' element.
        txt_licencia.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_licencia & "')"
        txt_licencia.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_licencia & "')"
        txt_licencia.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_licencia.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_licencia_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_licencia_codigo & "')"
        txt_licencia_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_licencia_codigo & "')"
        txt_licencia_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_licencia_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_serial.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_serial & "')"
        txt_serial.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_serial & "')"
        txt_serial.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_serial.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_clave.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_clave & "')"
        txt_clave.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_licencia_clave & "')"
        txt_clave.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_clave.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        ' Date and lookup controls take their help text through a property instead of client-side
        ' attributes.
        fec_fechaInicio_ff.TextoBocadillo = Resources.res_campoAyuda.lic_licencia_fechainicio_ff
        fec_fechaFin_ff.TextoBocadillo = Resources.res_campoAyuda.lic_licencia_fechafin_ff
        bus_tercero.textoBocadillo = Resources.res_campoAyuda.lic_licencia_id_tercero
        bus_catalogo.textoBocadillo = Resources.res_campoAyuda.lic_licencia_id_catalogo
    End Sub

    Private Sub quitarToolTipAyuda()
        ' Only the show handlers and bubble texts are blanked; the onblur and onkeypress handlers
        ' set by establecerToolTipAyuda stay on the text boxes.
        txt_licencia.Attributes("onclick") = ""
        txt_licencia.Attributes("onfocus") = ""
        txt_licencia_codigo.Attributes("onclick") = ""
        txt_licencia_codigo.Attributes("onfocus") = ""
        txt_serial.Attributes("onclick") = ""
        txt_serial.Attributes("onfocus") = ""
        txt_clave.Attributes("onclick") = ""
        txt_clave.Attributes("onfocus") = ""
        fec_fechaInicio_ff.TextoBocadillo = ""
        fec_fechaFin_ff.TextoBocadillo = ""
        bus_tercero.textoBocadillo = ""
        bus_catalogo.textoBocadillo = ""
    End Sub

    Private Sub s_mostrarControlesBusqueda()
        ' Captions for the range labels come from "res_controles" and are set each time search
        ' mode is entered.
        lbl_fechaInicio_ff_busDesde.Text = Resources.res_controles.desde
        lbl_fechaInicio_ff_busA.Text = Resources.res_controles.a
        lbl_fechaInicio_ff_busDesde.Visible = True
        lbl_fechaInicio_ff_busA.Visible = True
        fec_fechaInicio_ff_bus.Visible = True

        lbl_fechaFin_ff_busDesde.Text = Resources.res_controles.desde
        lbl_fechaFin_ff_busA.Text = Resources.res_controles.a
        lbl_fechaFin_ff_busDesde.Visible = True
        lbl_fechaFin_ff_busA.Visible = True
        fec_fechaFin_ff_bus.Visible = True
    End Sub

    Private Sub s_ocultarControlesBusqueda()
        ' Hides the upper-bound pickers and their captions in every mode other than busqueda.
        ' Their values are still read by f_str_obtenerFiltro whenever their Texto is not blank.
        lbl_fechaInicio_ff_busDesde.Visible = False
        lbl_fechaInicio_ff_busA.Visible = False
        fec_fechaInicio_ff_bus.Visible = False

        lbl_fechaFin_ff_busDesde.Visible = False
        lbl_fechaFin_ff_busA.Visible = False
        fec_fechaFin_ff_bus.Visible = False
    End Sub

#End Region

End Class
