' Drives a contract form that is used both to edit one record and to build a search filter for a
' grid. On the first request it fills captions from resource files, sets decimal-separator rules
' and lookup filters, then styles and enables the controls for the current form state. s_enlazar
' loads a record by id and picks an editable or read-only state. The save button either saves
' through s_guardarFormulario and raises a grid refresh, or, in search state, sends the condition
' built by f_str_obtenerFiltro to the grid. The inherited form state and selected record id are
' shared by all of these methods, and s_cambiarEstadoControles must run after the state changes so
' that styles, visibility and required flags match it.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_web.web
Imports samm_controles.controles
Imports samm_logica
Imports capadatos.samm_datos
Imports samm_logica.Aplicacion
Partial Class controles_seg_cnt_contrato
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set only by s_enlazar from Aplicacion.f_bol_registroEditable for the loaded record; when
    ''' False the record's auxiliary texts are shown instead of lookup ids and the form is forced to
    ''' view-only. As a plain field it starts as False on every request, because ASP.NET recreates
    ''' the control for each postback.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

#Region " INICIALIZACION "

    ''' <summary>
    ''' Initialisation runs only on the first request; on postbacks whatever it set (captions,
    ''' filters, attributes, styles) must survive through the controls' own state, since nothing
    ''' here sets it again.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            'ENLACE CON BANCO DE RECURSOS
            s_inicializarControles()
        End If
    End Sub

#End Region

#Region " EVENTOS DE LOS CONTROLES DEL FORMULARIO "

    ''' <summary>
    ''' In new or duplicate state the record is saved, the grid is told to refresh with command
    ''' "guardarRegistro", and the master page's upp_barra panel is updated. In search state only
    ''' the filter is sent under command "ActualizaGrilla". In view-only state the click does
    ''' nothing.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        'GUARDAR CAMBIOS DEL FORMULARIO
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' This runs whenever s_guardarFormulario returns normally, including when it stops on
            ' an invalid date range, because that path only writes lbl_mensaje and does not throw.
            ' A thrown save error skips this line and the panel update.
            Me.OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' Forces the master page's update panel named upp_barra to re-render as part of this
            ' partial postback.
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            'GENERA EL EVENTO PARA QUE LA GRILLA MUESTRE LOS DATOS FILTRADOS
            Me.OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
        End If
    End Sub

    ''' <summary>
    ''' The checkbox switches popup help on or off for every field: checked attaches click/focus
    ''' handlers and help texts, unchecked hides the popup and blanks those handlers.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            'MOSTRAR BOCADILLO CON TEXTO DE AYUDA
            establecerToolTipAyuda()
        Else
            'OCULTAR BOCADILLO CON DESACTIVACION CAMPO AYUDA
            quitarToolTipAyuda()
        End If
    End Sub
#End Region

#Region "METODOS PRIVADOS"

    ''' <summary>
    ''' Captions come from the "res_metadata" resource, keyed as cnt_contrato_ plus the lower-cased
    ''' field name. The method ends by calling s_cambiarEstadoControles, so styles and required
    ''' flags follow whatever state the form has at that point.
    ''' </summary>
    Public Sub s_inicializarControles()
        'CABECERAS DE CONTROLES
        Me.lbl_contrato.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_contrato")
        Me.lbl_contrato_codigo.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_contrato_codigo")
        Me.lbl_numero.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_numero")
        Me.lbl_totalContrato.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_totalcontrato")
        'DECIMALES TIPO PRECIO
        Me.ftb_totalContrato.ValidChars = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        'EN SAFARI EL KEYPRESS DE FILTEREDTEXTBOXEXTENDER NO FUNCIONA
        'SE SOBREESCRIBE EL EVENTO CON JAVASCRIPT
        If Me.ftb_totalContrato.ValidChars = "," Then
            ' ValidChars is set to the culture's currency decimal separator. Only when that
            ' separator is a comma does the pulsaNumero script take over key presses on this box.
            ' With a "." culture the extender alone filters input.
            Me.txt_totalContrato.Attributes.Add("onkeypress", "javascript:pulsaNumero(event,this.id);")
        End If
        Me.lbl_presupuesto.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_presupuesto")
        'DECIMALES TIPO PRECIO
        Me.ftb_presupuesto.ValidChars = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        'EN SAFARI EL KEYPRESS DE FILTEREDTEXTBOXEXTENDER NO FUNCIONA
        'SE SOBREESCRIBE EL EVENTO CON JAVASCRIPT
        If Me.ftb_presupuesto.ValidChars = "," Then
            ' Same separator rule and script as txt_totalContrato, applied to the budget box.
            Me.txt_presupuesto.Attributes.Add("onkeypress", "javascript:pulsaNumero(event,this.id);")
        End If
        Me.lbl_fechaInicio_ff.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_fechainicio_ff")
        Me.lbl_fechaFin_ff.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_fechafin_ff")
        Me.lbl_diasCumplimiento.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_diascumplimiento")
        Me.lbl_condiciones.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_condiciones")
        Me.lbl_id_periodoContrato.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_id_periodocontrato")
        Me.lbl_id_tercero.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_id_tercero")
        Me.lbl_id_tipoContrato.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_id_tipocontrato")
        Me.lbl_id_tercero_servicio.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "cnt_contrato_id_tercero_servicio")

        'FILTROS CONTROLES BUSQUEDA
        Me.bus_tercero.a_str_filtros = "esCliente=1"
        ' The third-party lookup only offers clients and the service lookup only offers suppliers;
        ' these filter strings are passed to the lookup controls as conditions.
        Me.bus_tercero_servicio.a_str_filtros = "esProveedor=1"

        'FILTRO OTORGADO AL TERCERO AUTENTICADO
        Dim usuario As New seg_usuario(f_int_usuarioActual, f_int_usuarioActual)

        If Perfil.f_bool_esCliente(usuario.a_int_id_perfil, f_str_empresaActual()) Then
            If Me.bus_tercero.a_str_filtros = "" Then
                Me.bus_tercero.a_str_filtros = "id=" & f_int_clienteAutenticado()
            Else
                Me.bus_tercero.a_str_filtros &= " and id=" & f_int_clienteAutenticado()
            End If

        End If
        'LITERALES DE ERROR
        vlsFormulario.HeaderText = f_str_textoDesdeArchivoRecurso("res_mensajes", "camposObligatorios")

        'HABILITAR O INHABILITAR INTERFAZ
        s_cambiarEstadoControles()
    End Sub

    ''' <summary>
    ''' The base implementation runs first, then one of three branches. View-only uses "_blo" styles
    ''' and drops required flags. Search clears the fields, shows the range bounds and uses "_bus"
    ''' styles. New or duplicate uses plain styles and makes fields required. Any other state keeps
    ''' only what the base did.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        'HABILITAR O INHABILITAR CONTROLES
        MyBase.s_cambiarEstadoControles()
        'CAMBIAR ESTADO DE LOS CONTROLES EN FUNCION DEL ESTADO DEL FORMULARIO
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            'LOS CONTROLES SON DE SOLO LECTURA

            s_ocultarControlesBusqueda()

            'inicio:problema 0004330: [SEGUIMIENTO] No hay template de formulario de solo lectura en desarrollo de modulo 
            s_quitarPropiedadesEdicion()
            'fin:problema 0004330: [SEGUIMIENTO] No hay template de formulario de solo lectura en desarrollo de modulo 

            'ESTILOS CAJAS DE TEXTO

            txt_contrato.CssClass = "txt_formulario_blo"
            txt_contrato_codigo.CssClass = "txt_formulario_blo"
            txt_numero.CssClass = "txt_formulario_blo"
            txt_totalContrato.CssClass = "txt_precio_blo"
            txt_presupuesto.CssClass = "txt_precio_blo"
            fec_fechaInicio_ff.CssClass = "txt_fecha_blo"
            fec_fechaInicio_ff.CssClassHora = "txt_hora_blo"
            fec_fechaFin_ff.CssClass = "txt_fecha_blo"
            fec_fechaFin_ff.CssClassHora = "txt_hora_blo"
            txt_diasCumplimiento.CssClass = "txt_entero_blo"
            txt_condiciones.CssClass = "txt_formulario_blo"

            'ESTILOS CONTROLES EXTERNOS

            bus_periodoContrato.CssClass = "_blo"
            ' Lookup controls receive a bare style suffix rather than a full class name, while
            ' text boxes get complete class names such as "txt_precio_blo".
            bus_tercero.CssClass = "_blo"
            bus_tipoContrato.CssClass = "_blo"
            bus_tercero_servicio.CssClass = "_blo"

        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            'MOSTRAR CONTROLES EXTRA DE BÚSQUEDA
            s_limpiarControles()
            ' Fields are cleared before the range boxes appear, because f_str_obtenerFiltro turns
            ' every non-empty field into a criterion. Without this, values from the last loaded
            ' record would silently become search filters.
            s_mostrarControlesBusqueda()

            'inicio:problema 0004330: [SEGUIMIENTO] No hay template de formulario de solo lectura en desarrollo de modulo 
            s_quitarPropiedadesEdicion()
            'fin:problema 0004330: [SEGUIMIENTO] No hay template de formulario de solo lectura en desarrollo de modulo 

            'ESTILOS CAJAS DE TEXTO

            txt_contrato.CssClass = "txt_formulario_bus"
            txt_contrato_codigo.CssClass = "txt_formulario_bus"
            txt_numero.CssClass = "txt_formulario_bus"
            txt_totalContrato.CssClass = "txt_precio_bus"
            txt_presupuesto.CssClass = "txt_precio_bus"
            fec_fechaInicio_ff.CssClass = "txt_fecha_bus"
            fec_fechaInicio_ff.CssClassHora = "txt_hora_bus"
            fec_fechaFin_ff.CssClass = "txt_fecha_bus"
            fec_fechaFin_ff.CssClassHora = "txt_hora_bus"
            txt_diasCumplimiento.CssClass = "txt_entero_bus"
            txt_condiciones.CssClass = "txt_formulario_bus"

            'ESTILOS CONTROLES EXTERNOS

            bus_periodoContrato.CssClass = "_bus"
            bus_tercero.CssClass = "_bus"
            bus_tipoContrato.CssClass = "_bus"
            bus_tercero_servicio.CssClass = "_bus"


            ' Dates are optional in search, so an empty date adds no criterion and does not block
            ' the search button through validation.
            fec_fechaInicio_ff.a_bln_obligatorio = False
            fec_fechaFin_ff.a_bln_obligatorio = False


        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            'LOS CONTROLES SON EDITABLES

            s_ocultarControlesBusqueda()

            'inicio:problema 0004330: [SEGUIMIENTO] No hay template de formulario de solo lectura en desarrollo de modulo 
            s_controlesEdicion()
            'fin:problema 0004330: [SEGUIMIENTO] No hay template de formulario de solo lectura en desarrollo de modulo 

            'ESTILOS CAJAS DE TEXTO

            txt_contrato.CssClass = "txt_formulario"
            txt_contrato_codigo.CssClass = "txt_formulario"
            txt_numero.CssClass = "txt_formulario"
            txt_totalContrato.CssClass = "txt_precio"
            txt_presupuesto.CssClass = "txt_precio"
            fec_fechaInicio_ff.CssClass = "txt_fecha"
            fec_fechaInicio_ff.CssClassHora = "txt_hora"
            fec_fechaFin_ff.CssClass = "txt_fecha"
            fec_fechaFin_ff.CssClassHora = "txt_hora"
            txt_diasCumplimiento.CssClass = "txt_entero"
            txt_condiciones.CssClass = "txt_formulario"

            'ESTILOS CONTROLES EXTERNOS

            bus_periodoContrato.CssClass = ""
            bus_tercero.CssClass = ""
            bus_tipoContrato.CssClass = ""
            bus_tercero_servicio.CssClass = ""

            'OBLIGATORIEDAD DE CONTROLES AUXILIARES

            fec_fechaInicio_ff.a_bln_obligatorio = True
            ' The dates join validation group "form", the same group s_controlesEdicion gives the
            ' three required lookups, so a single group check covers every required field.
            fec_fechaInicio_ff.a_str_grupoValidacion = "form"
            fec_fechaFin_ff.a_bln_obligatorio = True
            fec_fechaFin_ff.a_str_grupoValidacion = "form"
        End If
    End Sub

    ''' <summary>
    ''' Resets every main field and lookup. The upper-bound boxes with the _bus suffix are not
    ''' touched here, so they keep their values until hidden or edited.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()

        'LIMPIAR CONTROLES DEL FORMULARIO
        Me.txt_contrato.Text = ""
        Me.txt_contrato_codigo.Text = ""
        Me.txt_numero.Text = ""
        Me.txt_totalContrato.Text = ""
        Me.txt_presupuesto.Text = ""
        Me.fec_fechaInicio_ff.FechaSeleccionada = Nothing
        Me.fec_fechaFin_ff.FechaSeleccionada = Nothing
        Me.txt_diasCumplimiento.Text = ""
        Me.txt_condiciones.Texto = ""
        Me.bus_periodoContrato.s_limpiar()
        Me.bus_tercero.s_limpiar()
        Me.bus_tipoContrato.s_limpiar()
        Me.bus_tercero_servicio.s_limpiar()

    End Sub

    ''' <summary>
    ''' After the base focus call, client focus goes to the first field, txt_contrato, by its
    ''' rendered client id.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()
        Me.SetFocus(Me.txt_contrato.ClientID)
    End Sub

    ''' <summary>
    ''' Ids of zero or less return immediately and leave the form as it was. Otherwise the record is
    ''' read with the current user, its id and uid are stored on the base, editability is checked by
    ''' uid against table "cnt_contrato", fields are filled, and the form state is chosen. The state
    ''' is set here, but s_cambiarEstadoControles is not called.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        'CARGA LOS DATOS DEL REGISTRO SELECCIONADO EN LA REJILLA EN EL FORMULARIO
        If Not p_int_idRegistro > 0 Then Exit Sub
        Dim reg As New cnt_contrato(p_int_idRegistro, f_int_usuarioActual)
        'ESTABLECER VALOR ID
        Me.a_int_idRegistroSeleccionado = p_int_idRegistro
        'ESTABLECER VALOR UID
        Me.a_str_uid = reg.f_str_getUid()

        ' The result decides two things below: whether lookups are bound by id or only show stored
        ' text, and whether the form may leave view-only state.
        m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "cnt_contrato")


        'ENLACE TABLAS PARA AUDITORIA
        If Not m_bol_registroEditable Then reg.f_str_enlazarAuxiliares()

        Me.txt_contrato.Text = reg.a_str_contrato
        Me.txt_contrato_codigo.Text = reg.a_str_contrato_codigo
        Me.txt_numero.Text = reg.a_str_numero
        ' "{0:F}" formats with the current culture and its default decimal digits. For example,
        ' 1234.5 shows as "1234,50" under a comma culture, which CDbl in s_guardarFormulario reads
        ' back under the same culture.
        Me.txt_totalContrato.Text = String.Format("{0:F}", reg.a_dbl_totalContrato)
        Me.txt_presupuesto.Text = String.Format("{0:F}", reg.a_dbl_presupuesto)
        Me.fec_fechaInicio_ff.FechaSeleccionada = reg.a_dat_fechaInicio_ff
        Me.fec_fechaFin_ff.FechaSeleccionada = reg.a_dat_fechaFin_ff
        ' The Integer is turned into text by Visual Basic's implicit conversion, so 0 shows as "0"
        ' rather than an empty box.
        Me.txt_diasCumplimiento.Text = reg.a_int_diasCumplimiento
        Me.txt_condiciones.Texto = reg.a_str_condiciones
        ' Editable records give each lookup its id and clear its text so it displays from its own
        ' data. Locked records only get the stored auxiliary text loaded by
        ' f_str_enlazarAuxiliares, and no id is assigned.
        If m_bol_registroEditable Then
            Me.bus_periodoContrato.ValorSeleccionado = reg.a_int_id_periodoContrato
            Me.bus_periodoContrato.a_str_texto = ""
        Else
            Me.bus_periodoContrato.a_str_texto = reg.a_str_periodoContrato_aux
        End If
        If m_bol_registroEditable Then
            Me.bus_tercero.ValorSeleccionado = reg.a_int_id_tercero
            Me.bus_tercero.a_str_texto = ""
        Else
            Me.bus_tercero.a_str_texto = reg.a_str_tercero_aux
        End If
        If m_bol_registroEditable Then
            Me.bus_tipoContrato.ValorSeleccionado = reg.a_int_id_tipoContrato
            Me.bus_tipoContrato.a_str_texto = ""
        Else
            Me.bus_tipoContrato.a_str_texto = reg.a_str_tipoContrato_aux
        End If
        If m_bol_registroEditable Then
            Me.bus_tercero_servicio.ValorSeleccionado = reg.a_int_id_tercero_servicio
            Me.bus_tercero_servicio.a_str_texto = ""
        Else
            Me.bus_tercero_servicio.a_str_texto = reg.a_str_tercero_servicio_aux
        End If

        'verificar si el registro es editable
        If (m_bol_registroEditable) Then
            If (a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear) Then
                a_enu_estadoFormulario = enu_estadoFormulario.nuevo
            ElseIf (a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar) Then
                a_enu_estadoFormulario = enu_estadoFormulario.nuevo
            Else
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
        Else
            a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
        End If

    End Sub

    ''' <summary>
    ''' Starts from the record with the selected id, where 0 means a new record, and copies the
    ''' fields into it. An end date not after the start date stops with a message and no save.
    ''' Otherwise the record is inserted or updated, a duplicate also copies its intermediate-table
    ''' rows, and any error string becomes an exception.
    ''' </summary>
    Public Sub s_guardarFormulario()

        'GUARDAR FORMULARIO

        Dim reg As New cnt_contrato(a_int_idRegistroSeleccionado, f_int_usuarioActual)
        Dim str_error As String = ""
        reg.a_str_contrato = txt_contrato.Text
        reg.a_str_contrato_codigo = txt_contrato_codigo.Text
        reg.a_str_numero = txt_numero.Text
        ' An empty box stores 0. CDbl parses under the current culture, so "1234,5" gives 1234.5
        ' in a comma culture; text that is not a number makes CDbl throw InvalidCastException.
        If (txt_totalContrato.Text <> "") Then
            reg.a_dbl_totalContrato = CDbl(txt_totalContrato.Text)
        Else
            reg.a_dbl_totalContrato = 0
        End If
        If (txt_presupuesto.Text <> "") Then
            reg.a_dbl_presupuesto = CDbl(txt_presupuesto.Text)
        Else
            reg.a_dbl_presupuesto = 0
        End If
        ' A date is copied only when the picker has text. An empty picker leaves the value the
        ' record already had: the stored date on an update, or whatever the constructor set for a
        ' new record.
        If fec_fechaInicio_ff.Texto <> "" Then
            reg.a_dat_fechaInicio_ff = fec_fechaInicio_ff.FechaSeleccionada
        End If
        If fec_fechaFin_ff.Texto <> "" Then
            reg.a_dat_fechaFin_ff = fec_fechaFin_ff.FechaSeleccionada
        End If
        lbl_mensaje.Text = ""
        ' Equal dates are rejected too, since the check is "less than or equal". When it fails,
        ' nothing below runs, so there is no save, no exception, and lbl_mensaje holds the
        ' fechaInvalida text.
        If reg.a_dat_fechaFin_ff <= reg.a_dat_fechaInicio_ff Then
            lbl_mensaje.Text = f_str_textoDesdeArchivoRecurso("res_mensajes", "fechaInvalida")
        Else

            If (Me.txt_diasCumplimiento.Text <> "") Then
                ' An empty box stores 0; otherwise CInt converts the text and throws if it is not
                ' numeric.
                reg.a_int_diasCumplimiento = CInt(txt_diasCumplimiento.Text)
            Else
                reg.a_int_diasCumplimiento = 0
            End If
            reg.a_str_condiciones = txt_condiciones.Texto
            ' A value of -1 means nothing is selected in the lookup, so the record keeps its
            ' current period. The same rule applies to the client and contract-type lookups below.
            If Me.bus_periodoContrato.ValorSeleccionado <> -1 Then
                reg.a_int_id_periodoContrato = Me.bus_periodoContrato.ValorSeleccionado
            End If

            If Me.bus_tercero.ValorSeleccionado <> -1 Then
                reg.a_int_id_tercero = Me.bus_tercero.ValorSeleccionado

            End If

            If Me.bus_tipoContrato.ValorSeleccionado <> -1 Then
                reg.a_int_id_tipoContrato = Me.bus_tipoContrato.ValorSeleccionado
            End If
            ' Reset to 0 first, so clearing the service lookup on an update removes the stored
            ' link. Only positive ids are copied, which differs from the -1 check used for the
            ' other lookups.
            reg.a_int_id_tercero_servicio = 0
            If Me.bus_tercero_servicio.ValorSeleccionado > 0 Then
                reg.a_int_id_tercero_servicio = Me.bus_tercero_servicio.ValorSeleccionado
                ' A non-empty result from Tercero.f_str_validarContacto is appended to lbl_mensaje
                ' after the nuevoUsuario caption. An empty result adds nothing, and the save
                ' continues either way.
                Dim str_resultadoContacto As String = Tercero.f_str_validarContacto(reg.a_int_id_tercero_servicio, f_str_empresaActual("ter_contacto"), f_str_licencia(True), f_int_usuarioActual())
                If str_resultadoContacto <> "" Then
                    lbl_mensaje.Text &= "<br/>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "nuevoUsuario") & ": " & str_resultadoContacto
                End If
            End If


            ' Id 0 means insert. In duplicate state, intermediate rows are copied from
            ' a_int_idRegistroDuplicar to the new id, but only when the insert returned no error,
            ' so a failed insert never leaves copied rows under an unknown id.
            If Me.a_int_idRegistroSeleccionado = 0 Then
                str_error = reg.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)
                If str_error = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                    str_error = f_str_duplicarRegistroEnIntermedias("cnt_contrato", a_int_idRegistroDuplicar, reg.a_int_id,
                                                        f_int_usuarioActual(), f_str_empresaActual("cnt_contrato"), f_str_licencia(True))
                End If
            Else
                str_error = reg.f_strActualizar(Nothing)
            End If
            ' Any non-empty error becomes an exception prefixed by the errorGuardar resource. It
            ' propagates out of imbGuardar_Click before the grid event is raised.
            If str_error <> "" Then
                Throw New Exception(Resources.res_mensajes.errorGuardar & str_error)
            Else
                ' After an insert the new id differs from the stored 0, so the id is saved for
                ' later updates and the controls are refreshed. Updates keep the same id and skip
                ' this step.
                If (Me.a_int_idRegistroSeleccionado <> reg.a_int_id) Then
                    Me.a_int_idRegistroSeleccionado = reg.a_int_id
                    Me.s_cambiarEstadoControles()
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Starts from "1=1" so each criterion can simply be appended with " and ". Text fields match
    ''' by containment, numeric and date fields use the main box as lower bound and the _bus box as
    ''' upper bound, and lookups match exactly unless they are -1. For example, contrato "ab" with
    ''' totalContrato 100 gives "1=1 and [contrato] like '%ab%' and [totalContrato] &gt;= 100".
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        Dim str_filtro As String = "1=1"

        If Me.txt_contrato.Text <> "" Then
            str_filtro &= " and [contrato] like '%" & f_str_textoFiltro(Me.txt_contrato.Text) & "%'"
        End If
        If Me.txt_contrato_codigo.Text <> "" Then
            str_filtro &= " and [contrato_codigo] like '%" & f_str_textoFiltro(Me.txt_contrato_codigo.Text) & "%'"
        End If
        If Me.txt_numero.Text <> "" Then
            str_filtro &= " and [numero] like '%" & f_str_textoFiltro(Me.txt_numero.Text) & "%'"
        End If
        If Me.txt_totalContrato.Text <> "" Then
            str_filtro &= " and [totalContrato] >= " & f_str_numeroFiltro(Me.txt_totalContrato.Text)
        End If
        If Me.txt_totalContrato_bus.Text <> "" Then
            str_filtro &= " and [totalContrato] <= " & f_str_numeroFiltro(Me.txt_totalContrato_bus.Text)
        End If
        If Me.txt_presupuesto.Text <> "" Then
            str_filtro &= " and [presupuesto] >= " & f_str_numeroFiltro(Me.txt_presupuesto.Text)
        End If
        If Me.txt_presupuesto_bus.Text <> "" Then
            str_filtro &= " and [presupuesto] <= " & f_str_numeroFiltro(Me.txt_presupuesto_bus.Text)
        End If
        If Me.fec_fechaInicio_ff.Texto <> "" Then
            ' The date is written as day/month/year text, and SQL Server style 103 reads it back
            ' in that same order into a smalldatetime. Only the date part is sent.
            str_filtro &= " and [fechaInicio_ff] >= convert(smalldatetime, '" & Format(Me.fec_fechaInicio_ff.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If Me.fec_fechaInicio_ff_bus.Texto <> "" Then
            str_filtro &= " and [fechaInicio_ff] <= convert(smalldatetime, '" & Format(Me.fec_fechaInicio_ff_bus.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If Me.fec_fechaFin_ff.Texto <> "" Then
            str_filtro &= " and [fechaFin_ff] >= convert(smalldatetime, '" & Format(Me.fec_fechaFin_ff.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If Me.fec_fechaFin_ff_bus.Texto <> "" Then
            str_filtro &= " and [fechaFin_ff] <= convert(smalldatetime, '" & Format(Me.fec_fechaFin_ff_bus.FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If Me.txt_diasCumplimiento.Text <> "" Then
            str_filtro &= " and [diasCumplimiento] >= " & f_str_numeroFiltro(Me.txt_diasCumplimiento.Text)
        End If
        If Me.txt_diasCumplimiento_bus.Text <> "" Then
            str_filtro &= " and [diasCumplimiento] <= " & f_str_numeroFiltro(Me.txt_diasCumplimiento_bus.Text)
        End If
        If Me.txt_condiciones.Texto <> "" Then
            str_filtro &= " and [condiciones] like '%" & f_str_textoFiltro(Me.txt_condiciones.Texto) & "%'"
        End If
        If Me.bus_periodoContrato.ValorSeleccionado <> -1 Then
            ' Lookup ids are integers appended as they are; -1 marks "no selection" and adds no
            ' criterion.
            str_filtro &= " and [id_periodoContrato] =" & bus_periodoContrato.ValorSeleccionado
        End If
        If Me.bus_tercero.ValorSeleccionado <> -1 Then
            str_filtro &= " and [id_tercero] =" & bus_tercero.ValorSeleccionado
        End If
        If Me.bus_tipoContrato.ValorSeleccionado <> -1 Then
            str_filtro &= " and [id_tipoContrato] =" & bus_tipoContrato.ValorSeleccionado
        End If
        If Me.bus_tercero_servicio.ValorSeleccionado <> -1 Then
            str_filtro &= " and [id_tercero_servicio] =" & bus_tercero_servicio.ValorSeleccionado
        End If


        Return str_filtro
    End Function

    ''' <summary>
    ''' Doubling each single quote keeps user text inside the quoted SQL literal; for example,
    ''' l'acte becomes l''acte. An empty input returns an empty string.
    ''' </summary>
    Private Function f_str_textoFiltro(ByVal p_str_texto As String) As String
        'ESCAPAR COMILLAS PARA EL LITERAL SQL
        Return p_str_texto.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Parses under the current culture and writes the number back in invariant form, so the
    ''' decimal separator is always "." in the filter; for example, "1.234,5" under a comma culture
    ''' gives "1234.5". Unparseable text becomes NULL, and a comparison with NULL matches no rows in
    ''' SQL, so the search returns nothing.
    ''' </summary>
    Private Function f_str_numeroFiltro(ByVal p_str_numero As String) As String
        'SOLO SE ADMITEN VALORES NUMERICOS EN EL FILTRO
        Dim dbl_numero As Double
        If Double.TryParse(p_str_numero, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, dbl_numero) Then
            Return dbl_numero.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Plain text boxes get click and focus handlers that call s_mostrarBocadillo with their
    ''' res_campoAyuda text, and blur and keypress handlers that hide tbl_bocadillo. Date, memo and
    ''' lookup controls take the help text through their own properties instead.
    ''' </summary>
    Private Sub establecerToolTipAyuda()


        Me.txt_contrato.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_contrato") & "')")
        Me.txt_contrato.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_contrato") & "')")
        Me.txt_contrato.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_contrato.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_contrato_codigo.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_contrato_codigo") & "')")
        Me.txt_contrato_codigo.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_contrato_codigo") & "')")
        Me.txt_contrato_codigo.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_contrato_codigo.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_numero.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_numero") & "')")
        Me.txt_numero.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_numero") & "')")
        Me.txt_numero.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_numero.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_totalContrato.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_totalcontrato") & "')")
        Me.txt_totalContrato.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_totalcontrato") & "')")
        Me.txt_totalContrato.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        ' Adding onkeypress replaces any handler already stored under that key, including the
        ' pulsaNumero script that s_inicializarControles may attach to txt_totalContrato and
        ' txt_presupuesto.
        Me.txt_totalContrato.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_presupuesto.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_presupuesto") & "')")
        Me.txt_presupuesto.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_presupuesto") & "')")
        Me.txt_presupuesto.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_presupuesto.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        Me.fec_fechaInicio_ff.TextoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_fechainicio_ff")
        Me.fec_fechaFin_ff.TextoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_fechafin_ff")
        Me.txt_diasCumplimiento.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_diascumplimiento") & "')")
        Me.txt_diasCumplimiento.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_diascumplimiento") & "')")
        Me.txt_diasCumplimiento.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_diasCumplimiento.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        Me.txt_condiciones.TextoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_condiciones")
        Me.bus_periodoContrato.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_id_periodocontrato")
        Me.bus_tercero.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_id_tercero")
        Me.bus_tipoContrato.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_id_tipocontrato")
        Me.bus_tercero_servicio.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "cnt_contrato_id_tercero_servicio")
    End Sub

    Private Sub quitarToolTipAyuda()

        ' The startup script hides any popup already on screen as soon as the partial postback
        ' completes, because blanking the handlers below only affects future clicks.
        ScriptManager.RegisterStartupScript(Page, Page.GetType(), "borrado", "javascript:ocultar_bocadillo();", True)

        ' Only onclick and onfocus are blanked; the blur and keypress handlers set by
        ' establecerToolTipAyuda stay, and they only hide the popup.
        Me.txt_contrato.Attributes.Add("onclick", "")
        Me.txt_contrato.Attributes.Add("onfocus", "")
        Me.txt_contrato_codigo.Attributes.Add("onclick", "")
        Me.txt_contrato_codigo.Attributes.Add("onfocus", "")
        Me.txt_numero.Attributes.Add("onclick", "")
        Me.txt_numero.Attributes.Add("onfocus", "")
        Me.txt_totalContrato.Attributes.Add("onclick", "")
        Me.txt_totalContrato.Attributes.Add("onfocus", "")
        Me.txt_presupuesto.Attributes.Add("onclick", "")
        Me.txt_presupuesto.Attributes.Add("onfocus", "")
        Me.fec_fechaInicio_ff.TextoBocadillo = ""
        Me.fec_fechaFin_ff.TextoBocadillo = ""
        Me.txt_diasCumplimiento.Attributes.Add("onclick", "")
        Me.txt_diasCumplimiento.Attributes.Add("onfocus", "")
        Me.txt_condiciones.TextoBocadillo = ""
        Me.bus_periodoContrato.textoBocadillo = ""
        Me.bus_tercero.textoBocadillo = ""
        Me.bus_tipoContrato.textoBocadillo = ""
        Me.bus_tercero_servicio.textoBocadillo = ""
    End Sub

    ''' <summary>
    ''' Shows the "desde"/"a" captions from res_controles and the upper-bound controls for the three
    ''' numeric fields and the two dates. Only search state calls this, and f_str_obtenerFiltro
    ''' reads the _bus controls as the "&lt;=" bounds.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()

        'MUESTRA LOS CONTROLES ADICIONALES PARA BÚSQUEDA
        Me.lbl_totalContrato_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        Me.lbl_totalContrato_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        Me.lbl_totalContrato_busDesde.Visible = True
        Me.lbl_totalContrato_busA.Visible = True
        Me.txt_totalContrato_bus.Visible = True
        Me.lbl_presupuesto_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        Me.lbl_presupuesto_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        Me.lbl_presupuesto_busDesde.Visible = True
        Me.lbl_presupuesto_busA.Visible = True
        Me.txt_presupuesto_bus.Visible = True
        Me.lbl_fechaInicio_ff_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        Me.lbl_fechaInicio_ff_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        Me.lbl_fechaInicio_ff_busDesde.Visible = True
        Me.lbl_fechaInicio_ff_busA.Visible = True
        Me.fec_fechaInicio_ff_bus.Visible = True
        Me.lbl_fechaFin_ff_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        Me.lbl_fechaFin_ff_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        Me.lbl_fechaFin_ff_busDesde.Visible = True
        Me.lbl_fechaFin_ff_busA.Visible = True
        Me.fec_fechaFin_ff_bus.Visible = True
        Me.lbl_diasCumplimiento_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        Me.lbl_diasCumplimiento_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        Me.lbl_diasCumplimiento_busDesde.Visible = True
        Me.lbl_diasCumplimiento_busA.Visible = True
        Me.txt_diasCumplimiento_bus.Visible = True
    End Sub

    ''' <summary>
    ''' Hides every range control that s_mostrarControlesBusqueda shows; view and edit states call
    ''' it so that only single values appear.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()
        Me.lbl_totalContrato_busDesde.Visible = False
        Me.lbl_totalContrato_busA.Visible = False
        Me.txt_totalContrato_bus.Visible = False
        Me.lbl_presupuesto_busDesde.Visible = False
        Me.lbl_presupuesto_busA.Visible = False
        Me.txt_presupuesto_bus.Visible = False
        Me.lbl_fechaInicio_ff_busDesde.Visible = False
        Me.lbl_fechaInicio_ff_busA.Visible = False
        Me.fec_fechaInicio_ff_bus.Visible = False
        Me.lbl_fechaFin_ff_busDesde.Visible = False
        Me.lbl_fechaFin_ff_busA.Visible = False
        Me.fec_fechaFin_ff_bus.Visible = False
        Me.lbl_diasCumplimiento_busDesde.Visible = False
        Me.lbl_diasCumplimiento_busA.Visible = False
        Me.txt_diasCumplimiento_bus.Visible = False
    End Sub

    ''' <summary>
    ''' Makes the period, client and contract-type lookups required in validation group "form" and
    ''' binds each one's data. The service lookup is not included, so it stays optional, which
    ''' matches s_guardarFormulario treating it as optional with 0.
    ''' </summary>
    Private Sub s_controlesEdicion()
        'ESTABLECER PROPIEDAD GRUPO

        Me.bus_periodoContrato.a_str_grupoValidacion = "form"
        Me.bus_periodoContrato.a_bln_obligatorio = True
        Me.bus_periodoContrato.s_enlazar()

        Me.bus_tercero.a_str_grupoValidacion = "form"
        Me.bus_tercero.a_bln_obligatorio = True
        Me.bus_tercero.s_enlazar()

        Me.bus_tipoContrato.a_str_grupoValidacion = "form"
        Me.bus_tipoContrato.a_bln_obligatorio = True
        Me.bus_tipoContrato.s_enlazar()

    End Sub

    ''' <summary>
    ''' Only the required flag is cleared on the same three lookups; their validation group and
    ''' bound data stay as s_controlesEdicion left them.
    ''' </summary>
    Private Sub s_quitarPropiedadesEdicion()
        'PONER CONTROLES NO MODIFICABLES EN LA INTERFAZ

        Me.bus_periodoContrato.a_bln_obligatorio = False

        Me.bus_tercero.a_bln_obligatorio = False

        Me.bus_tipoContrato.a_bln_obligatorio = False

    End Sub

#End Region

End Class
