Imports samm_controles
Imports samm_logica
Imports samm_web
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls


''' <summary>
''' Form for report records with fields for name, code, linked function, order and three yes/no
''' flags. It supports search, view, edit and duplicate modes.
''' </summary>
Public Class controles_seg_rep_reporte
    Inherits samm_web.formularioASCX

    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents lbl_reporte As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_reporte As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_reporte As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_reporte_codigo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_reporte_codigo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbl_id_funcionalidad As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_funcionalidad As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_orden As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_orden As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbl_esFormato As Global.System.Web.UI.WebControls.Label
    Protected WithEvents rbl_esFormato As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents rfv_esFormato As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_tieneGraficos As Global.System.Web.UI.WebControls.Label
    Protected WithEvents rbl_tieneGraficos As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents rfv_tieneGraficos As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_basica As Global.System.Web.UI.WebControls.Label
    Protected WithEvents rbl_basica As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents imbGuardar As Global.controles.BotonImagen
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo

    'Esta variable solo se usara en la modificacion de los registros de esta manera el objeto de conexion con 
    'la capa de datos no obtendra ni pasara los datos a los controles que no deban ser modificados para el 
    'rol que esta modificando el registro debido al control de modificacion de campos
    Private m_bol_registroEditable As Boolean


#Region "Inicializacion"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Labels and the key filter are set only on the first load. On postbacks the controls keep
        ' these values from view state.
        If Not Page.IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    ''' <summary>
    ''' Asigna el texto de cada uno de los controles del formulario
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub s_inicializarControles()
        'textos de controles tipo campo 
        lbl_reporte.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "rep_reporte_reporte")
        lbl_reporte_codigo.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "rep_reporte_reporte_codigo")
        lbl_id_funcionalidad.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "rep_reporte_id_funcionalidad")
        lbl_esFormato.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "rep_reporte_esformato")
        lbl_basica.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "rep_reporte_basica")
        lbl_tieneGraficos.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "rep_reporte_tienegraficos")
        lbl_orden.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "rep_reporte_orden")
        'campos numericos
        txt_orden.Attributes("onkeypress") = "javascript:return pulsaNumero(event,this.id,true,false,'" & CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator & "');"
        vlsFormulario.HeaderText = f_str_textoDesdeArchivoRecurso("res_mensajes", "camposObligatorios")
    End Sub

#End Region

