' Drives a form for loan records: it fills input controls from a record loaded through the data
' layer, writes them back as an insert or update, and in search mode turns them into a SQL WHERE
' fragment. The form state inherited from the base class decides the path. s_enlazar loads a
' record and sets that state, and s_cambiarEstadoControles restyles, locks and requires controls
' to match it. The save button then either saves and asks the host to refresh its grid, or sends
' the search filter. lbl_mensaje is shared state: s_guardarFormulario writes its date-validation
' message there, and the click handler reads it to decide whether the save succeeded.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class controles_seg_equ_prestamo
    Inherits samm_web.formularioASCX

#Region "Propiedades"

    ''' <summary>
    ''' Casts the request context's profile to DefaultProfile; CType raises InvalidCastException if
    ''' the configured profile is of another type.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Gives the HttpApplication instance that is serving the current request.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Set only in s_enlazar from the loaded record's status. It chooses between binding the user
    ''' selector by id or by auxiliary text, and whether the form may enter the editing state.
    ''' </summary>
    Private m_bol_registroEditable As Boolean
#End Region

#Region "Controles"

    ''' <summary>
    ''' Labels and the technician filter are set only on the first request; postbacks skip
    ''' s_inicializarControles.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack() Then

            ' Inicializar Controles
            s_inicializarControles()

        End If

        ' Load runs before postback event handlers, so clearing here leaves lbl_mensaje holding
        ' only what the current save writes.
        lbl_mensaje.Text = ""

    End Sub

    ''' <summary>
    ''' Only the nuevo, duplicar and busqueda states act; in visualizacion the click does nothing.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click

        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then

            s_guardarFormulario()

            ' An empty label means the save passed the commitment-date check; data-layer errors do
            ' not reach here because s_guardarFormulario throws them.
            If lbl_mensaje.Text = "" Then
                ' Tells the host, through the "guardarRegistro" command, to refresh its grid after
                ' a successful save.
                OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))

                ' Requires the master page to contain an UpdatePanel with id upp_barra; otherwise
                ' FindControl yields Nothing and the Update call fails.
                CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()

            End If

        ElseIf a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then

            ' In search mode the WHERE fragment built by f_str_obtenerFiltro travels as the
            ' command argument.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))

        End If

    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(sender As Object, e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged

        ' Checking attaches the help bubbles to the fields; unchecking detaches them.
        If chb_ayudaCampo.Checked = True Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If

    End Sub


#End Region

#Region "Metodos"

    Public Sub s_inicializarControles()

        ' Captions come from the res_metadata resource file, one key per field.
        lbl_prestamo.Text = Resources.res_metadata.equ_prestamo_prestamo
        lbl_prestamo_codigo.Text = Resources.res_metadata.equ_prestamo_prestamo_codigo
        lbl_id_usuario_entrego.Text = Resources.res_metadata.equ_prestamo_id_usuario_entrego
        lbl_fechaPrestamo_ff.Text = Resources.res_metadata.equ_prestamo_fechaprestamo_ff
        lbl_fechaCompromiso_ff.Text = Resources.res_metadata.equ_prestamo_fechacompromiso_ff
        lbl_notas.Text = Resources.res_metadata.equ_prestamo_notas

        ' Header of the validation summary shown when required fields are empty.
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios

        ' SQL fragment handed to the user selector: it lists only users whose id_cargo is a
        ' seg_cargo row with esTecnico=1.
        bus_usuario_entrego.a_str_filtros = " id_cargo in (select id from seg_cargo where esTecnico=1) "

        ' Looked up by resource file name and key at run time instead of through the typed
        ' resource class.
        lbl_estados.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_metadata", "equ_prestamo_id_estadoprestamo")

        lbl_mensaje.Text = ""

    End Sub

    ''' <summary>
    ''' Runs the base behaviour first, then three independent checks on the form state. CSS suffix
    ''' "_blo" gives the read-only look, "_bus" the search look, and no suffix the editing look.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()

        MyBase.s_cambiarEstadoControles()
        If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion Then

            s_ocultarControlesBusqueda()

            s_quitarPropiedadesEdicion()

            txt_prestamo.CssClass = "txt_formulario_blo"
            txt_prestamo_codigo.CssClass = "txt_formulario_blo"
            bus_usuario_entrego.CssClass = "_blo"
            fec_fechaPrestamo_ff.CssClass = "txt_fecha_blo"
            fec_fechaPrestamo_ff.CssClassHora = "txt_hora_blo"
            fec_fechaCompromiso_ff.CssClass = "txt_fecha_blo"
            fec_fechaCompromiso_ff.CssClassHora = "txt_hora_blo"
            txt_notas.CssClass = "txt_formulario_blo"
            bus_estados.CssClass = "_blo"

            ' In view mode the status and loan date are locked and the loan date is not required.
            bus_estados.a_bol_deshabilitar = True
            fec_fechaPrestamo_ff.a_bol_deshabilitar = True

            fec_fechaPrestamo_ff.a_bln_obligatorio = False
        End If

        If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then

            ' Fields are cleared first so the values of the record last shown do not become search
            ' criteria.
            s_limpiarControles()

            s_mostrarControlesBusqueda()

            s_quitarPropiedadesEdicion()

            txt_prestamo.CssClass = "txt_formulario_bus"
            txt_prestamo_codigo.CssClass = "txt_formulario_bus"
            bus_usuario_entrego.CssClass = "_bus"
            fec_fechaPrestamo_ff.CssClass = "txt_fecha_bus"
            fec_fechaPrestamo_ff.CssClassHora = "txt_hora_bus"
            fec_fechaCompromiso_ff.CssClass = "txt_fecha_bus"
            fec_fechaCompromiso_ff.CssClassHora = "txt_hora_bus"
            txt_notas.CssClass = "txt_formulario_bus"
            ' Status and loan date stay editable in search so they can serve as filters.
            bus_estados.a_bol_deshabilitar = False
            fec_fechaPrestamo_ff.a_bol_deshabilitar = False
            bus_estados.CssClass = "_bus"

            fec_fechaPrestamo_ff.a_bln_obligatorio = False
        End If

        If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            s_controlesEdicion()

            txt_prestamo.CssClass = "txt_formulario"
            txt_prestamo_codigo.CssClass = "txt_formulario"
            bus_usuario_entrego.CssClass = ""
            fec_fechaPrestamo_ff.CssClass = "txt_fecha"
            fec_fechaPrestamo_ff.CssClassHora = "txt_hora"
            fec_fechaCompromiso_ff.CssClass = "txt_fecha"
            fec_fechaCompromiso_ff.CssClassHora = "txt_hora"
            txt_notas.CssClass = "txt_formulario"
            bus_estados.CssClass = ""
            ' Status is not chosen while creating; s_guardarFormulario sets status 1 when the
            ' record has none.
            bus_estados.a_bol_deshabilitar = True
            fec_fechaPrestamo_ff.a_bln_obligatorio = True
            fec_fechaPrestamo_ff.a_bol_deshabilitar = False

            ' When the loan date holds the literal "#12:00:00 AM#", or the form is duplicating,
            ' the loan date becomes the current date and time, so a duplicate does not keep its
            ' source's date.
            If fec_fechaPrestamo_ff.FechaSeleccionada = "#12:00:00 AM#" Or Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
                fec_fechaPrestamo_ff.FechaSeleccionada = Date.Now
            End If
        End If

    End Sub


    ''' <summary> 
    ''' Limpiar controles
    ''' </summary> 
    Public Overrides Sub s_limpiarControles()

        ' Resets every field, including the message label; dates become Nothing and the selectors
        ' clear through their own s_limpiar.
        txt_prestamo.Text = ""
        txt_prestamo_codigo.Text = ""
        bus_usuario_entrego.s_limpiar()
        fec_fechaPrestamo_ff.FechaSeleccionada = Nothing
        fec_fechaCompromiso_ff.FechaSeleccionada = Nothing
        txt_notas.Texto = ""
        lbl_mensaje.Text = ""
        bus_estados.s_limpiar()

    End Sub


    Public Overrides Sub Focus()
        MyBase.Focus()
        ' Sends the client id so the browser puts the cursor on the loan name box.
        SetFocus(txt_prestamo.ClientID)
    End Sub


    ''' <summary>
    ''' Ids of zero or below leave the form untouched. For a positive id the record is loaded with
    ''' the current user id, and its uid and id become the control's selected record.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)

        Dim in_equ_prestamo As capadatos.samm_datos.equ_prestamo

        If p_int_idRegistro > 0 Then

            in_equ_prestamo = New capadatos.samm_datos.equ_prestamo(p_int_idRegistro, samm_web.web.f_int_usuarioActual)

            ' Se establece que idenficador de registro se va a enlazar en el control
            a_int_idRegistroSeleccionado = p_int_idRegistro

            a_str_uid = in_equ_prestamo.f_str_getUid

            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "equ_prestamo")


            ' Editability depends on status alone: status 3 makes the record read-only, any other
            ' status leaves it editable.
            m_bol_registroEditable = (IIf(in_equ_prestamo.a_int_id_estadoPrestamo = 3, False, True))


            ' Auxiliary texts are loaded only for read-only records, because only then does the
            ' user selector show a_str_usuario_entrego_aux instead of a selected id.
            If m_bol_registroEditable = False Then
                ' Enlazar alfanuméricos auxiliares
                in_equ_prestamo.f_str_enlazarAuxiliares()
            End If

            ' Enlazar Controles
            txt_prestamo.Text = in_equ_prestamo.a_str_prestamo

            txt_prestamo_codigo.Text = in_equ_prestamo.a_str_prestamo_codigo


            ' Editable records bind the user by id and clear the text; read-only ones show only
            ' the stored name text.
            If m_bol_registroEditable = True Then
                bus_usuario_entrego.ValorSeleccionado = in_equ_prestamo.a_int_id_usuario_entrego
                bus_usuario_entrego.a_str_texto = ""
            Else
                bus_usuario_entrego.a_str_texto = in_equ_prestamo.a_str_usuario_entrego_aux
            End If


            fec_fechaPrestamo_ff.FechaSeleccionada = in_equ_prestamo.a_dat_fechaPrestamo_ff


            fec_fechaCompromiso_ff.FechaSeleccionada = in_equ_prestamo.a_dat_fechaCompromiso_ff


            txt_notas.Texto = in_equ_prestamo.a_str_notas


            ' Editing an existing record also uses the nuevo state. Example: a record with status
            ' 1 and edit permission goes to nuevo; a record with status 3 goes to visualizacion
            ' whatever the permissions.
            If m_bol_registroEditable = True Then

                If a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear Then
                    ' Crear
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo

                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar Then
                    ' Editar
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo

                Else
                    ' Ver
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion

                End If

            Else
                a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion
            End If

            ' Status 2 locks the loan date and delivering user even when the rest of the form
            ' stays editable.
            If in_equ_prestamo.a_int_id_estadoPrestamo = 2 Then
                fec_fechaPrestamo_ff.a_bol_deshabilitar = True
                bus_usuario_entrego.a_bol_deshabilitar = True
            Else
                fec_fechaPrestamo_ff.a_bol_deshabilitar = False
                bus_usuario_entrego.a_bol_deshabilitar = False

            End If

            ' Status is bound last, after the state and locks are set.
            bus_estados.ValorSeleccionado = in_equ_prestamo.a_int_id_estadoPrestamo


        End If

    End Sub


    Public Sub s_guardarFormulario()

        ' Id 0 builds a new record; otherwise the stored record is loaded, so fields not copied
        ' from the form keep their saved values.
        Dim in_equ_prestamo As New capadatos.samm_datos.equ_prestamo(a_int_idRegistroSeleccionado, samm_web.web.f_int_usuarioActual)
        Dim str_error As String = ""

        ' Enlazar controles
        in_equ_prestamo.a_str_prestamo = txt_prestamo.Text
        in_equ_prestamo.a_str_prestamo_codigo = txt_prestamo_codigo.Text

        ' A record without status, as a new one has, starts at status 1.
        If in_equ_prestamo.a_int_id_estadoPrestamo = 0 Then
            in_equ_prestamo.a_int_id_estadoPrestamo = 1
        End If


        ' -1 is the selector's "nothing chosen"; the record keeps its current user in that case.
        If Not bus_usuario_entrego.ValorSeleccionado = -1 Then
            in_equ_prestamo.a_int_id_usuario_entrego = bus_usuario_entrego.ValorSeleccionado
        End If


        ' An empty date box leaves the record's date as it was loaded, and the same applies to the
        ' commitment date.
        If Not fec_fechaPrestamo_ff.Texto = "" Then
            in_equ_prestamo.a_dat_fechaPrestamo_ff = fec_fechaPrestamo_ff.FechaSeleccionada
        End If


        If Not fec_fechaCompromiso_ff.Texto = "" Then
            in_equ_prestamo.a_dat_fechaCompromiso_ff = fec_fechaCompromiso_ff.FechaSeleccionada
        End If


        in_equ_prestamo.a_str_notas = txt_notas.Texto


        ' Guardar
        If a_int_idRegistroSeleccionado = 0 Then

            ' Insertar
            str_error = in_equ_prestamo.f_strInsertar(samm_web.web.f_str_licencia(True), samm_web.web.f_str_empresaActual(), Nothing)

            ' A successful insert made while duplicating also copies the source record's
            ' intermediate-table rows, from a_int_idRegistroDuplicar to the new id.
            If str_error = "" AndAlso Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then

                str_error = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("equ_prestamo", a_int_idRegistroDuplicar, in_equ_prestamo.a_int_id, samm_web.web.f_int_usuarioActual, samm_web.web.f_str_empresaActual("equ_prestamo"), samm_web.web.f_str_licencia(True))

            End If

        Else
            ' Updates only when the commitment date is later than the loan date or its text equals
            ' the literal "01/01/190000:00". Example: commitment before loan date sets the
            ' message, str_error stays empty, nothing throws, and the click handler skips the grid
            ' refresh. Inserts do not pass through this check.
            If fec_fechaCompromiso_ff.FechaSeleccionada > fec_fechaPrestamo_ff.FechaSeleccionada Or fec_fechaCompromiso_ff.Texto = "01/01/190000:00" Then

                ' Actualizar
                str_error = in_equ_prestamo.f_strActualizar(Nothing)

            Else

                lbl_mensaje.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "fechaInvalida_compromiso")

            End If


        End If

        ' Data-layer errors become an exception carrying the resource prefix and the returned
        ' text, which leaves the click handler.
        If Not str_error = "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & str_error)
        Else
            ' After an insert the new id differs from the selected one, so the control adopts it
            ' and reapplies the state; updates keep the same id and skip this.
            If Not a_int_idRegistroSeleccionado = in_equ_prestamo.a_int_id Then

                ' Se establece que idenficador de registro se va a enlazar en el control
                a_int_idRegistroSeleccionado = in_equ_prestamo.a_int_id

                ' Se cambia el estado
                s_cambiarEstadoControles()

            End If
        End If


    End Sub

    ''' <summary> 
    ''' Se obtiene la cadena de filtro del control
    ''' </summary> 
    Public Overrides Function f_str_obtenerFiltro() As String


        Dim str_filtros As String
        ' Starting from "1=1" lets every condition be appended as " and …" whatever the set of
        ' filled fields, and an empty form returns just "1=1".
        Dim str_where As String = "1=1"

        If Not txt_prestamo.Text = "" Then
            ' Text fields match by substring, with single quotes doubled. Example: typing ab'c
            ' appends " and [prestamo] like '%ab''c%'".
            str_where &= " and [prestamo] like '%" & Replace(txt_prestamo.Text, "'", "''") & "%'"
        End If


        If Not txt_prestamo_codigo.Text = "" Then
            str_where &= " and [prestamo_codigo] like '%" & Replace(txt_prestamo_codigo.Text, "'", "''") & "%'"
        End If

        ' The user filter is added only when a user is chosen, meaning the value is not -1.
        If Not bus_usuario_entrego.ValorSeleccionado = -1 Then
            str_where &= " and [id_usuario_entrego] =" & bus_usuario_entrego.ValorSeleccionado
        End If


        If Not fec_fechaPrestamo_ff.Texto = "" Then
            ' The main date control gives the lower bound and the _bus control the upper bound.
            ' Both are formatted dd/MM/yyyy and read back by convert with style 103, so the two
            ' formats must match.
            str_where &= " and [fechaPrestamo_ff] >= convert(smalldatetime, '" & Format(fec_fechaPrestamo_ff.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If

        If Not fec_fechaPrestamo_ff_bus.Texto = "" Then
            str_where &= " and [fechaPrestamo_ff] <= convert(smalldatetime, '" & Format(fec_fechaPrestamo_ff_bus.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If

        If Not fec_fechaCompromiso_ff.Texto = "" Then
            str_where &= " and [fechaCompromiso_ff] >= convert(smalldatetime, '" & Format(fec_fechaCompromiso_ff.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If

        If Not fec_fechaCompromiso_ff_bus.Texto = "" Then
            str_where &= " and [fechaCompromiso_ff] <= convert(smalldatetime, '" & Format(fec_fechaCompromiso_ff_bus.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If

        If Not txt_notas.Texto = "" Then
            str_where &= " and [notas] like '%" & Replace(txt_notas.Texto, "'", "''") & "%'"
        End If

        ' Status filters only for positive values, so an empty selector adds nothing.
        If bus_estados.ValorSeleccionado > 0 Then
            str_where &= " and [id_estadoPrestamo] =" & bus_estados.ValorSeleccionado
        End If

        str_filtros = str_where

        Return str_filtros

    End Function

#Region "Bocadillo"

    ''' <summary>
    ''' Establece los titulos a los controles del formulario de la ayuda
    ''' </summary>
    Private Sub establecerToolTipAyuda()

        ' Text boxes show the bubble with the field's help text on click or focus and hide
        ' tbl_bocadillo on blur or keypress. The custom date and user controls receive the text
        ' through their own property instead.
        txt_prestamo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_prestamo_prestamo & "')"
        txt_prestamo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_prestamo_prestamo & "')"
        txt_prestamo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_prestamo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_prestamo_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_prestamo_prestamo_codigo & "')"
        txt_prestamo_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_prestamo_prestamo_codigo & "')"
        txt_prestamo_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_prestamo_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        bus_usuario_entrego.textoBocadillo = Resources.res_campoAyuda.equ_prestamo_id_usuario_entrego

        fec_fechaPrestamo_ff.TextoBocadillo = Resources.res_campoAyuda.equ_prestamo_fechaprestamo_ff

        fec_fechaCompromiso_ff.TextoBocadillo = Resources.res_campoAyuda.equ_prestamo_fechacompromiso_ff

        txt_notas.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_prestamo_notas & "')"
        txt_notas.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.equ_prestamo_notas & "')"
        txt_notas.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_notas.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

    End Sub

    ''' <summary>
    ''' Quita los titulos a los controles del formulario de la ayuda
    ''' </summary>
    Private Sub quitarToolTipAyuda()

        ' Only the show handlers are cleared; the blur and keypress handlers stay, and they only
        ' hide the bubble.
        txt_prestamo.Attributes("onclick") = ""
        txt_prestamo.Attributes("onfocus") = ""

        txt_prestamo_codigo.Attributes("onclick") = ""
        txt_prestamo_codigo.Attributes("onfocus") = ""

        bus_usuario_entrego.textoBocadillo = ""

        fec_fechaPrestamo_ff.TextoBocadillo = ""

        fec_fechaCompromiso_ff.TextoBocadillo = ""

        txt_notas.Attributes("onclick") = ""
        txt_notas.Attributes("onfocus") = ""


    End Sub

#End Region

#Region "Controles Privados"

    ''' <summary>
    ''' Muestra los controles de los campos del formulario en rangos para la búsqueda.
    ''' </summary>
    ''' <remarks>
    ''' 1. Muestra las etiquetas que identifica el campo mas los textos Desde y Hasta, segun sea lo del campo
    ''' 2. Muestra el control para la seleccion de datos segun sea necesario (calendarios, busquedas , etc)
    ''' </remarks>
    Private Sub s_mostrarControlesBusqueda()

        ' Mostrar los controles de busqueda
        lbl_fechaPrestamo_ff_busDesde.Text = Resources.res_controles.desde
        ' The Desde and A captions and the second date pickers appear for range search; those _bus
        ' pickers give the upper bounds in f_str_obtenerFiltro.
        lbl_fechaPrestamo_ff_busA.Text = Resources.res_controles.a

        lbl_fechaPrestamo_ff_busDesde.Visible = True
        lbl_fechaPrestamo_ff_busA.Visible = True
        fec_fechaPrestamo_ff_bus.Visible = True

        lbl_fechaCompromiso_ff_busDesde.Text = Resources.res_controles.desde
        lbl_fechaCompromiso_ff_busA.Text = Resources.res_controles.a

        lbl_fechaCompromiso_ff_busDesde.Visible = True
        lbl_fechaCompromiso_ff_busA.Visible = True
        fec_fechaCompromiso_ff_bus.Visible = True

        fec_fechaPrestamo_ff_bus.a_bol_deshabilitar = False


    End Sub

    ''' <summary>
    ''' Oculta los item de los rangos de búsqueda  
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()

        ' Ocultar controles de busqueda
        lbl_fechaPrestamo_ff_busDesde.Visible = False
        ' Hides the range controls again for view and edit modes, so their values are used only in
        ' search.
        lbl_fechaPrestamo_ff_busA.Visible = False
        fec_fechaPrestamo_ff_bus.Visible = False

        lbl_fechaCompromiso_ff_busDesde.Visible = False
        lbl_fechaCompromiso_ff_busA.Visible = False
        fec_fechaCompromiso_ff_bus.Visible = False

    End Sub

    Private Sub s_controlesEdicion()

        ' The user selector joins the "form" validation group and becomes required before
        ' s_enlazar runs on it.
        bus_usuario_entrego.a_str_grupoValidacion = "form"
        bus_usuario_entrego.a_bln_obligatorio = True

        bus_usuario_entrego.s_enlazar()
        fec_fechaPrestamo_ff.a_str_grupoValidacion = "form"
        fec_fechaPrestamo_ff.a_bln_obligatorio = True


    End Sub


    Private Sub s_quitarPropiedadesEdicion()
        ' Only the user selector's requirement is removed here; the loan date's requirement is set
        ' per state in s_cambiarEstadoControles.
        bus_usuario_entrego.a_bln_obligatorio = False

    End Sub

#End Region

#End Region

End Class
