' An ASP.NET user control for document-type records: a name, a code and seven yes/no flags, each
' flag a radio list whose items carry "1" and "0". s_enlazar loads a record into the controls and
' chooses the form state from whether the record is editable and what the user may do.
' s_cambiarEstadoControles restyles and enables the controls for the current state.
' imbGuardar_Click either saves through s_guardarFormulario or, in search state, builds a
' WHERE-style filter with f_str_obtenerFiltro; either way it raises OnActualizaGrilla so the host
' can refresh its grid. The state enum, selected id and uid are base-class members shared by all
' of these methods.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_web
Imports capadatos

Partial Class controles_seg_doc_tipoDocumento
    Inherits samm_web.formularioASCX
    ''' <summary>
    ''' Set only in s_enlazar. It decides whether auxiliaries are loaded and whether the form may
    ''' enter the nuevo state. As a plain field, it keeps its value only for the current request.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Label and header texts are read from resources only on the first load, not on postbacks.
        If Not Page.IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    Protected Sub imbGuardar_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' New and duplicated records both save. The grid refresh and the update of the master
        ' page's upp_barra panel happen only if s_guardarFormulario returns without throwing. In
        ' visualizacion or any other state, the click does nothing.
        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo _
                Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' Assumes the master page holds an UpdatePanel named upp_barra. If FindControl returns
            ' Nothing, the Update call raises NullReferenceException.
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then
            ' In search state nothing is saved. The filter text goes to the host as the command
            ' argument.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(sender As Object, e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            'Activar ayuda
            establecerToolTipAyuda()
        Else
            'Desactivar
            quitarToolTipAyuda()
        End If
    End Sub

    Public Sub s_inicializarControles()

        ' Some labels read res_metadata through web.f_str_textoDesdeArchivoRecurso by class name
        ' and key, and others through the typed Resources properties. Both read the same resource
        ' file.
        lbl_esUrgente.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_tipodocumento_esurgente")

        lbl_tipoDocumento.Text = Resources.res_metadata.doc_tipodocumento_tipodocumento
        lbl_tipoDocumento_codigo.Text = Resources.res_metadata.doc_tipodocumento_tipodocumento_codigo
        lbl_esSalida.Text = Resources.res_metadata.doc_tipodocumento_essalida

        ' Heading shown above the validation summary's list of required fields.
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
        lbl_mostrarBodega.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_tipodocumento_mostrarbodega")
        lbl_mostrarCentroCosto.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_tipodocumento_mostrarcentrocosto")
        lbl_mostrarInconterm.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_tipodocumento_mostrarincoterm")
        lbl_puedeSerMayor.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_tipodocumento_puedesermayor")
        lbl_puedeSerMenor.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_tipodocumento_puedesermenor")

    End Sub

    ''' <summary>
    ''' Runs the base logic first, then applies styling per state. rbl_esSalida is disabled in every
    ''' state except busqueda, which re-enables it below, so the flag cannot be changed while
    ''' creating or editing.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()

        MyBase.s_cambiarEstadoControles()
        rbl_esSalida.Enabled = False
        ' The three state checks exclude one another. The "_blo" classes mark read-only display,
        ' "_bus" marks search, and the plain classes mark entry. A state matching none of them
        ' leaves the CSS classes as they were.
        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion Then
            'oculto los controles de búsqueda
            s_ocultarControlesBusqueda()
            txt_tipoDocumento.CssClass = "txt_formulario_blo"
            txt_tipoDocumento_codigo.CssClass = "txt_formulario_blo"
            rbl_esSalida.CssClass = "rbl_blo"
            rbl_mostrarBodega.CssClass = "rbl_blo"
            rbl_mostrarCentroCosto.CssClass = "rbl_blo"
            rbl_mostrarInconterm.CssClass = "rbl_blo"
            rbl_puedeSerMayor.CssClass = "rbl_blo"
            rbl_puedeSerMenor.CssClass = "rbl_blo"
            rbl_esUrgente.CssClass = "rbl_blo"
        End If

        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then
            ' Clearing first means a new search starts with no criteria. Each empty field then
            ' adds no condition in f_str_obtenerFiltro.
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            txt_tipoDocumento.CssClass = "txt_formulario_bus"
            txt_tipoDocumento_codigo.CssClass = "txt_formulario_bus"
            rbl_esSalida.CssClass = "rbl_bus"
            rbl_mostrarBodega.CssClass = "rbl_bus"
            rbl_mostrarCentroCosto.CssClass = "rbl_bus"
            rbl_mostrarInconterm.CssClass = "rbl_bus"
            rbl_puedeSerMayor.CssClass = "rbl_bus"
            rbl_puedeSerMenor.CssClass = "rbl_bus"
            rbl_esSalida.Enabled = True
            rbl_mostrarBodega.Enabled = True
            rbl_mostrarCentroCosto.Enabled = True
            rbl_mostrarInconterm.Enabled = True
            rbl_puedeSerMayor.Enabled = True
            rbl_puedeSerMenor.Enabled = True
            rbl_esUrgente.Enabled = True
        End If

        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo _
            Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            txt_tipoDocumento.CssClass = "txt_formulario"
            txt_tipoDocumento_codigo.CssClass = "txt_formulario"
            rbl_esSalida.CssClass = "rbl"
            rbl_mostrarBodega.CssClass = "rbl"
            rbl_mostrarCentroCosto.CssClass = "rbl"
            rbl_mostrarInconterm.CssClass = "rbl"
            rbl_puedeSerMayor.CssClass = "rbl"
            rbl_puedeSerMenor.CssClass = "rbl"
            rbl_esUrgente.CssClass = "rbl"
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedValue to Nothing clears a list's selection, so SelectedValue then reads as
    ''' "". The filter builder skips such a list, and s_guardarFormulario leaves that property at
    ''' the value the data object already holds.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()
        txt_tipoDocumento.Text = ""
        txt_tipoDocumento_codigo.Text = ""
        rbl_esSalida.SelectedValue = Nothing
        rbl_mostrarBodega.SelectedValue = Nothing
        rbl_mostrarCentroCosto.SelectedValue = Nothing
        rbl_mostrarInconterm.SelectedValue = Nothing
        rbl_puedeSerMayor.SelectedValue = Nothing
        rbl_puedeSerMenor.SelectedValue = Nothing
        rbl_esUrgente.SelectedValue = Nothing

    End Sub

    ''' <summary>
    ''' Focuses the name textbox by its client id after the base focus logic.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()
        SetFocus(txt_tipoDocumento.ClientID)

    End Sub

    ''' <summary>
    ''' Ids of zero or less are ignored, and the controls keep whatever they held before. Otherwise
    ''' the record is read, its uid is used to decide editability, and the fields and form state are
    ''' filled in.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        If Not p_int_idRegistro <= 0 Then
            Dim lobj_tipoDocumento As New samm_datos.doc_tipoDocumento(p_int_idRegistro, web.f_int_usuarioActual)
            a_int_idRegistroSeleccionado = p_int_idRegistro
            ' The uid from the loaded object is the key passed to f_bol_registroEditable below.
            a_str_uid = lobj_tipoDocumento.f_str_getUid

            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "doc_tipoDocumento")

            ' Auxiliaries are bound only for records that can't be edited. The call's return value
            ' is discarded.
            If Not m_bol_registroEditable Then
                lobj_tipoDocumento.f_str_enlazarAuxiliares()
            End If

            txt_tipoDocumento.Text = lobj_tipoDocumento.a_str_tipoDocumento
            txt_tipoDocumento_codigo.Text = lobj_tipoDocumento.a_str_tipoDocumento_codigo
            ' Each boolean maps to the "1" or "0" item. The lists must contain items with those
            ' values, because setting SelectedValue to a value that is missing raises
            ' ArgumentOutOfRangeException.
            If lobj_tipoDocumento.a_bol_esSalida Then
                rbl_esSalida.SelectedValue = "1"
            Else
                rbl_esSalida.SelectedValue = "0"
            End If

            If lobj_tipoDocumento.a_bol_mostrarBodega Then
                rbl_mostrarBodega.SelectedValue = "1"
            Else
                rbl_mostrarBodega.SelectedValue = "0"
            End If

            If lobj_tipoDocumento.a_bol_mostrarCentroCosto Then
                rbl_mostrarCentroCosto.SelectedValue = "1"
            Else
                rbl_mostrarCentroCosto.SelectedValue = "0"
            End If

            If lobj_tipoDocumento.a_bol_mostrarIncoterm Then
                rbl_mostrarInconterm.SelectedValue = "1"
            Else
                rbl_mostrarInconterm.SelectedValue = "0"
            End If

            If lobj_tipoDocumento.a_bol_puedeSerMayor Then
                rbl_puedeSerMayor.SelectedValue = "1"
            Else
                rbl_puedeSerMayor.SelectedValue = "0"
            End If

            If lobj_tipoDocumento.a_bol_puedeSerMenor Then
                rbl_puedeSerMenor.SelectedValue = "1"
            Else
                rbl_puedeSerMenor.SelectedValue = "0"
            End If
            If lobj_tipoDocumento.a_bol_esUrgente Then
                rbl_esUrgente.SelectedValue = "1"
            Else
                rbl_esUrgente.SelectedValue = "0"
            End If

            ' An editable record whose id is above zero enters nuevo, the same state used for
            ' entry, only when a_bln_puedeEditar is true. For example, editable record 5 with
            ' editing not allowed ends in visualizacion.
            If m_bol_registroEditable Then
                If a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear Then
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo
                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar Then
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo
                Else
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion
                End If
            Else
                a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion
            End If
            ' Record 9 shows a resource message. Every other record clears the label, so a message
            ' left from a previous record does not remain.
            If p_int_idRegistro = 9 Then
                lbl_mensaje.Text = web.f_str_textoDesdeArchivoRecurso("res_mensajes", "camposTipoAlquiler")
            Else
                lbl_mensaje.Text = ""
            End If

            ' Visibility is reset on every load, so the hidden field reappears when another record
            ' is bound.
            If p_int_idRegistro = 1 Then 'si es facturas de venta no mostramos el campo es urgente
                lbl_esUrgente.Visible = False
                rbl_esUrgente.Visible = False
            Else
                lbl_esUrgente.Visible = True
                rbl_esUrgente.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the data object for the selected id and copies the control values into it. Id 0 means
    ''' insert, and any other id means update. Failures are raised as exceptions rather than
    ''' returned.
    ''' </summary>
    Public Sub s_guardarFormulario()
        Dim lobj_tipoDocumento As New samm_datos.doc_tipoDocumento(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        Dim lstr_mensajeError As String = ""

        lobj_tipoDocumento.a_str_tipoDocumento = txt_tipoDocumento.Text
        lobj_tipoDocumento.a_str_tipoDocumento_codigo = txt_tipoDocumento_codigo.Text
        ' In VB, comparing a String with Nothing treats Nothing as "", so an unselected list skips
        ' this step. CBool converts the item values: "1" becomes True and "0" becomes False.
        If rbl_esSalida.SelectedValue <> Nothing Then
            lobj_tipoDocumento.a_bol_esSalida = CBool(rbl_esSalida.SelectedValue)
        End If

        If rbl_mostrarBodega.SelectedValue <> Nothing Then
            lobj_tipoDocumento.a_bol_mostrarBodega = CBool(rbl_mostrarBodega.SelectedValue)
        End If

        If rbl_mostrarCentroCosto.SelectedValue <> Nothing Then
            lobj_tipoDocumento.a_bol_mostrarCentroCosto = CBool(rbl_mostrarCentroCosto.SelectedValue)
        End If

        If rbl_mostrarInconterm.SelectedValue <> Nothing Then
            lobj_tipoDocumento.a_bol_mostrarIncoterm = CBool(rbl_mostrarInconterm.SelectedValue)
        End If

        If rbl_puedeSerMayor.SelectedValue <> Nothing Then
            lobj_tipoDocumento.a_bol_puedeSerMayor = CBool(rbl_puedeSerMayor.SelectedValue)
        End If

        If rbl_puedeSerMenor.SelectedValue <> Nothing Then
            lobj_tipoDocumento.a_bol_puedeSerMenor = CBool(rbl_puedeSerMenor.SelectedValue)
        End If
        If rbl_esUrgente.SelectedValue <> Nothing Then
            lobj_tipoDocumento.a_bol_esUrgente = CBool(rbl_esUrgente.SelectedValue)
        End If

        ' After a successful insert in duplicar state, rows in the intermediate tables are copied
        ' from a_int_idRegistroDuplicar to the new record's id. If the insert returned an error,
        ' that copy is skipped.
        If a_int_idRegistroSeleccionado = 0 Then
            lstr_mensajeError = lobj_tipoDocumento.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual, Nothing)
            If lstr_mensajeError = "" AndAlso a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then ' valida duplicado o nuevo
                lstr_mensajeError = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("doc_tipoDocumento", a_int_idRegistroDuplicar, lobj_tipoDocumento.a_int_id, web.f_int_usuarioActual, web.f_str_empresaActual("doc_tipoDocumento"), web.f_str_licencia(True))
            End If
        Else
            lstr_mensajeError = lobj_tipoDocumento.f_strActualizar(Nothing)
        End If
        ' imbGuardar_Click does not catch this exception, so the grid refresh and panel update are
        ' skipped when saving fails.
        If lstr_mensajeError <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & lstr_mensajeError)
        End If
        ' When the object reports an id different from the selected one, which happens after an
        ' insert, the id is stored and the controls are restyled. For example, inserting record 42
        ' moves the selected id from 0 to 42. For an update the ids match and nothing changes.
        If Not a_int_idRegistroSeleccionado = lobj_tipoDocumento.a_int_id Then
            a_int_idRegistroSeleccionado = lobj_tipoDocumento.a_int_id
            s_cambiarEstadoControles()
        End If
    End Sub

    ''' <summary>
    ''' Starting from "1=1" lets every condition be appended with " and ". Text fields match with
    ''' LIKE, with each quote doubled. Radio values are appended as-is. For example, name a'b with
    ''' esSalida "1" gives 1=1 and [tipoDocumento] like '%a''b%' and [esSalida] = 1.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        Dim lstr_filtro As String = "1=1"
        If txt_tipoDocumento.Text <> "" Then lstr_filtro &= " and [tipoDocumento] like '%" & Replace(txt_tipoDocumento.Text, "'", "''") & "%'"
        If txt_tipoDocumento_codigo.Text <> "" Then lstr_filtro &= " and [tipoDocumento_codigo] like '%" & Replace(txt_tipoDocumento_codigo.Text, "'", "''") & "%'"
        If rbl_esSalida.SelectedValue <> "" Then lstr_filtro &= " and [esSalida] = " & rbl_esSalida.SelectedValue
        If rbl_mostrarBodega.SelectedValue <> "" Then lstr_filtro &= " and [mostrarBodega] = " & rbl_mostrarBodega.SelectedValue
        If rbl_mostrarCentroCosto.SelectedValue <> "" Then lstr_filtro &= " and [mostrarCentroCosto] = " & rbl_mostrarCentroCosto.SelectedValue
        If rbl_mostrarInconterm.SelectedValue <> "" Then lstr_filtro &= " and [mostrarIncoterm] = " & rbl_mostrarInconterm.SelectedValue
        If rbl_puedeSerMayor.SelectedValue <> "" Then lstr_filtro &= " and [puedeSerMayor] = " & rbl_puedeSerMayor.SelectedValue
        If rbl_puedeSerMenor.SelectedValue <> "" Then lstr_filtro &= " and [puedeSerMenor] = " & rbl_puedeSerMenor.SelectedValue
        If rbl_esUrgente.SelectedValue <> "" Then lstr_filtro &= " and [esUrgente] = " & rbl_esUrgente.SelectedValue
        Return lstr_filtro
    End Function

    ''' <summary>
    ''' Adds client handlers to the name, code and esSalida controls. Click or focus shows the
    ''' bubble with the field's help text, and blur or a key press hides tbl_bocadillo. On
    ''' rbl_esSalida, document.onmousedown is set to null while the pointer is over the list, so a
    ''' mouse press there does not run ocultar_bocadillo; it is restored when the pointer leaves.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        txt_tipoDocumento.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_tipodocumento_tipodocumento & "')")
        txt_tipoDocumento.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_tipodocumento_tipodocumento & "')")
        txt_tipoDocumento.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_tipoDocumento.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        txt_tipoDocumento_codigo.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_tipodocumento_tipodocumento_codigo & "')")
        txt_tipoDocumento_codigo.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_tipodocumento_tipodocumento_codigo & "')")
        txt_tipoDocumento_codigo.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_tipoDocumento_codigo.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        rbl_esSalida.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_tipodocumento_essalida & "')")
        rbl_esSalida.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_tipodocumento_essalida & "')")
        rbl_esSalida.Attributes.Add("onmouseover", "document.onmousedown = null;")
        rbl_esSalida.Attributes.Add("onmouseout", "document.onmousedown=ocultar_bocadillo;")
    End Sub
    ''' <summary>
    ''' Attributes.Add with an existing key replaces its value, so these lines blank the handlers
    ''' that show the bubble. Only onclick and onfocus are replaced, and the hide handlers stay
    ''' attached.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        txt_tipoDocumento.Attributes.Add("onclick", "")
        txt_tipoDocumento.Attributes.Add("onfocus", "")
        txt_tipoDocumento_codigo.Attributes.Add("onclick", "")
        txt_tipoDocumento_codigo.Attributes.Add("onfocus", "")
        rbl_esSalida.Attributes.Add("onclick", "")
        rbl_esSalida.Attributes.Add("onfocus", "")
    End Sub

    Private Sub s_mostrarControlesBusqueda()

    End Sub

    Private Sub s_ocultarControlesBusqueda()
    End Sub

End Class
