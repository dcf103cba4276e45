' Edits a single report-option record through two text boxes, a name and a code, and changes
' behaviour with the inherited form state (nuevo, duplicar, busqueda, visualizacion). s_enlazar
' loads a record by id, decides whether it is editable and sets the state.
' s_cambiarEstadoControles then restyles the boxes for that state. The save button either stores
' the record through s_guardarFormulario or, in search state, builds a SQL filter with
' f_str_obtenerFiltro. In both cases it hands the result to the owner through OnActualizaGrilla.
' The selected id, uid and state are inherited fields that these methods share.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Common
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos.samm_datos
Imports samm_logica
Imports samm_logica.Aplicacion

Partial Class controles_seg_rep_opcionReporte
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set only by s_enlazar from the record's uid; when False, the form is forced into
    ''' visualizacion.
    ''' </summary>
    Private m_bol_registroEditable As Boolean
#Region "Propiedades"
    ''' <summary>
    ''' Shadows hides the base members so that both properties return the current request's objects,
    ''' with the profile cast to DefaultProfile.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return DirectCast(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    ' Application instance
    Protected Shadows ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property
#End Region

#Region "Metodos_WebForm"
    '''<summary>Evento de carga del componente</summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Labels are filled only on the first request; on postbacks view state keeps their text.
        If (Not IsPostBack) Then
           s_inicializarControles()
        End If
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' Only nuevo and duplicar save; in visualizacion the click does nothing.
        If (a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then
            s_guardarFormulario()
            ' The grid is notified only after a successful save, because s_guardarFormulario
            ' throws on error and skips these lines.
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' Requires the master page to contain an UpdatePanel with the id upp_barra.
            DirectCast(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf (a_enu_estadoFormulario = enu_estadoFormulario.busqueda) Then
            ' In search state nothing is saved; the SQL filter travels as the command argument.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        ' Adds or removes the client-side help bubbles on both text boxes.
        If chb_ayudaCampo.Checked = True Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub
#End Region

#Region "Metodos_Formulario"

    ''' <summary>
    ''' Label texts and the validation summary header come from resource files.
    ''' </summary>
    public sub s_inicializarControles()
        lbl_opcionReporte.Text = Resources.res_metadata.rep_opcionreporte_opcionreporte
        lbl_opcionReporte_codigo.Text = Resources.res_metadata.rep_opcionreporte_opcionreporte_codigo

        vlsFormulario.HeaderText = resources.res_mensajes.camposObligatorios
    End sub




    ''' <summary>
    ''' The base behaviour runs first, and then each state sets its own CSS class on both text
    ''' boxes. The states are tested independently, so any other state keeps the classes as they
    ''' were.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()
        If (a_enu_estadoFormulario = enu_estadoFormulario.visualizacion) Then
             s_ocultarControlesBusqueda()
             txt_opcionReporte.CssClass = "txt_formulario_blo"
             txt_opcionReporte_codigo.CssClass = "txt_formulario_blo"
        End If
        If (a_enu_estadoFormulario = enu_estadoFormulario.busqueda) Then
             ' Clearing first keeps the values of the last viewed record from becoming search
             ' criteria.
             s_limpiarControles()
             s_mostrarControlesBusqueda()
             txt_opcionReporte.CssClass = "txt_formulario_bus"
             txt_opcionReporte_codigo.CssClass = "txt_formulario_bus"
        End If
        If (a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then
             s_ocultarControlesBusqueda()
             txt_opcionReporte.CssClass = "txt_formulario"
             txt_opcionReporte_codigo.CssClass = "txt_formulario"
        End If
    End Sub

    Public Overrides Sub s_limpiarControles()
        txt_opcionReporte.text = ""
        txt_opcionReporte_codigo.text = ""
    End Sub

    '''<summary>
    ''' Establece el foco inicial en el formulario
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()
        ' Uses the ClientID so the initial focus lands on the first text box in the rendered page.
        SetFocus(txt_opcionReporte.ClientID)
    End Sub

    '''<summary>
    ''' Sub encargado de cargar los datos del registro
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' Ids of zero or less are ignored, and the form keeps its current contents and state.
        If (p_int_idRegistro > 0) Then
            Dim l_ins_opcionReporte As capadatos.samm_datos.rep_opcionReporte = New capadatos.samm_datos.rep_opcionReporte(p_int_idRegistro, samm_web.web.f_int_usuarioActual)
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = l_ins_opcionReporte.f_str_getUid
            ' Editability is decided from the record uid together with the table name.
            m_bol_registroEditable = f_bol_registroEditable(a_str_uid, "rep_opcionReporte")
            ' Auxiliary data is bound only for records that will be shown read-only.
            If (Not m_bol_registroEditable) Then l_ins_opcionReporte.f_str_enlazarAuxiliares()
            txt_opcionReporte.Text = l_ins_opcionReporte.a_str_opcionReporte
            txt_opcionReporte_codigo.Text = l_ins_opcionReporte.a_str_opcionReporte_codigo
            If (m_bol_registroEditable) Then
                ' Editable records open in nuevo when the user has the matching create or edit
                ' permission; otherwise they open read-only.
                If (a_int_idRegistroSeleccionado = 0 And a_bln_puedeCrear) Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf (a_int_idRegistroSeleccionado > 0 And a_bln_puedeEditar) Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
        End If
    End Sub

    '''<summary>
    ''' Guarda el registro que está ingresado en el formulario
    ''' </summary>
    Public Sub s_guardarFormulario()
        ' The selected id decides the operation: 0 builds a new record, and any other value
        ' targets an existing one.
        Dim l_ins_opcionReporte As capadatos.samm_datos.rep_opcionReporte = New capadatos.samm_datos.rep_opcionReporte(a_int_idRegistroSeleccionado, samm_web.web.f_int_usuarioActual)
        Dim l_str_error As String = ""

        l_ins_opcionReporte.a_str_opcionReporte = txt_opcionReporte.Text
        l_ins_opcionReporte.a_str_opcionReporte_codigo = txt_opcionReporte_codigo.Text

        If (a_int_idRegistroSeleccionado = 0) Then
            l_str_error = l_ins_opcionReporte.f_strInsertar(samm_web.web.f_str_licencia(True), samm_web.web.f_str_empresaActual, Nothing)
            ' Intermediate-table rows are copied from a_int_idRegistroDuplicar to the new id only
            ' after the insert returned no error.
            If l_str_error = "" AndAlso (a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then
                l_str_error = f_str_duplicarRegistroEnIntermedias("rep_opcionReporte", a_int_idRegistroDuplicar, l_ins_opcionReporte.a_int_id, samm_web.web.f_int_usuarioActual, samm_web.web.f_str_empresaActual("rep_opcionReporte"), samm_web.web.f_str_licencia(True))
            End If
        Else
            l_str_error = l_ins_opcionReporte.f_strActualizar(Nothing)
        End If
        ' Any non-empty error string becomes an exception prefixed with the errorGuardar message.
        If l_str_error <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & l_str_error)
        End If
        ' After an insert the object's id differs from the stored 0. For example, if the insert
        ' returns 57, 57 is stored and the controls are restyled; updates keep the same id and
        ' skip this.
        If a_int_idRegistroSeleccionado <> l_ins_opcionReporte.a_int_id Then
            a_int_idRegistroSeleccionado = l_ins_opcionReporte.a_int_id
            Call s_cambiarEstadoControles()
        End If
    End Sub

    '''<summary>
    ''' Devuelve filtro del formulario en SQL
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starting with "1=1" lets every condition be appended with " and ". An empty form yields
        ' "1=1", which matches all rows.
        Dim l_str_filtro As String = "1=1"

        If (txt_opcionReporte.Text <> "") Then
            ' Single quotes are doubled, so the text ab'c becomes [opcionReporte] like '%ab''c%'.
            l_str_filtro += " and [opcionReporte] like '%" & Replace(txt_opcionReporte.Text, "'", "''") & "%'"
        End If

        If (txt_opcionReporte_codigo.Text <> "") Then
            l_str_filtro += " and [opcionReporte_codigo] like '%" & Replace(txt_opcionReporte_codigo.Text, "'", "''") & "%'"
        End If

        Return l_str_filtro
    End Function

    Private Sub establecerToolTipAyuda()
        ' The help text is placed inside a single-quoted JavaScript argument. Blur and keypress
        ' hide the bubble table tbl_bocadillo again.
        txt_opcionReporte.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" + resources.res_campoAyuda.rep_opcionreporte_opcionreporte + "')"
        txt_opcionReporte.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" + resources.res_campoAyuda.rep_opcionreporte_opcionreporte + "')"
        txt_opcionReporte.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_opcionReporte.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_opcionReporte_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" + resources.res_campoAyuda.rep_opcionreporte_opcionreporte_codigo + "')"
        txt_opcionReporte_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" + resources.res_campoAyuda.rep_opcionreporte_opcionreporte_codigo + "')"
        txt_opcionReporte_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_opcionReporte_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
    End Sub
    Private Sub quitarToolTipAyuda()
        ' Only the click and focus handlers are cleared; the blur and keypress handlers stay and
        ' still hide the bubble.
        txt_opcionReporte.Attributes("onclick") = ""
        txt_opcionReporte.Attributes("onfocus") = ""
        txt_opcionReporte_codigo.Attributes("onclick") = ""
        txt_opcionReporte_codigo.Attributes("onfocus") = ""
    End Sub

    Private Sub s_mostrarControlesBusqueda()

    End Sub

    Private Sub s_ocultarControlesBusqueda()

    End Sub

#End Region

End Class
