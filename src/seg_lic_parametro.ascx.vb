Imports Resources
Imports samm_web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_logica
Imports capadatos.samm_datos
Imports samm_controles


Partial Public Class controles_seg_lic_parametro

    Inherits formularioASCX

    ''' <summary>
    ''' This field is set only in s_enlazar. It is not kept across postbacks, so it is False on
    ''' every request that does not call s_enlazar.
    ''' </summary>
    Private m_bol_registroEditable As Boolean
#Region "Propiedades"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' Propiedad     : Profile
    ''' Proposito     : Sobrecarga del profile para que lo detecte en IntelliSense.
    ''' Creacion      : 29/07/2011
    ''' Modificaciones: 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' The cast fails if the configured profile is not a DefaultProfile.
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' Propiedad     : ApplicationInstance
    ''' Proposito     : Sobrecarga porque intellisense no detecta la propiedad
    '''                 del sistema.
    ''' Creacion      : 29/07/2011
    ''' Modificaciones: 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected Shadows ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property
#End Region

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Evento al cargar la pagina
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Label texts are set only on the first load. Later postbacks keep them through view
        ' state.
        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Evento de guardar del formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' Only state value 0 or duplicar saves. State value 1 only refreshes the grid with the
        ' current filter, and any other state does nothing.
        If a_enu_estadoFormulario = 0 Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' s_guardarFormulario throws when the save fails, so the grid refresh and the bar
            ' update run only after a successful save.
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' FindControl returns Nothing when the master page has no control named upp_barra, and
            ' the Update call then throws, so this control needs a master page that contains that
            ' UpdatePanel.
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        Else
            If a_enu_estadoFormulario = 1 Then
                OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
            End If
        End If
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Evento cuando se cambia la opción de mostrar u ocultar la ayuda de los campos 
    ''' del formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Inicializa los controles del formulario estableciendo las propiedades iniciales
    ''' </summary>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Public Sub s_inicializarControles()
        'colocar los textos correspondientes a los labels de cada combo o campo en el formulario
        lbl_parametro.Text = Resources.res_metadata.lic_parametro_parametro
        lbl_parametro_codigo.Text = Resources.res_metadata.lic_parametro_parametro_codigo
        lbl_descripcion.Text = Resources.res_metadata.lic_parametro_descripcion

        'del sumarry de validación
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Establece el estado de los controles y objetos en el formulario de acuerdo al estado actual
    ''' </summary>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 28/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Protected Overrides Sub s_cambiarEstadoControles()
        ' The base method runs first, so the CSS classes set below take precedence over anything
        ' the base method sets.
        MyBase.s_cambiarEstadoControles()
        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda() 'mostrar controles de edición del detalle
            txt_parametro.CssClass = "txt_formulario_blo"
            txt_parametro_codigo.CssClass = "txt_formulario_blo"
            txt_descripcion.CssClass = "txt_formulario_blo"
        End If
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Entering the search state clears the fields, so the first filter built has no
            ' leftover values from the last record.
            s_limpiarControles()
            s_mostrarControlesBusqueda() 'ocultar controles de edición del detalle
            txt_parametro.CssClass = "txt_formulario_bus"
            txt_parametro_codigo.CssClass = "txt_formulario_bus"
            txt_descripcion.CssClass = "txt_formulario_bus"
        End If
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            txt_parametro.CssClass = "txt_formulario"
            txt_parametro_codigo.CssClass = "txt_formulario"
            txt_descripcion.CssClass = "txt_formulario"
        End If
    End Sub

    '''  Metodo        		: s_limpiarControles
    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Limpia los controles de formulario lic_parametro
    ''' 
    ''' </summary>
    ''' 
    ''' <remarks>
    ''' </remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 16/06/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Sub s_limpiarControles()
        txt_parametro.Text = ""
        txt_parametro_codigo.Text = ""
        ' txt_descripcion is a custom text control, and its value is read and written through
        ' Texto, not Text.
        txt_descripcion.Texto = ""


    End Sub
    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Da el foco por defecto a los controles de la página
    ''' </summary>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Sub Focus()
        MyBase.Focus()
        ' The base focus runs first, and then focus goes to the parameter field by its client id.
        SetFocus(txt_parametro.ClientID)
    End Sub

    '''///////////////////////////////////////////////////////////////////////////////////
    ''' nombre				:	s_enlazar
    ''' propósito			:	Enlaza los controles del formulario con la instancia recibida
    ''' parámetros			: p_int_idRegistro:identificador del registro
    ''' Retorno             : 
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' creación			:	16/06/2011
    ''' modificaciones		:   
    '''///////////////////////////////////////////////////////////////////////////////////
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)

        'Si el método es invocado con un id_registro diferente de cero
        'enlazar el módulo con el registro recibido en el formulario
        If (p_int_idRegistro > 0) Then
            'lic_parametro 

            Dim lo_parametro As New lic_parametro(p_int_idRegistro, f_int_usuarioActual())
            ' Any id of zero or less leaves the fields, the selected id and the form state as they
            ' were.
            a_int_idRegistroSeleccionado = p_int_idRegistro

            a_str_uid = lo_parametro.f_str_getUid
            'verificar que el registro sea editable
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "lic_parametro")
            ' f_str_enlazarAuxiliares runs only for a record that is not editable, and it runs
            ' before the fields are read from lo_parametro.
            If (Not m_bol_registroEditable) Then lo_parametro.f_str_enlazarAuxiliares()

            'enlazar los datos al formulario
            txt_parametro.Text = lo_parametro.a_str_parametro
            txt_parametro_codigo.Text = lo_parametro.a_str_parametro_codigo
            txt_descripcion.Texto = lo_parametro.a_str_descripcion

            ' A record gets the edicion state only when it is editable and the user holds the
            ' matching create or edit right. Otherwise it gets the visualizacion state.
            If (m_bol_registroEditable) Then
                If (a_int_idRegistroSeleccionado = 0 And a_bln_puedeCrear) Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf (a_int_idRegistroSeleccionado > 0 And a_bln_puedeEditar) Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    'Poner el formulario en modo de visualización cuando el usuario
                    'no tenga privilegios de creación y/o edición
                    a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If

            Else
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
        End If
    End Sub

    '''  Metodo        		: s_guardarFormulario
    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Almacena los datos correspondientes al formulario lic_parametro
    ''' 
    ''' </summary>
    ''' 
    ''' <remarks>
    ''' </remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 16/06/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////

    Public Sub s_guardarFormulario()
        ' A selected id of 0 means the form holds a new record. s_enlazar sets a positive id, so a
        ' save after binding updates that record.
        Dim lo_parametro As New lic_parametro(a_int_idRegistroSeleccionado, f_int_usuarioActual)
        Dim lo_str_resultado As String = ""

        lo_parametro.a_str_parametro = txt_parametro.Text
        lo_parametro.a_str_parametro_codigo = txt_parametro_codigo.Text
        lo_parametro.a_str_descripcion = txt_descripcion.Texto

        'Si el id del registro seleccionado es igual a cero, sé que es un nuevo registro
        'y ejecuto el metodo insertar, de lo contrario se actualizan los datos del registro seleccionado
        If a_int_idRegistroSeleccionado = 0 Then
            lo_str_resultado = lo_parametro.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)

            ' Si la forma se esta duplicando duplicamos las tablas intermedias hijas
            If (lo_str_resultado = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then
                ' The new record's id is read from lo_parametro.a_int_id after the insert. The
                ' intermediate child rows of a_int_idRegistroDuplicar are copied to that id.
                lo_str_resultado = Aplicacion.f_str_duplicarRegistroEnIntermedias("lic_parametro",
                                                                a_int_idRegistroDuplicar,
                                                                lo_parametro.a_int_id,
                                                                f_int_usuarioActual(),
                                                                f_str_empresaActual("lic_parametro"),
                                                                f_str_licencia(True))
            End If

        Else
            lo_str_resultado = lo_parametro.f_strActualizar(Nothing)
        End If

        ' An empty result means success. Any other text is added to the errorGuardar message and
        ' thrown.
        If (lo_str_resultado <> "") Then
            Throw New Exception(Resources.res_mensajes.errorGuardar + lo_str_resultado)
        Else
            ' After an insert the id changes from 0 to the new id, and the controls are
            ' re-rendered for the new state. An update keeps the same id and skips this step.
            If (a_int_idRegistroSeleccionado <> lo_parametro.a_int_id) Then
                a_int_idRegistroSeleccionado = lo_parametro.a_int_id
                Me.s_cambiarEstadoControles()
            End If
        End If

    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Obtiene el filtro de búsqueda 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' Fecha de creacion	: 16/06/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Function f_str_obtenerFiltro() As String
        ' The filter starts as "1=1" so every filled field can add a clause beginning with " and
        ' ". If all fields are empty, the filter matches every row. For example, parametro O'Neil
        ' gives "1=1 and [parametro] like '%O''Neil%'".
        Dim lo_str_resultado As String = "1=1"
        'verificar cuales campos se encuentran llenos y agregarlos al filtro
        If txt_parametro.Text <> "" Then lo_str_resultado += " and [parametro] like '%" & Replace(txt_parametro.Text, "'", "''") & "%'"
        If txt_parametro_codigo.Text <> "" Then lo_str_resultado += " and [parametro_codigo] like '%" & Replace(txt_parametro_codigo.Text, "'", "''") & "%'"
        If txt_descripcion.Texto <> "" Then lo_str_resultado += " and [descripcion] like '%" & Replace(txt_descripcion.Texto, "'", "''") & "%'"

        Return lo_str_resultado
    End Function

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Define los campos necesarios para mostrar sus respectivas ayudas
    ''' </summary>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Private Sub establecerToolTipAyuda()
        ' The help text goes inside a single-quoted JavaScript literal without escaping, so each
        ' resource text used here must contain no single quote.
        txt_parametro.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_parametro_parametro & "')"
        txt_parametro.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_parametro_parametro & "')"
        ' The bubble is hidden when the field loses focus and when the user starts typing.
        txt_parametro.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_parametro.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_parametro_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_parametro_parametro_codigo & "')"
        txt_parametro_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.lic_parametro_parametro_codigo & "')"
        txt_parametro_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_parametro_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        ' The description control shows its bubble through TextoBocadillo instead of client
        ' attributes. An empty value turns the bubble off.
        txt_descripcion.TextoBocadillo = Resources.res_campoAyuda.lic_parametro_descripcion
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Elimina las ayudas de los campos del formulario
    ''' </summary>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Private Sub quitarToolTipAyuda()
        ' Only onclick and onfocus are cleared. The onblur and onkeypress handlers stay in place
        ' and keep hiding the bubble, which does no harm when no bubble is shown.
        txt_parametro.Attributes("onclick") = ""
        txt_parametro.Attributes("onfocus") = ""

        txt_parametro_codigo.Attributes("onclick") = ""
        txt_parametro_codigo.Attributes("onfocus") = ""

        txt_descripcion.TextoBocadillo = ""
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Muestra los controles necesarios para la búsqueda
    ''' </summary>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Private Sub s_mostrarControlesBusqueda()
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' Oculta los controles necesarios para la búsqueda
    ''' </summary>
    ''' <remarks></remarks>
    '''///////////////////////////////////////////////////////////////////////////////////
    ''' Fecha de creacion	: 14/03/2011
    ''' Modificaciones		: 
    '''////////////////////////////////////////////////////////////////////////////////////
    Private Sub s_ocultarControlesBusqueda()
    End Sub
End Class
