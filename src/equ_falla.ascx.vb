' Edit, search and view form for a failure record (equ_falla), where the query-string value f
' picks failures (f=f, type 1) or causes (f=c, type 2) for the labels, the help text, the parent
' lookup filter and the type that is saved. The base-class state a_enu_estadoFormulario drives the
' flow: s_enlazar loads a record and picks the state, s_cambiarEstadoControles restyles fields and
' rebinds the parent lookup, and imbGuardar_Click either saves (nuevo or duplicar) or sends a
' search filter (busqueda). The current record id is kept in a_int_idRegistroSeleccionado, with 0
' meaning a record not yet inserted. s_guardarFormulario reports problems as text in lblMensaje,
' and the click handler refreshes the grid only when that label is empty.
Imports System.Data.Common
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_controles
Imports samm_logica
Imports samm_web.web

Public Class controles_seg_equ_falla
    Inherits samm_web.formularioASCX

    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents lbl_falla As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_falla As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_falla As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_falla_codigo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_falla_codigo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbl_id_fallaPadre As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Lookup for the parent failure or cause; a ValorSeleccionado of -1 is treated throughout as
    ''' no parent chosen.
    ''' </summary>
    Protected WithEvents bus_fallaPadre As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_procedimiento As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Rich text control whose value is read and written through Texto rather than Text.
    ''' </summary>
    Protected WithEvents txt_procedimiento As Global.samm_controles.controles_general_textoAvanzado
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents lblMensaje As Global.System.Web.UI.WebControls.Label
    Protected WithEvents imbGuardar As Global.controles.BotonImagen
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo

    ''' <summary>
    ''' Set by s_enlazar from the application's editability check and used there to choose between
    ''' the nuevo and visualizacion states.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    ''' <summary>
    ''' Typed view of the request's profile, cast from Context.Profile.
    ''' </summary>
    Protected Overloads ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Overloads ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return CType(Me.Context.ApplicationInstance, System.Web.HttpApplication)
        End Get
    End Property

    ''' <summary>
    ''' Initialisation runs only on the first request, not on postbacks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            'Inicializar los controles
            s_inicializarControles()
        End If
    End Sub
    ''' <summary>
    ''' In the visualizacion state neither branch runs, so the click does nothing.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click

        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

            s_guardarFormulario()

            ' An empty message is the only sign that the save worked; a failed insert or update
            ' throws instead of reaching this check.
            If lblMensaje.Text = "" Then
                OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
                'SE SOLICITA actualizar el UPDATE PANEL
                CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
            End If


        ElseIf a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' The grid receives the SQL WHERE text built by f_str_obtenerFiltro as the command
            ' argument.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub

    ''' <summary>
    ''' Toggles field help: adding the client-side bubble handlers when checked and clearing them
    ''' when unchecked.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged

        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If

    End Sub

