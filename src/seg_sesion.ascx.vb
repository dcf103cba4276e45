' Code-behind for a user control that views, creates, duplicates, searches and saves "seg_sesion"
' records through two text boxes. On first load it sets label texts. s_enlazar then loads a record
' and picks the form state, which drives the CSS classes set in s_cambiarEstadoControles. The save
' button either persists the fields via s_guardarFormulario or, in search mode, sends the grid a
' filter built from the same text boxes.
Imports capadatos.samm_datos
Imports System.Web.UI.WebControls
Imports samm_logica
Imports samm_web.web
Imports System.Web.UI
Imports Resources

Public Partial Class controles_seg_seg_sesion
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set only by s_enlazar from the application's editability check; when False the loaded record
    ''' is shown in visualization state whatever the user's permissions.
    ''' </summary>
    Dim m_bol_registroEditable As Boolean

#Region "Load"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Labels come from resources once; on postbacks the control keeps them from its own state.
        If Not IsPostBack Then
            s_inicializarControles()
            Exit Sub
        End If
    End Sub
#End Region

#Region "Eventos de los controles"
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' Saving and searching share this button; in any other state a click does nothing.
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' If s_guardarFormulario throws, this event and the panel refresh below are skipped.
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' Assumes the master page holds an UpdatePanel named "upp_barra"; the cast fails
            ' otherwise.
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' An empty search yields "1=1", so the grid is asked for every row.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
        End If
    End Sub
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked = True Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If

    End Sub
#End Region

#Region "Metodos/Funciones Generales"
    Public Sub s_inicializarControles()
        lbl_sesion.Text = res_metadata.seg_sesion_sesion
        lbl_sesion_codigo.Text = res_metadata.seg_sesion_sesion_codigo
        vlsFormulario.HeaderText = res_mensajes.camposObligatorios
    End Sub
    Protected Overrides Sub s_cambiarEstadoControles()
        ' Base handling runs first; states other than the three below leave the CSS classes
        ' unchanged.
        MyBase.s_cambiarEstadoControles()

        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            txt_sesion.CssClass = "txt_formulario_blo"
            txt_sesion_codigo.CssClass = "txt_formulario_blo"
            Exit Sub
        End If

        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Search starts from blank boxes, so leftover record values do not become filter
            ' criteria.
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            txt_sesion.CssClass = "txt_formulario_bus"
            txt_sesion_codigo.CssClass = "txt_formulario_bus"
            Exit Sub
        End If
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            txt_sesion.CssClass = "txt_formulario"
            txt_sesion_codigo.CssClass = "txt_formulario"
            Exit Sub
        End If
    End Sub
    Public Overrides Sub s_limpiarControles()
        txt_sesion.Text = ""
        txt_sesion_codigo.Text = ""
    End Sub
    Public Overrides Sub Focus()
        MyBase.Focus()
        SetFocus(txt_sesion.ClientID)
    End Sub
#End Region

#Region "Metodos/Funciones Basadas en los objetos"
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        'Si es cero es porque se va a adicionar
        If p_int_idRegistro < 1 Then
            Exit Sub
        End If

        Dim lo As New capadatos.samm_datos.seg_sesion(p_int_idRegistro, samm_web.web.f_int_usuarioActual)
        a_int_idRegistroSeleccionado = p_int_idRegistro

        ' Editability is checked with the record's uid and the table name "seg_sesion".
        m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(lo.f_str_getUid, "seg_sesion")

        If m_bol_registroEditable = False Then
            'El registro fue tomado por otro usuario
            lo.f_str_enlazarAuxiliares()
        End If

        txt_sesion.Text = lo.a_str_sesion
        txt_sesion_codigo.Text = lo.a_str_sesion_codigo


        If m_bol_registroEditable Then
            ' The id here is at least 1, so in practice the edit permission decides whether the
            ' form opens editable.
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

    Public Sub s_guardarFormulario()
        Dim lo As New capadatos.samm_datos.seg_sesion(a_int_idRegistroSeleccionado, samm_web.web.f_int_usuarioActual)
        Dim strError As String = ""

        lo.a_str_sesion = txt_sesion.Text
        lo.a_str_sesion_codigo = txt_sesion_codigo.Text

        ' Id 0 means the record is new, so it is inserted. With licence and company values; any
        ' other id is updated.
        If a_int_idRegistroSeleccionado = 0 Then
            strError = lo.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)

            If strError = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                'Duplicar las relaciones en las tablas intermedias
                strError = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("seg_sesion", a_int_idRegistroDuplicar, lo.a_int_id, f_int_usuarioActual, f_str_empresaActual("seg_sesion"), f_str_licencia(True))
            End If


        Else
            strError = lo.f_strActualizar(Nothing)
        End If

        If strError <> "" Then
            ' A non-empty error string is surfaced as an exception prefixed with the resource
            ' save-error text.
            Throw New Exception(res_mensajes.errorGuardar & strError)
        End If

        ' After an insert, e.g. selected 0 and new id 57, the control adopts 57 and refreshes its
        ' state.
        If a_int_idRegistroSeleccionado <> lo.a_int_id Then
            a_int_idRegistroSeleccionado = lo.a_int_id
            s_cambiarEstadoControles()
        End If
    End Sub
    Public Overrides Function f_str_obtenerFiltro() As String
        Dim strSql As String = "1=1"

        If txt_sesion.Text <> "" Then
            ' Quotes are doubled for the SQL literal, so "O'Neil" gives "1=1 and [sesion] like
            ' '%O''Neil%'".
            strSql += " and [sesion] like '%" & txt_sesion.Text.Replace("'", "''") & "%'"
        End If
        If txt_sesion_codigo.Text <> "" Then
            strSql += " and [sesion_codigo] like '%" & txt_sesion_codigo.Text.Replace("'", "''") & "%'"
        End If
        Return strSql
    End Function
#End Region

#Region "Bocadillos de informacion para ayuda de los campos"
    Private Sub establecerToolTipAyuda()
        ' Help text is embedded inside a single-quoted JavaScript string passed to
        ' s_mostrarBocadillo on click and focus.
        txt_sesion.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.seg_sesion_sesion & "')"
        txt_sesion.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.seg_sesion_sesion & "')"
        txt_sesion.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_sesion.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_sesion_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.seg_sesion_sesion_codigo & "')"
        txt_sesion_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & res_campoAyuda.seg_sesion_sesion_codigo & "')"
        txt_sesion_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_sesion_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

    End Sub
    Private Sub quitarToolTipAyuda()
        ' Only the show handlers are cleared; blur and keypress still call ocultar, which just
        ' hides the bubble.
        txt_sesion.Attributes.Item("onclick") = ""
        txt_sesion.Attributes.Item("onfocus") = ""
        txt_sesion_codigo.Attributes.Item("onclick") = ""
        txt_sesion_codigo.Attributes.Item("onfocus") = ""

    End Sub
#End Region

#Region "Configuracion de los controles para el ingreso de datos segun los permisos del sistema"
    Private Sub s_mostrarControlesBusqueda()

    End Sub


    Private Sub s_ocultarControlesBusqueda()

    End Sub


#End Region

End Class