#Region "Funcionalidad"

    Protected Overrides Sub s_cambiarEstadoControles()
        ' The base class runs first, and then each state sets this form's own styles.
        MyBase.s_cambiarEstadoControles()
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            txt_reporte.CssClass = "txt_formulario_blo"
            txt_reporte_codigo.CssClass = "txt_formulario_blo"
            bus_funcionalidad.CssClass = "_blo"
            rbl_esFormato.CssClass = "rbl_blo"
            rbl_basica.CssClass = "rbl_blo"
            rbl_tieneGraficos.CssClass = "rbl_blo"
            txt_orden.CssClass = "txt_hora_blo"
        End If
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Entering Busqueda clears every field, so a search starts with no criteria.
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            txt_reporte.CssClass = "txt_formulario_bus"
            txt_reporte_codigo.CssClass = "txt_formulario_bus"
            bus_funcionalidad.CssClass = "_bus"
            rbl_esFormato.CssClass = "rbl_bus"
            rbl_basica.CssClass = "rbl_bus"
            rbl_tieneGraficos.CssClass = "rbl_bus"
            txt_orden.CssClass = "txt_hora_bus"
        End If
        ' Edicion and Duplicar share the same editable styles.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            txt_reporte.CssClass = "txt_formulario"
            txt_reporte_codigo.CssClass = "txt_formulario"
            bus_funcionalidad.CssClass = ""
            rbl_esFormato.CssClass = "rbl"
            rbl_basica.CssClass = "rbl"
            rbl_tieneGraficos.CssClass = "rbl"
            txt_orden.CssClass = "txt_hora"
        End If
    End Sub

    Public Overrides Sub s_limpiarControles()
        txt_reporte.Text = ""
        txt_orden.Text = ""
        txt_reporte_codigo.Text = ""
        bus_funcionalidad.s_limpiar()
        ' Setting SelectedValue to Nothing leaves the list with nothing selected. The filter and
        ' the save both treat that as "not given".
        rbl_esFormato.SelectedValue = Nothing
        rbl_basica.SelectedValue = Nothing
        rbl_tieneGraficos.SelectedValue = Nothing
    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()
        ' Focus goes to the first field, the report name.
        SetFocus(txt_reporte.ClientID)
    End Sub

    ''' <summary>
    ''' enlaza el formulario con la entidad que contiene lo datos para llenar cada campo
    ''' </summary>
    ''' <param name="p_int_idRegistro">recibe el identificador del registro para traerlo</param>
    ''' <remarks></remarks>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' Only positive ids load data. Zero or a negative id leaves the controls and the form
        ' state as they were.
        If p_int_idRegistro > 0 Then
            'se llena el objeto contenedor de datos con los datos obtenidos de la BD directamente 
            Dim v_obj_datosReporte As New capadatos.samm_datos.rep_reporte(p_int_idRegistro, f_int_usuarioActual)
            'se asigna el id del registro seleccionado 
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = v_obj_datosReporte.f_str_getUid()
            'se determina si el formulario es editable verificando las transacciones aprobadas anteriormente o
            'que estan pendientes por aprobar
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "rep_reporte")

            'si el formulario no es editable se recuperan los objetos auxiliares
            If Not m_bol_registroEditable Then
                ' Auxiliary data is fetched only for read-only records, because only those show
                ' the function as text from a_str_funcionalidad_aux.
                v_obj_datosReporte.f_str_enlazarAuxiliares()
            End If

            'asignar campos que se envian para la modificacion del registro
            'datos tipo campo
            txt_reporte.Text = v_obj_datosReporte.a_str_reporte
            txt_reporte_codigo.Text = v_obj_datosReporte.a_str_reporte_codigo
            txt_orden.Text = CStr(v_obj_datosReporte.a_int_orden)

            'datos tipo lista
            If m_bol_registroEditable Then
                ' An editable record binds the selector to the stored id and clears any text. A
                ' read-only record shows only the descriptive text.
                bus_funcionalidad.ValorSeleccionado = v_obj_datosReporte.a_int_id_funcionalidad
                bus_funcionalidad.a_str_texto = ""
            Else
                bus_funcionalidad.a_str_texto = v_obj_datosReporte.a_str_funcionalidad_aux
            End If
            'datos S/N
            If v_obj_datosReporte.a_bol_esFormato Then
                ' The list values "1" and "0" must match the list items. On save CBool turns "1"
                ' into True and "0" into False.
                rbl_esFormato.SelectedValue = "1"
            Else
                rbl_esFormato.SelectedValue = "0"
            End If

            If v_obj_datosReporte.a_bol_basica Then
                rbl_basica.SelectedValue = "1"
            Else
                rbl_basica.SelectedValue = "0"
            End If

            If v_obj_datosReporte.a_bol_tieneGraficos Then
                rbl_tieneGraficos.SelectedValue = "1"
            Else
                rbl_tieneGraficos.SelectedValue = "0"
            End If

            If m_bol_registroEditable Then
                If Me.a_int_idRegistroSeleccionado = 0 AndAlso Me.a_bln_puedeCrear Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf Me.a_int_idRegistroSeleccionado > 0 AndAlso Me.a_bln_puedeEditar Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                ' Records that are not editable always open read-only, whatever the user's
                ' permissions are.
                Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If

        End If
    End Sub

    Public Sub s_guardarFormulario()
        'se crea el objeto de la capa de datos que se modificara en la BD 
        Dim v_obj_datosReporte As capadatos.samm_datos.rep_reporte

        'Se determina si el objeto de datos debe ser nuevo o se crea de acuerdo al estado del formulario


        Dim v_str_mensaje As String = ""

        ' An id of zero means nothing has been saved yet, so a new object is built for an insert.
        ' Otherwise the stored record is loaded first, so fields this form does not set keep their
        ' saved values on update.
        If Me.a_int_idRegistroSeleccionado = 0 Then
            v_obj_datosReporte = New capadatos.samm_datos.rep_reporte(f_int_usuarioActual)

        Else
            v_obj_datosReporte = New capadatos.samm_datos.rep_reporte(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual)

        End If

        'Si el objeto de datos es nuevo de debe recorrer todos los campos significativos de la tabla para llenarlo con 
        'los datos ingresados por el usuario en los campos del formulario

        'campos tipo texto
        v_obj_datosReporte.a_str_reporte = txt_reporte.Text
        v_obj_datosReporte.a_str_reporte_codigo = txt_reporte_codigo.Text

        'campos tipo lista
        If bus_funcionalidad.ValorSeleccionado <> -1 Then
            v_obj_datosReporte.a_int_id_funcionalidad = bus_funcionalidad.ValorSeleccionado
        End If

        'campos tipo texto S/N
        If Not rbl_esFormato.SelectedValue = Nothing Then
            v_obj_datosReporte.a_bol_esFormato = CBool(rbl_esFormato.SelectedValue)
        End If

        If Not rbl_basica.SelectedValue = Nothing Then
            v_obj_datosReporte.a_bol_basica = CBool(rbl_basica.SelectedValue)
        End If

        If Not rbl_tieneGraficos.SelectedValue = Nothing Then
            v_obj_datosReporte.a_bol_tieneGraficos = CBool(rbl_tieneGraficos.SelectedValue)
        End If

        'campos numericos
        If txt_orden.Text <> "" Then
            ' CInt throws if the text is not a number, which ends the save before anything is
            ' written. The key filter set in s_inicializarControles limits what can be typed.
            v_obj_datosReporte.a_int_orden = CInt(txt_orden.Text)
        End If


        'una vez que se llena el objeto de datos se debe pasar a la capa de negocios para guardarlo segun su estado
        If Me.a_int_idRegistroSeleccionado = 0 Then
            ' The insert must come before the duplication below, because that call needs the new
            ' a_int_id, which exists only after the row is written.
            v_str_mensaje = v_obj_datosReporte.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)

            'En el guardado se debe tener en cuenta, ademas del ingreso en la tabla, los posibles ingresos en las tablas intermedias
            'cuando se esta duplicando un registro
            If v_str_mensaje = "" AndAlso Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                ' When duplicating, rows in intermediate tables are copied from
                ' a_int_idRegistroDuplicar to the newly inserted id.
                v_str_mensaje = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("rep_reporte", Me.a_int_idRegistroDuplicar, v_obj_datosReporte.a_int_id, f_int_usuarioActual, f_str_empresaActual("rep_reporte"), f_str_licencia(True))
            End If
        Else
            v_str_mensaje = v_obj_datosReporte.f_strActualizar(Nothing)
        End If

        'si no ocurre un error se continua con la actualizacion de la grilla
        If v_str_mensaje <> "" Then
            ' A non-empty message means the insert or update failed. Throwing here also stops
            ' imbGuardar_Click before it refreshes the grid.
            Throw New Exception(f_str_textoDesdeArchivoRecurso("res_mensajes", "errorGuardar") & v_str_mensaje)
        End If

        ' After an insert the new id replaces zero, so the next save on this form updates the same
        ' record instead of inserting another one.
        If Me.a_int_idRegistroSeleccionado <> v_obj_datosReporte.a_int_id Then
            Me.a_int_idRegistroSeleccionado = v_obj_datosReporte.a_int_id
            s_cambiarEstadoControles()
        End If
    End Sub


    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starting with "1=1" lets every condition be appended with " and". For example, reporte
        ' "ab" plus esFormato "1" gives "1=1 and [reporte] like '%ab%' and [esFormato] = 1".
        Dim v_str_filtro As String = "1=1"

        If txt_reporte.Text <> "" Then
            ' Single quotes are doubled inside the literal, so O'Neil becomes O''Neil.
            v_str_filtro = v_str_filtro & " and [reporte] like '%" & txt_reporte.Text.Replace("'", "''") & "%'"
        End If
        If txt_reporte_codigo.Text <> "" Then
            v_str_filtro = v_str_filtro & " and [reporte_codigo] like '%" & txt_reporte_codigo.Text.Replace("'", "''") & "%'"
        End If
        If bus_funcionalidad.ValorSeleccionado <> -1 Then
            v_str_filtro = v_str_filtro & " and [id_funcionalidad] =" & CStr(bus_funcionalidad.ValorSeleccionado)
        End If
        If rbl_esFormato.SelectedValue <> "" Then
            v_str_filtro = v_str_filtro & " and [esFormato] = " & rbl_esFormato.SelectedValue
        End If
        If rbl_basica.SelectedValue <> "" Then
            v_str_filtro = v_str_filtro & " and [basica] = " & rbl_basica.SelectedValue
        End If
        If rbl_tieneGraficos.SelectedValue <> "" Then
            v_str_filtro = v_str_filtro & " and [tieneGraficos] = " & rbl_tieneGraficos.SelectedValue
        End If
        If txt_orden.Text <> "" Then
            Dim v_int_orden As Integer
            ' Unlike saving, text in orden that is not a number is ignored here, and no condition
            ' is added for it.
            If Integer.TryParse(txt_orden.Text, v_int_orden) Then
                v_str_filtro = v_str_filtro & " and [orden] =" & CStr(v_int_orden)
            End If
        End If

        Return v_str_filtro
    End Function
#End Region

#Region "Control eventos"

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' Saving happens only in Edicion or Duplicar. Busqueda sends the filter to the grid, and
        ' Visualizacion does nothing.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' The grid is refreshed only after s_guardarFormulario returns without throwing.
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            'como el boton se encuentra dentro de un panel con ud update, para actualizarlo se debe buscar el componente de busqueda
            'que tambien esta contenido y lanzar la actualizacion 
            CType(Me.Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' The filter string travels as the CommandArgument of the "ActualizaGrilla" command.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
        End If
    End Sub

#End Region

#Region "Ayuda"

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        ' Help tips are added or removed on the server each time the checkbox changes.
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub
    ''' <summary>
    ''' Establece el texto de ayuda de cada campo del formulario
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub establecerToolTipAyuda()
        'textos de ayuda de controles tipo campo
        txt_reporte.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_reporte") & "')"
        txt_reporte.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_reporte") & "')"
        ' Leaving the field or typing hides the help bubble again.
        txt_reporte.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_reporte.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_reporte_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_reporte_codigo") & "')"
        txt_reporte_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_reporte_codigo") & "')"
        txt_reporte_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_reporte_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        ' The function selector takes its help text through its own property instead of client
        ' attributes.
        bus_funcionalidad.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_id_funcionalidad")

        rbl_esFormato.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_esFormato") & "')"
        rbl_esFormato.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_esFormato") & "')"
        ' While the pointer is over the list, the document mousedown handler is removed. It is set
        ' back to ocultar_bocadillo when the pointer leaves.
        rbl_esFormato.Attributes.Item("onmouseover") = "document.onmousedown = null;"
        rbl_esFormato.Attributes.Item("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        rbl_basica.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_basica") & "')"
        rbl_basica.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_basica") & "')"
        rbl_basica.Attributes.Item("onmouseover") = "document.onmousedown = null;"
        rbl_basica.Attributes.Item("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        rbl_tieneGraficos.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_tieneGraficos") & "')"
        rbl_tieneGraficos.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_tieneGraficos") & "')"
        rbl_tieneGraficos.Attributes.Item("onmouseover") = "document.onmousedown = null;"
        rbl_tieneGraficos.Attributes.Item("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        txt_orden.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_orden") & "')"
        txt_orden.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "rep_reporte_orden") & "')"
    End Sub
    ''' <summary>
    ''' Quita el texto de ayuda de cada campo del formulario
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub quitarToolTipAyuda()
        'textos de ayuda de controles tipo campo
        txt_reporte.Attributes.Item("onclick") = ""
        txt_reporte.Attributes.Item("onfocus") = ""

        txt_reporte_codigo.Attributes.Item("onclick") = ""
        txt_reporte_codigo.Attributes.Item("onfocus") = ""

        bus_funcionalidad.textoBocadillo = ""
        rbl_esFormato.Attributes.Item("onclick") = ""
        rbl_esFormato.Attributes.Item("onfocus") = ""
        rbl_basica.Attributes.Item("onclick") = ""
        rbl_basica.Attributes.Item("onfocus") = ""
        rbl_tieneGraficos.Attributes.Item("onclick") = ""
        rbl_tieneGraficos.Attributes.Item("onfocus") = ""
        txt_orden.Attributes.Item("onclick") = ""
        txt_orden.Attributes.Item("onfocus") = ""
    End Sub
#End Region

    Private Sub s_mostrarControlesBusqueda()

    End Sub

    Private Sub s_ocultarControlesBusqueda()

    End Sub
End Class