#Region "Metodos"
    ''' <summary>
    ''' Sets labels and the parent lookup filter according to the query-string value f, then binds
    ''' the lookup once for the page.
    ''' </summary>
    Public Sub s_inicializarControles()

        If Request.QueryString("f") = "c" Then
            lbl_falla.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causa")
            lbl_falla_codigo.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causaCodigo")
            lbl_id_fallaPadre.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causaPadre")
            ' Produces the filter "id_tipoFalla=2", so only causes are offered as parents, and
            ' passes f=c on to the lookup.
            bus_fallaPadre.a_str_filtros = "id_tipoFalla=" & 2
            bus_fallaPadre.a_str_parametros = "f=c"
        ElseIf Request.QueryString("f") = "f" Then
            lbl_falla.Text = Resources.res_metadata.equ_falla_falla
            lbl_falla_codigo.Text = Resources.res_metadata.equ_falla_falla_codigo
            lbl_id_fallaPadre.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_falla_id_falla")
            bus_fallaPadre.a_str_filtros = "id_tipoFalla=" & 1
            bus_fallaPadre.a_str_parametros = "f=f"
        Else
            lbl_falla.Text = Resources.res_metadata.equ_falla_falla
            lbl_falla_codigo.Text = Resources.res_metadata.equ_falla_falla_codigo
            lbl_id_fallaPadre.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_falla_id_falla")
        End If


        bus_fallaPadre.s_enlazar()

        lbl_procedimiento.Text = Resources.res_metadata.equ_falla_procedimiento

        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios


    End Sub
    ''' <summary>
    ''' The base implementation runs first, then this method clears the message and applies the CSS
    ''' class set for the current state: _blo for viewing, _bus for searching and the plain class
    ''' for entry.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        'Limpiar el label de los mensajes
        lblMensaje.Text = ""

        'Si el formulario es de visualizacion
        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            'Ocultar los controles
            s_ocultarControlesBusqueda()
            'Cambiar  la propiedad de los controles
            txt_falla.CssClass = "txt_formulario_blo"
            txt_falla_codigo.CssClass = "txt_formulario_blo"

            bus_fallaPadre.CssClass = "_blo"
            txt_procedimiento.CssClass = "txt_formulario_blo"

        End If
        'Si el formulario es buscar
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then

            ' Search starts from empty fields so that old record values do not leak into the
            ' filter.
            s_limpiarControles()
            'Cambiar  la propiedad de los controles
            s_mostrarControlesBusqueda()

            txt_falla.CssClass = "txt_formulario_bus"
            txt_falla_codigo.CssClass = "txt_formulario_bus"

            bus_fallaPadre.CssClass = "_bus"
            txt_procedimiento.CssClass = "txt_formulario_bus"


        End If
        'Si el formulario es adicionar
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()

            txt_falla.CssClass = "txt_formulario"
            txt_falla_codigo.CssClass = "txt_formulario"

            bus_fallaPadre.CssClass = ""
            txt_procedimiento.CssClass = "txt_formulario"

            If Request.QueryString("f") = "f" Then
                ' Excludes the record being edited so that it cannot be chosen as its own parent;
                ' for example id 12 with f=f gives "id<>12 and id_tipoFalla=1", and id 0 for a new
                ' record excludes nothing real.
                bus_fallaPadre.a_str_filtros = "id<>" & a_int_idRegistroSeleccionado & " and id_tipoFalla=" & 1
            ElseIf Request.QueryString("f") = "c" Then
                bus_fallaPadre.a_str_filtros = "id<>" & a_int_idRegistroSeleccionado & " and id_tipoFalla=" & 2
            Else
                bus_fallaPadre.a_str_filtros = "id<>" & a_int_idRegistroSeleccionado
            End If
            ' Rebinds so the lookup's list reflects the new filter.
            bus_fallaPadre.s_enlazar()
        End If


    End Sub
    ''' <summary>
    ''' Resets every entry field, the parent lookup and the message, and is used before a search.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()
        txt_falla.Text = ""
        txt_falla_codigo.Text = ""
        bus_fallaPadre.s_limpiar()
        txt_procedimiento.Texto = ""
        lblMensaje.Text = ""
    End Sub
    ''' <summary>
    ''' After the base focus logic, puts the cursor in the failure name box by its client id.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()

        SetFocus(txt_falla.ClientID)

    End Sub
    ''' <summary>
    ''' Ids of zero or less leave the form untouched.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        If p_int_idRegistro <= 0 Then Exit Sub

        'Obtener los datos del registro actual
        Dim m_objregistro As New capadatos.samm_datos.equ_falla(p_int_idRegistro, f_int_usuarioActual)

        'Asginar el registro seleccionado a la propiedad
        a_int_idRegistroSeleccionado = p_int_idRegistro
        'Asignar el uid a la propiedad
        a_str_uid = m_objregistro.f_str_getUid()

        'definir si el usuario tiene editable
        m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "equ_falla")

        'Verificar si el registro es editable
        If Not m_bol_registroEditable Then
            ' Runs only for records the user cannot edit, before the field values are copied out.
            m_objregistro.f_str_enlazarAuxiliares()
        End If

        txt_falla.Text = m_objregistro.a_str_falla
        txt_falla_codigo.Text = m_objregistro.a_str_falla_codigo
        ' Sets the parent's id before binding so that the lookup shows that entry.
        bus_fallaPadre.ValorSeleccionado = m_objregistro.a_int_id_falla
        bus_fallaPadre.s_enlazar()
        txt_procedimiento.Texto = m_objregistro.a_str_procedimiento
        'Establecer el estado
        If m_bol_registroEditable Then
            ' An editable record the user may edit is put in the nuevo state, which is the state
            ' imbGuardar_Click saves from; otherwise it is shown read-only.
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

    End Sub
    ''' <summary>
    ''' Copies the form into the data object, checks the parent choice, then inserts or updates.
    ''' Errors from the data layer are thrown, while an invalid parent leaves its message in
    ''' lblMensaje.
    ''' </summary>
    Public Sub s_guardarFormulario()
        Dim m_objRegistro As New capadatos.samm_datos.equ_falla(a_int_idRegistroSeleccionado, f_int_usuarioActual)
        Dim m_str_error As String = ""
        m_objRegistro.a_str_falla = txt_falla.Text
        m_objRegistro.a_str_falla_codigo = txt_falla_codigo.Text
        Dim m_int_validarDatos As Integer
        ' And binds tighter than OrElse, so this reads as "new record, or parent unchanged". For
        ' example, record 7 with stored parent 3 and lookup value 5 gives 0, and the parent check
        ' below is then called with 5, 7 and the company.
        If a_int_idRegistroSeleccionado = 0 OrElse (a_int_idRegistroSeleccionado <> 0) And m_objRegistro.a_int_id_falla = bus_fallaPadre.ValorSeleccionado Then
            m_int_validarDatos = 1
        Else
            m_int_validarDatos = 0
        End If

        ' When m_int_validarDatos is 1 the parent check is skipped; when it is 0, a False result
        ' from the check leads to the invalid-parent message branch.
        If (m_int_validarDatos <> 0) OrElse samm_logica.Equipo.f_bol_validarAgregadoFallaPadre(bus_fallaPadre.ValorSeleccionado, a_int_idRegistroSeleccionado, f_str_empresaActual("equ_falla")) Then

            ' A -1 lookup value keeps the parent already stored on the record instead of
            ' overwriting it.
            If bus_fallaPadre.ValorSeleccionado <> -1 Then
                m_objRegistro.a_int_id_falla = bus_fallaPadre.ValorSeleccionado
            End If
            m_objRegistro.a_str_procedimiento = txt_procedimiento.Texto

            If Request.QueryString("f") = "f" Then
                m_objRegistro.a_int_id_tipoFalla = 1
            ElseIf Request.QueryString("f") = "c" Then
                m_objRegistro.a_int_id_tipoFalla = 2
            Else
                ' Any f other than c saves the record as type 1.
                m_objRegistro.a_int_id_tipoFalla = 1
            End If

            'Determinar si se esta actualizando o insertando
            If a_int_idRegistroSeleccionado = 0 Then
                ' After a successful insert, a_int_id holds the new id used by the duplication
                ' step and the state update below.
                m_str_error = m_objRegistro.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)
                'Si es duplicar
                If m_str_error = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                    'Duplicar las tablas intermedias
                    m_str_error = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("equ_falla", a_int_idRegistroDuplicar, m_objRegistro.a_int_id, f_int_usuarioActual, f_str_empresaActual("equ_falla"), f_str_licencia(True))
                End If
            Else
                m_str_error = m_objRegistro.f_strActualizar(Nothing)
            End If

            If m_str_error <> "" Then
                ' The data layer's text is appended to the generic save error, and the exception
                ' skips the label assignment at the end.
                Throw New Exception(Resources.res_mensajes.errorGuardar & m_str_error)
            End If

            ' After an insert the id changes from 0 to the new id; rerunning the state setup
            ' clears the message and rebinds the parent lookup so that it excludes the new record.
            If a_int_idRegistroSeleccionado <> m_objRegistro.a_int_id Then
                a_int_idRegistroSeleccionado = m_objRegistro.a_int_id
                'cambiar a modo editar el formulario
                s_cambiarEstadoControles()
            End If
        Else
            ' f=c sets the cause message; any other value sets the failure message.
            If Request.QueryString("f") = "c" Then
                m_str_error = f_str_textoDesdeArchivoRecurso("res_mensajes", "causaPadreNoValido")
            Else
                m_str_error = f_str_textoDesdeArchivoRecurso("res_mensajes", "fallaPadreNoValido")
            End If

        End If

        'ASGINAR ERROR A LA ETIQUETA
        lblMensaje.Text = m_str_error

    End Sub
    ''' <summary>
    ''' Builds a SQL WHERE clause that starts at "1=1" so each filled field can be appended with "
    ''' and". Single quotes are doubled, so O'Ring becomes [falla] like '%O''Ring%'.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        'Construir el filtro sql
        Dim m_str_Filtro As String = "1=1"
        If txt_falla.Text <> "" Then
            m_str_Filtro &= " and [falla] like '%" & txt_falla.Text.Replace("'", "''") & "%'"
        End If
        If txt_falla_codigo.Text <> "" Then
            m_str_Filtro &= " and [falla_codigo] like '%" & txt_falla_codigo.Text.Replace("'", "''") & "%'"
        End If
        ' The parent id is appended as a number with no quotes, and -1 adds no condition.
        If bus_fallaPadre.ValorSeleccionado <> -1 Then
            m_str_Filtro &= " and [id_falla] =" & bus_fallaPadre.ValorSeleccionado
        End If
        If txt_procedimiento.Texto <> "" Then
            m_str_Filtro &= " and [procedimiento] like '%" & txt_procedimiento.Texto.Replace("'", "''") & "%'"
        End If

        Return m_str_Filtro
    End Function

    ''' <summary>
    ''' Injects help text into quoted JavaScript calls on click and focus, and hides the bubble on
    ''' blur or key press. Failure and default modes use res_campoAyuda, while causes use
    ''' res_etiquetas_equ keys.
    ''' </summary>
    Private Sub establecerToolTipAyuda()

        If Request.QueryString("f") = "f" Then
            txt_falla.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla & "')"
            txt_falla.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla & "')"
            txt_falla.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
            txt_falla.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

            txt_falla_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla_codigo & "')"
            txt_falla_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla_codigo & "')"
            txt_falla_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
            txt_falla_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

            bus_fallaPadre.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "equ_falla_id_falla")
            txt_procedimiento.TextoBocadillo = Resources.res_campoAyuda.equ_falla_procedimiento
        ElseIf Request.QueryString("f") = "c" Then
            txt_falla.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causaAyuda") & "')"
            txt_falla.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causaAyuda") & "')"
            txt_falla.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
            txt_falla.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

            txt_falla_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causaCodigoAyuda") & "')"
            txt_falla_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causaCodigoAyuda") & "')"
            txt_falla_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
            txt_falla_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

            bus_fallaPadre.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "causaPadreAyuda")
            txt_procedimiento.TextoBocadillo = Resources.res_campoAyuda.equ_falla_procedimiento


        Else
            txt_falla.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla & "')"
            txt_falla.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla & "')"
            txt_falla.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
            txt_falla.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

            txt_falla_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla_codigo & "')"
            txt_falla_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_falla_falla_codigo & "')"
            txt_falla_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
            txt_falla_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

            bus_fallaPadre.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "equ_falla_id_falla")
            txt_procedimiento.TextoBocadillo = Resources.res_campoAyuda.equ_falla_procedimiento

        End If

    End Sub
    ''' <summary>
    ''' Clears only the click and focus handlers; the blur and key-press handlers that hide the
    ''' bubble stay in place.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        txt_falla.Attributes.Item("onclick") = ""
        txt_falla.Attributes.Item("onfocus") = ""

        txt_falla_codigo.Attributes.Item("onclick") = ""
        txt_falla_codigo.Attributes.Item("onfocus") = ""

        bus_fallaPadre.textoBocadillo = ""
        txt_procedimiento.TextoBocadillo = ""

    End Sub
    Private Sub s_controlesEdicion()

        bus_fallaPadre.s_enlazar()

    End Sub
    Private Sub s_quitarPropiedadesEdicion()


    End Sub
    Private Sub s_mostrarControlesBusqueda()


    End Sub

    Private Sub s_ocultarControlesBusqueda()


    End Sub
#End Region
End Class
