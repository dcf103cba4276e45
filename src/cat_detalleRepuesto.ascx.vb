' A form control that shows, edits, duplicates and searches one cat_detalleRepuesto record: two
' text fields, two catalog lookups (bus_catalogo_repuesto and bus_catalogo_repuesto_hijo) and a
' quantity. s_enlazar loads a record and chooses the form state, and s_cambiarEstadoControles
' restyles the fields for that state. The save button either calls s_guardarFormulario and raises
' a grid refresh, or, while searching, raises the refresh with the filter from
' f_str_obtenerFiltro. The inherited state, a_int_idRegistroSeleccionado and a_str_uid tie these
' steps together.
Imports samm_web
Imports capadatos.samm_datos
Imports samm_logica
Imports System.Data.Common
Imports System.Web.HttpContext
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class controles_seg_cat_detalleRepuesto
    Inherits formularioASCX

    ''' <summary>
    ''' Set only in s_enlazar from the record's uid and read only there. It is an ordinary field, so
    ''' it holds its value for the current request alone.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Labels and the quantity key handler are set on the first request only, not on postbacks.
        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        'si estamos editando o duplicando
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            ' s_guardarFormulario throws when the save fails, so the grid refresh and bar update
            ' below run only after a successful save.
            s_guardarFormulario()
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' Refreshes the master page's upp_barra panel so the bar reflects the saved record.
            ' The cast fails if that control is missing or is not an UpdatePanel.
            DirectCast(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()

            'si estamos buscando
        ElseIf a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' The grid receives the filter text as the command argument. Other states, such as
            ' visualizacion, do nothing on click.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

    Public Sub s_inicializarControles()
        lbl_detalleRepuesto.Text = Resources.res_metadata.cat_detallerepuesto_detallerepuesto

        lbl_detalleRepuesto_codigo.Text = Resources.res_metadata.cat_detallerepuesto_detallerepuesto_codigo

        lbl_id_catalogo_repuesto.Text = Resources.res_metadata.cat_detallerepuesto_id_catalogo_repuesto

        lbl_id_catalogo_repuesto_hijo.Text = Resources.res_metadata.cat_detallerepuesto_id_catalogo_repuesto_hijo

        lbl_cantidad.Text = Resources.res_metadata.cat_detallerepuesto_cantidad
        ' Only the culture's decimal separator is listed as a valid character. When it is a comma,
        ' pulsaNumero is attached to key presses in the quantity box.
        ftb_cantidad.ValidChars = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        If ftb_cantidad.ValidChars = "," Then
            txt_cantidad.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If

        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios

    End Sub

    ''' <summary>
    ''' Each state gets its own class suffix: "_blo" for visualizacion, "_bus" for busqueda, and
    ''' none for nuevo and duplicar. Only busqueda clears the fields and shows the upper bound box.
    ''' Any other state keeps the classes left after the base call.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()

            txt_detalleRepuesto.CssClass = "txt_formulario_blo"
            txt_detalleRepuesto_codigo.CssClass = "txt_formulario_blo"
            bus_catalogo_repuesto.CssClass = "_blo"
            bus_catalogo_repuesto_hijo.CssClass = "_blo"
            txt_cantidad.CssClass = "txt_numero_blo"
        End If
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            s_limpiarControles()
            s_mostrarControlesBusqueda()

            txt_detalleRepuesto.CssClass = "txt_formulario_bus"
            txt_detalleRepuesto_codigo.CssClass = "txt_formulario_bus"
            bus_catalogo_repuesto.CssClass = "_bus"
            bus_catalogo_repuesto_hijo.CssClass = "_bus"
            txt_cantidad.CssClass = "txt_numero_bus"
        End If
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()

            txt_detalleRepuesto.CssClass = "txt_formulario"
            txt_detalleRepuesto_codigo.CssClass = "txt_formulario"
            bus_catalogo_repuesto.CssClass = ""
            bus_catalogo_repuesto_hijo.CssClass = ""
            txt_cantidad.CssClass = "txt_numero"
        End If
    End Sub

    ''' <summary>
    ''' txt_cantidad_bus, the upper bound of the quantity range, is not cleared here.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()
        txt_detalleRepuesto.Text = ""
        txt_detalleRepuesto_codigo.Text = ""
        bus_catalogo_repuesto.s_limpiar()
        bus_catalogo_repuesto_hijo.s_limpiar()
        txt_cantidad.Text = ""
    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()
        ' Whatever the base class focuses, the client is sent to the description box.
        SetFocus(txt_detalleRepuesto.ClientID)
    End Sub

    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' An id of zero or less leaves the fields, the selection and the state unchanged.
        If p_int_idRegistro > 0 Then
            Dim l_cat_detalleRepuesto As New cat_detalleRepuesto(p_int_idRegistro, web.f_int_usuarioActual)
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = l_cat_detalleRepuesto.f_str_getUid

            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "cat_detalleRepuesto")

            ' For a record that cannot be edited, auxiliary texts are loaded so the lookups can
            ' show text instead of ids.
            If Not m_bol_registroEditable Then
                l_cat_detalleRepuesto.f_str_enlazarAuxiliares()
            End If
            txt_detalleRepuesto.Text = l_cat_detalleRepuesto.a_str_detalleRepuesto
            txt_detalleRepuesto_codigo.Text = l_cat_detalleRepuesto.a_str_detalleRepuesto_codigo
            If m_bol_registroEditable Then
                bus_catalogo_repuesto.ValorSeleccionado = l_cat_detalleRepuesto.a_int_id_catalogo_repuesto
                bus_catalogo_repuesto.a_str_texto = ""
            Else
                bus_catalogo_repuesto.a_str_texto = l_cat_detalleRepuesto.a_str_catalogo_repuesto_aux
            End If
            If m_bol_registroEditable Then
                bus_catalogo_repuesto_hijo.ValorSeleccionado = l_cat_detalleRepuesto.a_int_id_catalogo_repuesto_hijo
                bus_catalogo_repuesto_hijo.a_str_texto = ""
            Else
                bus_catalogo_repuesto_hijo.a_str_texto = l_cat_detalleRepuesto.a_str_catalogo_repuesto_hijo_aux
            End If
            ' "{0:F}" uses the current culture's default number of decimals, so with two decimals
            ' 3.5 shows as "3.50", or "3,50" under a comma culture.
            txt_cantidad.Text = String.Format("{0:F}", l_cat_detalleRepuesto.a_dbl_cantidad)

            If m_bol_registroEditable Then
                ' Here the id is already positive, so the result depends on a_bln_puedeEditar.
                ' True gives nuevo, which is the editing state, and false gives visualizacion.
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
        End If
    End Sub

    Public Sub s_guardarFormulario()
        Dim l_str_resultadoOperacion As String = ""

        ' An id of 0 yields a new record to insert. Any other id loads the existing record, and
        ' its values are then overwritten from the form.
        Dim l_cat_detalleRepuesto As New cat_detalleRepuesto(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)

        l_cat_detalleRepuesto.a_str_detalleRepuesto = txt_detalleRepuesto.Text
        l_cat_detalleRepuesto.a_str_detalleRepuesto_codigo = txt_detalleRepuesto_codigo.Text
        ' -1 means nothing is selected. The property then keeps the value the constructor gave it.
        If bus_catalogo_repuesto.ValorSeleccionado <> -1 Then
            l_cat_detalleRepuesto.a_int_id_catalogo_repuesto = bus_catalogo_repuesto.ValorSeleccionado
        End If
        If bus_catalogo_repuesto_hijo.ValorSeleccionado <> -1 Then
            l_cat_detalleRepuesto.a_int_id_catalogo_repuesto_hijo = bus_catalogo_repuesto_hijo.ValorSeleccionado
        End If
        If txt_cantidad.Text <> "" Then
            ' CDbl parses in the current culture, so "3,5" under a comma culture gives 3.5.
            ' Assigning Nothing to a Double below stores 0.
            l_cat_detalleRepuesto.a_dbl_cantidad = CDbl(txt_cantidad.Text)
        Else
            l_cat_detalleRepuesto.a_dbl_cantidad = Nothing
        End If

        ' An empty result string means success throughout this method.
        If a_int_idRegistroSeleccionado = 0 Then 'insertando
            l_str_resultadoOperacion = l_cat_detalleRepuesto.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)
            ' When duplicating, rows in the intermediate tables are copied from
            ' a_int_idRegistroDuplicar to the new id, and only after the insert succeeded.
            If l_str_resultadoOperacion = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                l_str_resultadoOperacion = Aplicacion.f_str_duplicarRegistroEnIntermedias("cat_detalleRepuesto", a_int_idRegistroDuplicar, l_cat_detalleRepuesto.a_int_id, web.f_int_usuarioActual, web.f_str_empresaActual("cat_detalleRepuesto"), web.f_str_licencia(True))
            End If
        Else 'editando
            l_str_resultadoOperacion = l_cat_detalleRepuesto.f_strActualizar(Nothing)
        End If

        If l_str_resultadoOperacion <> "" Then
            ' The exception is not caught in imbGuardar_Click, so it leaves the click handler.
            Throw New Exception(Resources.res_mensajes.errorGuardar & l_str_resultadoOperacion)
        Else
            ' After an insert the new id replaces 0, so the selection updates and the controls
            ' restyle. After an update the ids match and nothing changes.
            If a_int_idRegistroSeleccionado <> l_cat_detalleRepuesto.a_int_id Then
                a_int_idRegistroSeleccionado = l_cat_detalleRepuesto.a_int_id
                s_cambiarEstadoControles()
            End If
        End If
    End Sub

    Public Overrides Function f_str_obtenerFiltro() As String

        ' Starting from "1=1" lets each condition be appended as " and ..." whichever fields are
        ' filled.
        Dim l_str_filtro As String = "1=1"
        Dim l_dbl_cantidad As Double

        If txt_detalleRepuesto.Text <> "" Then
            ' Quotes are doubled before matching. For example, O'Ring becomes [detalleRepuesto]
            ' like '%O''Ring%'.
            l_str_filtro &= " and [detalleRepuesto] like '%" & txt_detalleRepuesto.Text.Replace("'", "''") & "%'"
        End If

        If txt_detalleRepuesto_codigo.Text <> "" Then
            l_str_filtro &= " and [detalleRepuesto_codigo] like '%" & txt_detalleRepuesto_codigo.Text.Replace("'", "''") & "%'"
        End If

        If bus_catalogo_repuesto.ValorSeleccionado <> -1 Then
            l_str_filtro &= " and [id_catalogo.repuesto] =" & bus_catalogo_repuesto.ValorSeleccionado
        End If
        If bus_catalogo_repuesto_hijo.ValorSeleccionado <> -1 Then
            l_str_filtro &= " and [id_catalogo.repuesto_hijo] =" & bus_catalogo_repuesto_hijo.ValorSeleccionado
        End If
        ' txt_cantidad gives the lower bound and txt_cantidad_bus the upper bound. Both are parsed
        ' in the current culture and written with a period. For example, "2,5" and "10" under a
        ' comma culture give ">= 2.5 and [cantidad] <= 10". Text that fails to parse adds no
        ' condition.
        If txt_cantidad.Text <> "" AndAlso Double.TryParse(txt_cantidad.Text, l_dbl_cantidad) Then
            l_str_filtro &= " and [cantidad] >= " & l_dbl_cantidad.ToString(CultureInfo.InvariantCulture)
        End If
        If txt_cantidad_bus.Text <> "" AndAlso Double.TryParse(txt_cantidad_bus.Text, l_dbl_cantidad) Then
            l_str_filtro &= " and [cantidad] <= " & l_dbl_cantidad.ToString(CultureInfo.InvariantCulture)
        End If
        Return l_str_filtro
    End Function

    ''' <summary>
    ''' Clicking or focusing a text box shows the help bubble, and blurring or typing hides it. The
    ''' lookups take their help text through textoBocadillo instead.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        txt_detalleRepuesto.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detallerepuesto_detallerepuesto & "')"

        txt_detalleRepuesto.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detallerepuesto_detallerepuesto & "')"

        txt_detalleRepuesto.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_detalleRepuesto.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_detalleRepuesto_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detallerepuesto_detallerepuesto_codigo & "')"

        txt_detalleRepuesto_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detallerepuesto_detallerepuesto_codigo & "')"

        txt_detalleRepuesto_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_detalleRepuesto_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        bus_catalogo_repuesto.textoBocadillo = Resources.res_campoAyuda.cat_detallerepuesto_id_catalogo_repuesto

        bus_catalogo_repuesto_hijo.textoBocadillo = Resources.res_campoAyuda.cat_detallerepuesto_id_catalogo_repuesto_hijo

        txt_cantidad.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detallerepuesto_cantidad & "')"

        txt_cantidad.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detallerepuesto_cantidad & "')"

        txt_cantidad.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        ' This replaces the pulsaNumero key handler set in s_inicializarControles for as long as
        ' help is on.
        txt_cantidad.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
    End Sub

    ''' <summary>
    ''' Only the handlers that show the tip are cleared. The blur and key press handlers stay, and
    ''' they only hide it, except that the quantity box gets pulsaNumero back when the separator
    ''' is a comma.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        txt_detalleRepuesto.Attributes("onclick") = ""
        txt_detalleRepuesto.Attributes("onfocus") = ""
        txt_detalleRepuesto_codigo.Attributes("onclick") = ""
        txt_detalleRepuesto_codigo.Attributes("onfocus") = ""
        bus_catalogo_repuesto.textoBocadillo = ""
        bus_catalogo_repuesto_hijo.textoBocadillo = ""
        txt_cantidad.Attributes("onclick") = ""
        txt_cantidad.Attributes("onfocus") = ""
        If ftb_cantidad.ValidChars = "," Then
            txt_cantidad.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If
    End Sub

    ''' <summary>
    ''' Shows the "from" and "to" labels and the upper bound box used for the quantity range while
    ''' searching.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()
        lbl_cantidad_busDesde.Text = Resources.res_controles.desde
        lbl_cantidad_busA.Text = Resources.res_controles.a

        lbl_cantidad_busDesde.Visible = True
        lbl_cantidad_busA.Visible = True
        txt_cantidad_bus.Visible = True
    End Sub

    ''' <summary>
    ''' Called for visualizacion, nuevo and duplicar, so the range box appears only in busqueda.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()
        lbl_cantidad_busDesde.Visible = False
        lbl_cantidad_busA.Visible = False
        txt_cantidad_bus.Visible = False
    End Sub

End Class
