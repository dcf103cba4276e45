' Drives the rental document form in three modes chosen by a_enu_estadoFormulario from the base
' class: search (busqueda), view (visualizacion), and entry (nuevo or duplicar). Page_Load
' initialises once through s_inicializarControles, which applies company configuration for labels,
' required flags and hidden fields, while s_cambiarEstadoControles restyles the controls for each
' mode. The save button either raises ActualizaGrilla with the WHERE fragment from
' f_str_obtenerFiltro, or checks the equipment of a linked type 2 document and calls
' s_guardarFormulario. That method inserts or updates a doc_documento_alquiler and then links the
' equipment. Query-string values id, src and st preload a record, a parent document and a subtype.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports samm_logica
Imports capadatos.Quavavan
Imports capadatos.samm_datos
Imports samm_web
Partial Class controles_doc_documento_alquiler
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set by s_enlazar from Aplicacion.f_bol_registroEditable for the loaded record's uid. When
    ''' False, the search boxes show the stored text instead of ids, and the form is forced into
    ''' view mode.
    ''' </summary>
    Dim m_bol_registroEditable As Boolean
    ''' <summary>
    ''' True while the form is in search mode. s_inicializarControles and s_enlazar read it so that,
    ''' when searching, the client box also offers prospects whatever the PermitirServicioProspecto
    ''' setting says.
    ''' </summary>
    Dim m_bol_buscar As Boolean = False
    ''' <summary>
    ''' Exposes the current request's profile and, below, its application instance, both taken from
    ''' Context.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get

            Return Context.Profile
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Registered on every request, postbacks included, so restaurar_enter runs again with the
        ' save button's client id after each round trip.
        ScriptManager.RegisterStartupScript(Me.Page, Me.GetType, "JavaScript", "javascript:restaurar_enter('" + imbGuardar.ClientID + "');", True)
        ' The copy of the main date stays in the page but is hidden through a CSS class on its
        ' inner dv_fecha element. When duplicating, it receives a copy of fec_fecha_fh, and its
        ' text box id is passed to recalcularFechaLimite.
        ScriptManager.RegisterStartupScript(Me.Page, Page.GetType(), "noVisibleFechaCopia", "document.getElementById('" & CType(fec_fecha_fhCopia.FindControl("dv_fecha"), HtmlGenericControl).ClientID & "').setAttribute('class', 'fec_fecha_fhCopiaOcultar');", True)

        ' Only on the first request. Re-running s_inicializarControles on a postback would reapply
        ' defaults and prefilled values over what the user entered.
        If Not IsPostBack Then
            ' The application version is appended as a query string, so each version produces a
            ' different script URL.
            ScriptManager.RegisterClientScriptInclude(Me.Page, GetType(Page), "Documentos", "../../js/Documento/Documentos.js?" & Aplicacion.f_str_version())
            ScriptManager.RegisterClientScriptInclude(Me.Page, GetType(Page), "Envio", "../../js/Documento/EnvioCorreos.js?" & Aplicacion.f_str_version())
            ' The priority strategies are published to the client before the controls are
            ' initialised.
            s_estrategiaDocumento()
            s_inicializarControles()
        End If
    End Sub
    ''' <summary>
    ''' In search mode the button searches instead of saving: the parent receives ActualizaGrilla
    ''' with the filter text as its command argument. Otherwise the equipment check runs first, then
    ''' the save. The grid and the master page's upp_barra panel are refreshed only when lbl_mensaje
    ''' is still empty after saving.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles imbGuardar.Click
        lbl_men.Text = ""
        ' Collects the refusal text; an empty string means the save may proceed.
        Dim str_mensajeError As String = ""
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then

            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))
        Else
            ' Before saving, the equipment of a linked document of type 2 must not already be
            ' in another rental (a non-zero result other than this one). If it is, the save is
            ' refused and the serial is shown.
            If Me.bus_documento.ValorSeleccionado > 0 And str_mensajeError = "" Then
                Dim intDoc As New doc_documento(bus_documento.ValorSeleccionado)
                If intDoc.a_int_id_tipodocumento = 2 Then
                    ' f_dtt_equipoParaAfiliar rebuilds a one-row table from the doc_documento_ot
                    ' behind bus_documento on every call. An id_equipo of 0 means that document
                    ' carries no equipment, so no check is made.
                    If f_dtt_equipoParaAfiliar().Rows(0).Item("id_equipo") <> 0 Then
                        Dim int_alquiler As Integer = samm_logica.Equipo.f_int_alquilerDelEquipo(CType(f_dtt_equipoParaAfiliar().Rows(0).Item("id_equipo"), Integer), f_str_empresaActual("equ_detalleAlquiler"))
                        ' Comparing with a_int_idRegistroSeleccionado lets a rental that already
                        ' holds the equipment be saved again. For a new record that id is 0, so
                        ' any non-zero result blocks the save.
                        If int_alquiler <> 0 And int_alquiler <> Me.a_int_idRegistroSeleccionado Then
                            Dim intEquipo As New equ_equipo(CType(f_dtt_equipoParaAfiliar().Rows(0).Item("id_equipo"), Integer), f_int_usuarioActual)
                            ' The message is built from the refusal resource text, '. ', the
                            ' serial label resource, ': ' and the equipment's serial.
                            str_mensajeError = f_str_textoDesdeArchivoRecurso("res_mensajes", "equipoNoDisponibleAlquiler") & ". " & f_str_textoDesdeArchivoRecurso("res_metadata", "equ_equipo_equipo_serial") & ": " & intEquipo.a_str_equipo_serial
                        End If
                    End If
                End If
            End If

            If str_mensajeError = "" Then
                ' s_guardarFormulario throws on a persistence error, which leaves this handler
                ' without refreshing anything. A refused future date instead returns normally with
                ' the reason in lbl_mensaje.
                s_guardarFormulario()
                Dim i_str_campo As String = lbl_mensaje.Text
                ' After a new record is created, lbl_mensaje also receives any text from
                ' s_accionesAlCrearDocumento or the quotation configuration, and that text
                ' likewise suppresses the grid refresh.
                If i_str_campo = "" Then
                    OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
                    ' upp_barra is looked up on the master page and must exist there, or the
                    ' Update call fails.
                    CType(Me.Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
                End If
            Else
                Me.lbl_men.Text = str_mensajeError
            End If

        End If
    End Sub

    ''' <summary>
    ''' Toggling the help check box adds or removes the help bubbles on the form fields.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form for a fresh entry or search. Order matters: camposRequeridosObligatorios
    ''' first sets the required flags and label classes. s_ocultarSeleccionados then hides
    ''' configured fields, relaxes their rules and reads a label class set earlier. Finally the
    ''' commitment date and priority are made required again. It also reads the src and id query
    ''' strings to preload a parent document or a record.
    ''' </summary>
    Sub s_inicializarControles()


        camposRequeridosObligatorios()
        lbl_fecha_fh.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_fecha_fh")
        lbl_fechaLimite_fh.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_fechalimite_fh")
        lbl_estados.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "doc_estadotipodocumento_estadotipodocumento")
        lbl_alquiler.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_alquiler")
        lbl_alquiler_codigo.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_alquiler_codigo")
        lbl_id_documento.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_id_documento")
        lbl_id_tercero.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "ter_tercero_tercero_cliente")
        lbl_fechaCompromiso_ff.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_fechacompromiso_ff")
        lbl_fechaFin_ff.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_fechafin_ff")
        lbl_mesVencido.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_tipofactura")
        lbl_observaciones.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_observaciones")
        lbl_id_subtipoDocumento.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_id_subtipodocumento")
        lbl_usuarioAsignado.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "gas_gasto_id_usuario_asignado")
        ' Only users with active = 1 and habilitado = 1 are offered: their ids become a temporary
        ' ' id in (...)' filter on bus_usuarioAsignado. With no such users, the filter is left as
        ' it was and the box is not rebound.
        Dim i_dtt_usuarios As DataTable = seg_usuario.f_dttseg_usuarios(" active = 1 and  habilitado = 1", " id", "", f_str_empresaActual())
        If i_dtt_usuarios.Rows.Count > 0 Then
            bus_usuarioAsignado.a_str_filtroTemporal = " id in (" & samm_logica.Miscelanea.f_str_campoToComas(i_dtt_usuarios, "id", ",") & ")"
            bus_usuarioAsignado.s_enlazar()
        End If
        lbl_id_prioridadDocumento.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_id_prioridaddocumento")
        ' Subtypes are limited to those of the rental document type through the filter helper.
        bus_subtipoDocumento.a_str_filtros = f_str_obtenerFiltroDocumento(enu_tipoDocumento.alquiler)
        bus_subtipoDocumento.s_enlazar()
        Dim dtt_configuracionProspecto As DataTable = gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'PermitirServicioProspecto'", "eid", "id, config,valor", f_str_empresaActual())
        ' Rows(0) is read without a count check. The PermitirServicioProspecto configuration row
        ' must exist for the company, or this line throws.
        Dim str_configuracionProspecto As String = dtt_configuracionProspecto.Rows(0).Item("valor").ToString
        ' Clients only when the setting is non-empty, contains 'False' and the form is not
        ' searching. An empty setting, any value without 'False', or search mode also admits
        ' prospects.
        If Not str_configuracionProspecto = "" And str_configuracionProspecto.Contains("False") And Not m_bol_buscar Then
            Me.bus_tercero.a_str_filtros = "(esCliente=1)"
        Else
            Me.bus_tercero.a_str_filtros = "(esCliente=1 or esProspecto=1)"
        End If

        ' dttSubtipo only tells whether any rental subtype exists; it is checked below when
        ' choosing the default subtype.
        Dim dttSubtipo As DataTable = doc_subtipoDocumento.f_dttdoc_subtipoDocumentos("id_tipodocumento=" & enu_tipoDocumento.alquiler, "", "top 1 id", "")
        ' The billing drop-down is filled once and its items persist across calls, so they are not
        ' added twice. Its values are '' for the prompt, '1' for the equ_alquiler_mesvencido text
        ' and '0' for equ_alquiler_mesanticipado. s_guardarFormulario stores True only for '1'.
        If drp_mesVencido.Items.Count = 0 Then

            Dim list As New ListItem(f_str_textoDesdeArchivoRecurso("res_controles", "seleccione"), "")
            Me.drp_mesVencido.Items.Add(list)
            list = New ListItem(f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "equ_alquiler_mesvencido"), "1")
            Me.drp_mesVencido.Items.Add(list)
            list = New ListItem(f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "equ_alquiler_mesanticipado"), "0")
            Me.drp_mesVencido.Items.Add(list)


        End If
        Me.vlsFormulario.HeaderText = f_str_textoDesdeArchivoRecurso("res_mensajes", "camposObligatorios")

        txt_prefijo.Style("text-align") = "right"
        ' A src query value is the id of a parent document this rental starts from; CInt throws on
        ' non-numeric text. The parent's client is always copied. If no rental yet points at that
        ' document, more is copied: type 2 through s_seleccionarOT and quotations through
        ' s_seleccionarCOT. s_cargardatospadre then copies its dates and priority in every case.
        If Not Request.QueryString("src") = "" Then
            Dim i_dtt_ordenTrabajo As DataTable
            i_dtt_ordenTrabajo = doc_documento_alquiler.f_dttdoc_documento_alquileres("[doc_documento_alquiler_id_documento]=" & CInt(Request.QueryString("src")), "", "id", f_str_empresaActual("equ_alquiler"))


            Dim objdocumento As New doc_documento(CInt(Request.QueryString("src")), -1)
            bus_tercero.ValorSeleccionado = objdocumento.a_int_id_tercero_cliente
            bus_tercero.s_enlazar()
            If i_dtt_ordenTrabajo.Rows.Count = 0 Then
                If objdocumento.a_int_id_tipodocumento = 2 Then
                    s_seleccionarOT(objdocumento.a_int_id)
                ElseIf objdocumento.a_int_id_tipodocumento = enu_tipoDocumento.cotizacion Then
                    s_seleccionarCOT(objdocumento.a_int_id)
                End If
            End If
            s_cargardatospadre(objdocumento.a_int_id)

        Else
            ' Without src and with no record selected, the subtype starts from the page's default
            ' for rental documents.
            If Me.a_int_idRegistroSeleccionado = 0 Then

                bus_subtipoDocumento.ValorSeleccionado = CType(Page, FormularioDocumento).f_int_subtipoPredeterminado(enu_tipoDocumento.alquiler)
                If bus_subtipoDocumento.ValorSeleccionado <= 0 And dttSubtipo.Rows.Count > 0 Then
                    bus_subtipoDocumento.ValorSeleccionado = 0
                    If bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then
                        bus_subtipoDocumento.ValorSeleccionado = 0
                    End If
                End If
            End If
        End If
        ' The state selector lists only the states of the rental document type.
        bus_estados.a_str_filtros = "id_tipoDocumento=" & enu_tipoDocumento.alquiler
        s_ocultarSeleccionados()
        ' In search mode the subtype and priority stop pushing a prefix or limit hour into client
        ' fields, and the range controls are shown.
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            bus_subtipoDocumento.a_str_clientIDTxtPrefijo = ""
            bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = ""
            s_mostrarControlesBusqueda()
        End If

        ' A numeric id in the query string opens that record on first load; s_enlazar also
        ' switches the mode to entry or view.
        If Not IsPostBack And Not Request.QueryString("id") = "" Then
            s_enlazar(Request.QueryString("id"))
        End If
        ' These lines run after s_ocultarSeleccionados, so the commitment date and priority end up
        ' required even when the configuration hid them. s_quitarPropiedadesEdicion clears both
        ' again in view and search modes.
        Me.fec_fechaCompromiso_ff.a_bln_obligatorio = True
        bus_prioridadDocumento.a_bln_obligatorio = True

    End Sub

    ''' <summary>
    ''' Restyles the controls for the mode in a_enu_estadoFormulario after the base class has run.
    ''' View mode uses the *_blo classes and stops the priority and subtype postbacks. Search mode
    ''' clears the form and shows ranges with *_bus classes. New and duplicate enable editing,
    ''' validation and the limit-date calculation.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            s_quitarPropiedadesEdicion()
            fec_fecha_fh.CssClass = "txt_fecha_blo"
            fec_fecha_fh.CssClassHora = "txt_hora_blo"
            fec_fechaLimite_fh.CssClass = "txt_fecha_blo"
            fec_fechaLimite_fh.CssClassHora = "txt_hora_blo"
            txt_alquiler.CssClass = "txt_formulario_blo"
            txt_alquiler_codigo.CssClass = "txt_formulario_blo"
            bus_documento.CssClass = "_blo"
            bus_tercero.CssClass = "_blo"
            fec_fechaCompromiso_ff.CssClass = "txt_fecha_blo"
            fec_fechaCompromiso_ff.CssClassHora = "txt_hora_blo"
            fec_fechaFin_ff.CssClass = "txt_fecha_blo"
            fec_fechaFin_ff.CssClassHora = "txt_hora_blo"
            drp_mesVencido.CssClass = "drp_blo"
            txt_alquiler_numero.CssClass = "lbl_docResaltado"
            txt_prefijo.CssClass = "lbl_docResaltado"
            lbl_separador.CssClass = "lbl_docResaltado"
            txt_observaciones.CssClass = "txt_formulario_blo"
            bus_prioridadDocumento.a_bol_postBack = False
            bus_subtipoDocumento.a_bol_postBack = False
            bus_prioridadDocumento.CssClass = "_blo"
            bus_usuarioAsignado.CssClass = "_blo"
            bus_subtipoDocumento.CssClass = "_blo"
        End If
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            imbGuardar.Attributes.Item("onkeypress") = ""
            ' m_bol_buscar is raised before s_limpiarControles because, for an unsaved form, that
            ' call re-runs s_inicializarControles, whose client filter then admits prospects.
            m_bol_buscar = True
            Me.s_limpiarControles()
            s_mostrarControlesBusqueda()
            s_quitarPropiedadesEdicion()
            m_bol_buscar = True
            txt_alquiler.CssClass = "txt_formulario_bus"
            txt_alquiler_codigo.CssClass = "txt_formulario_bus"
            fec_fecha_fh.CssClass = "txt_fecha_bus"
            fec_fecha_fh.CssClassHora = "txt_hora_bus"
            fec_fechaLimite_fh.CssClass = "txt_fecha_bus"
            fec_fechaLimite_fh.CssClassHora = "txt_hora_bus"
            bus_documento.CssClass = "_bus"
            bus_tercero.CssClass = "_bus"
            fec_fechaCompromiso_ff.CssClass = "txt_fecha_bus"
            fec_fechaCompromiso_ff.CssClassHora = "txt_hora_bus"
            fec_fechaFin_ff.CssClass = "txt_fecha_bus"
            fec_fechaFin_ff.CssClassHora = "txt_hora_bus"
            drp_mesVencido.CssClass = "drp_bus"
            txt_alquiler_numero.CssClass = "txt_entero_bus"
            txt_prefijo.CssClass = "txt_formulario_bus"
            ' The separator is hidden in search because the prefix box is hidden and the number
            ' box becomes the lower bound of a number range.
            lbl_separador.CssClass = "invisible"
            txt_observaciones.CssClass = "txt_formulario_bus"
            bus_prioridadDocumento.CssClass = "_bus"
            bus_subtipoDocumento.CssClass = "_bus"
            bus_usuarioAsignado.CssClass = "_bus"
            bus_estados.CssClass = "_bus"
            bus_estados.a_bol_postBack = False
            bus_prioridadDocumento.a_bol_postBack = False
            bus_subtipoDocumento.a_bol_postBack = False
            ' After the clear above, the subtype list is refiltered to rental subtypes and
            ' rebound.
            bus_subtipoDocumento.a_str_filtros = f_str_obtenerFiltroDocumento(enu_tipoDocumento.alquiler)
            bus_subtipoDocumento.s_enlazar()
        End If
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            Dim dttPrioridad As DataTable
            ' When duplicating, the limit date is recomputed from the selected priority and the
            ' copied date. If that date is empty (1/1/1900 or Date.MinValue), the current time is
            ' used instead. The copy date and the onchange handler let the client recompute the
            ' limit when the user edits the date.
            If a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                Me.fec_fechaLimite_fh.FechaSeleccionada = Documento.f_dat_fechaLimite(bus_prioridadDocumento.ValorSeleccionado, IIf(Me.fec_fecha_fh.FechaSeleccionada <> #1/1/1900# And Me.fec_fecha_fh.FechaSeleccionada <> Date.MinValue, Me.fec_fecha_fh.FechaSeleccionada, Now), New equ_equipo(-1))
                fec_fecha_fhCopia.FechaSeleccionada = fec_fecha_fh.FechaSeleccionada
                CType(fec_fecha_fh.FindControl("txt_fecha"), TextBox).Attributes("onchange") = "javascript:recalcularFechaLimite('" & CType(fec_fecha_fh.FindControl("txt_fecha"), TextBox).ClientID & "','" & CType(fec_fechaLimite_fh.FindControl("txt_fecha"), TextBox).ClientID & "','" & CType(fec_fecha_fhCopia.FindControl("txt_fecha"), TextBox).ClientID & "')"

            End If

            ' In entry modes the save button gets the eval_enter key handler with the message
            ' label's id; search mode blanks that handler.
            imbGuardar.Attributes.Item("onkeypress") = "javascript:return eval_enter(event,'" & imbGuardar.ClientID & "','" & lbl_mensaje.ClientID & "');"
            s_ocultarControlesBusqueda()
            s_controlesEdicion()
            fec_fecha_fh.CssClass = "txt_fecha"
            fec_fecha_fh.CssClassHora = "txt_hora"
            fec_fechaLimite_fh.CssClass = "txt_fecha"
            fec_fechaLimite_fh.CssClassHora = "txt_hora"
            txt_alquiler.CssClass = "txt_formulario"
            txt_alquiler_codigo.CssClass = "txt_formulario"
            bus_documento.CssClass = ""
            bus_tercero.CssClass = ""
            bus_usuarioAsignado.CssClass = ""
            fec_fechaCompromiso_ff.CssClass = "txt_fecha"
            fec_fechaCompromiso_ff.CssClassHora = "txt_hora"
            fec_fechaFin_ff.CssClass = "txt_fecha"
            fec_fechaFin_ff.CssClassHora = "txt_hora"
            drp_mesVencido.CssClass = "drp"
            txt_alquiler_numero.CssClass = "lbl_docResaltado"
            txt_prefijo.CssClass = "lbl_docResaltado"
            lbl_separador.CssClass = "lbl_docResaltado"
            txt_observaciones.CssClass = "txt_formulario"
            bus_prioridadDocumento.CssClass = ""
            bus_subtipoDocumento.CssClass = ""
            ' The copied number is cleared. s_guardarFormulario assigns a number only when this
            ' box has text, so the duplicate is inserted without the source's number.
            If Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                txt_alquiler_numero.Text = ""
            End If
            ' Every 'return' and 'false;' is removed from the subtype's client drop-change script
            ' so it no longer returns false. Postback is then enabled, so
            ' bus_subtipoDocumento_seleccionar runs and refilters the priorities.
            bus_subtipoDocumento.a_str_onClientDropChange = bus_subtipoDocumento.a_str_onClientDropChange.Replace("return", "").Replace("false;", "")
            bus_subtipoDocumento.a_bol_postBack = True
            If bus_subtipoDocumento.ValorSeleccionado > 0 Then

                ' Priorities are limited to those linked to the subtype. With no links, the
                ' restriction is cleared.
                dttPrioridad = doc_prioridadSubtipoDocumento.f_dttdoc_prioridadSubtipoDocumentos("id_subtipoDocumento = " & bus_subtipoDocumento.ValorSeleccionado, "", "", f_str_empresaActual)

                If dttPrioridad.Rows.Count > 0 Then
                    bus_prioridadDocumento.a_str_filtroTemporal = " id in (" & Miscelanea.f_str_campoToComas(dttPrioridad, "id_prioridadDocumento", ",") & " )"
                Else
                    bus_prioridadDocumento.a_str_filtroTemporal = ""
                End If
                bus_prioridadDocumento.s_enlazar()
            End If

        End If


    End Sub
    ''' <summary>
    ''' Empties every input, resets the billing drop-down to its first item and reopens the subtype
    ''' for editing. The subtype is cleared, set to 0, cleared again and rebound so its list and
    ''' text start blank. For an unsaved form it then re-runs s_inicializarControles, which restores
    ''' labels, defaults and configuration.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()

        txt_alquiler.Text = ""
        txt_alquiler_codigo.Text = ""
        bus_documento.s_limpiar()
        bus_tercero.s_limpiar()
        fec_fechaCompromiso_ff.FechaSeleccionada = Nothing
        fec_fechaFin_ff.FechaSeleccionada = Nothing
        drp_mesVencido.SelectedIndex = 0
        txt_alquiler_numero.Text = ""
        txt_prefijo.Text = ""
        txt_observaciones.Texto = ""
        bus_estados.s_limpiar()
        fec_fecha_fh.FechaSeleccionada = Nothing
        fec_fechaLimite_fh.FechaSeleccionada = Nothing
        bus_subtipoDocumento.s_limpiar()
        bus_usuarioAsignado.s_limpiar()
        bus_prioridadDocumento.s_limpiar()
        bus_subtipoDocumento.ValorSeleccionado = 0
        bus_subtipoDocumento.s_limpiar()
        bus_subtipoDocumento.a_bln_habilitaEdicion = True
        bus_subtipoDocumento.s_enlazar()
        bus_subtipoDocumento.a_bol_deshabilitar = False
        If Me.a_int_idRegistroSeleccionado = 0 Then
            s_inicializarControles()
        End If

    End Sub

    ''' <summary>
    ''' Focus goes to the rental text box after the base class sets its own focus.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()
        SetFocus(txt_alquiler.ClientID)
    End Sub
    ''' <summary>
    ''' Loads rental record p_int_idRegistro into the form and picks the mode. Ids are bound to the
    ''' search boxes only when the record is editable; otherwise the stored *_aux text is shown. An
    ''' id of 0 or less changes nothing but the client filter.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        Dim dtt_configuracionProspecto As DataTable = gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'PermitirServicioProspecto'", "eid", "id, config,valor", f_str_empresaActual())
        Dim str_configuracionProspecto As String = dtt_configuracionProspecto.Rows(0).Item("valor").ToString
        ' Same prospect rule as in s_inicializarControles, written without the outer parentheses.
        If Not str_configuracionProspecto = "" And str_configuracionProspecto.Contains("False") And Not m_bol_buscar Then
            Me.bus_tercero.a_str_filtros = "esCliente=1"
        Else
            Me.bus_tercero.a_str_filtros = "(esProspecto=1 or esCliente=1)"
        End If
        If p_int_idRegistro > 0 Then
            a_int_idRegistroSeleccionado = p_int_idRegistro
            Dim objalquiler As doc_documento_alquiler
            objalquiler = New doc_documento_alquiler(p_int_idRegistro, f_int_usuarioActual)
            Dim subTipoDocumento As New doc_subtipoDocumento(objalquiler.a_int_id_subtipoDocumento, -1)
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = objalquiler.f_str_getUid

            ' Editability is decided from the loaded record's uid together with the table name
            ' equ_alquiler.
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "equ_alquiler")
            txt_alquiler_numero.Visible = True
            txt_alquiler.Text = objalquiler.a_str_documento_alquiler
            txt_alquiler_codigo.Text = objalquiler.a_str_documento_codigo
            If m_bol_registroEditable Then
                bus_documento.ValorSeleccionado = objalquiler.a_int_id_documento
                bus_documento.a_str_texto = ""
            Else
                bus_documento.a_str_texto = objalquiler.a_str_documento_aux
            End If

            If m_bol_registroEditable Then
                bus_tercero.ValorSeleccionado = objalquiler.a_int_id_tercero_cliente
                bus_tercero.a_str_texto = ""
            Else
                bus_tercero.a_str_texto = objalquiler.a_str_tercero_cliente_aux
            End If

            If m_bol_registroEditable Then
                bus_usuarioAsignado.ValorSeleccionado = objalquiler.a_int_id_usuario_asignado
                bus_usuarioAsignado.a_str_texto = ""
            Else
                bus_usuarioAsignado.a_str_texto = objalquiler.a_str_usuario_asignado_aux
            End If

            bus_prioridadDocumento.ValorSeleccionado = objalquiler.a_int_id_prioridadDocumento
            bus_subtipoDocumento.ValorSeleccionado = objalquiler.a_int_id_subtipoDocumento
            txt_alquiler_numero.Text = objalquiler.a_int_documento_numero
            ' The prefix box shows the subtype's prefix. The number box is written several times
            ' in this method and ends with a_int_documento_numero.
            txt_prefijo.Text = subTipoDocumento.a_str_prefijo
            txt_alquiler_numero.Text = subTipoDocumento.a_str_prefijo
            ' Only True becomes '1'; False selects the '0' item added in s_inicializarControles.
            drp_mesVencido.SelectedValue = IIf(objalquiler.a_bol_mesVencido, "1", "0")
            txt_observaciones.Texto = objalquiler.a_str_observaciones
            fec_fechaCompromiso_ff.FechaSeleccionada = objalquiler.a_dat_fechaSugerida_fh
            fec_fechaFin_ff.FechaSeleccionada = objalquiler.a_dat_fechaFin_ff
            fec_fecha_fh.FechaSeleccionada = objalquiler.a_dat_fecha_fh
            fec_fechaLimite_fh.FechaSeleccionada = objalquiler.a_dat_fechaLimite_fh

            ' a_int_idRegistroSeleccionado was just set to a positive id. An editable record
            ' therefore opens in the nuevo state when a_bln_puedeEditar is set, and in view mode
            ' otherwise. A non-editable record always opens in view mode.
            If m_bol_registroEditable Then
                If Me.a_int_idRegistroSeleccionado = 0 AndAlso Me.a_bln_puedeCrear Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf Me.a_int_idRegistroSeleccionado > 0 AndAlso Me.a_bln_puedeEditar Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
            txt_alquiler_numero.Text = objalquiler.a_int_documento_numero
            ' The state is bound last; bus_estados can only be changed in search mode, because
            ' s_ocultarControlesBusqueda disables it.
            bus_estados.ValorSeleccionado = objalquiler.a_int_id_estadoTipoDocumento

        End If


    End Sub
    ''' <summary>
    ''' Copies the form into a new or loaded doc_documento_alquiler, inserts or updates it, then
    ''' links the equipment of a type 2 linked document. A future date on a new record is refused
    ''' through lbl_mensaje without saving. Any message returned by the persistence calls is raised
    ''' as an exception prefixed with the errorGuardar resource. After an insert, the page's
    ''' creation actions run, the new id becomes the selected record and the controls are restyled.
    ''' </summary>
    Public Sub s_guardarFormulario()
        Dim OBJalquiler As doc_documento_alquiler
        Dim strMsj As String = ""
        Dim dttPrioridad As DataTable
        Dim dttSubtipo As DataTable
        dttPrioridad = doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("id_tipodocumento=" & enu_tipoDocumento.alquiler, "", "", f_str_empresaActual)
        dttSubtipo = doc_subtipoDocumento.f_dttdoc_subtipoDocumentos("id_tipoDocumento=" & enu_tipoDocumento.alquiler, "", "top 1 id", f_str_empresaActual)
        If Me.a_int_idRegistroSeleccionado = 0 Then
            ' Id 0 builds an empty record for insertion. Its a_int_id stays 0 until the insert
            ' sets it, which the date check and the later id comparison rely on.
            OBJalquiler = New doc_documento_alquiler(0, f_int_usuarioActual())

        Else
            OBJalquiler = New doc_documento_alquiler(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual())
        End If
        OBJalquiler.a_int_id_prioridadDocumento = Me.bus_prioridadDocumento.ValorSeleccionado
        ' A value of -1 is skipped, so the record keeps its current assigned user; the client
        ' below follows the same rule.
        If Me.bus_usuarioAsignado.ValorSeleccionado <> -1 Then OBJalquiler.a_int_id_usuario_asignado = Me.bus_usuarioAsignado.ValorSeleccionado
        ' When the form was opened from a parent document, the rental is linked to that src id
        ' rather than to bus_documento.
        If Not Request.QueryString("src") = "" Then
            OBJalquiler.a_int_id_documento = CInt(Request.QueryString("src"))
        End If
        OBJalquiler.a_str_documento_alquiler = Me.txt_alquiler.Text
        ' The prefix and a_bol_ejecutaDevolucion are taken from the selected subtype, not from the
        ' form's prefix box.
        OBJalquiler.a_str_prefijo = New doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, -1).a_str_prefijo
        ' The number is set only when the box has text. The text is converted implicitly, so a
        ' non-numeric value throws.
        If Not txt_alquiler_numero.Text = "" Then OBJalquiler.a_int_documento_numero = txt_alquiler_numero.Text
        OBJalquiler.a_str_documento_codigo = Me.txt_alquiler_codigo.Text
        If Me.bus_tercero.ValorSeleccionado <> -1 Then OBJalquiler.a_int_id_tercero_cliente = Me.bus_tercero.ValorSeleccionado
        OBJalquiler.a_dat_fechaSugerida_fh = Me.fec_fechaCompromiso_ff.FechaSeleccionada
        OBJalquiler.a_int_id_subtipoDocumento = Me.bus_subtipoDocumento.ValorSeleccionado
        OBJalquiler.a_bol_mesVencido = (drp_mesVencido.SelectedValue = "1")
        OBJalquiler.a_str_observaciones = txt_observaciones.Texto
        OBJalquiler.a_bol_ejecutaDevolucion = New doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, -1).a_bol_ejecutaDevolucion

        ' An empty end date (Date.MinValue) is stored as 1/1/1900, the empty marker this form also
        ' uses for hidden dates.
        If fec_fechaFin_ff.FechaSeleccionada = Date.MinValue Then
            OBJalquiler.a_dat_fechaFin_ff = #1/1/1900#
        Else
            OBJalquiler.a_dat_fechaFin_ff = fec_fechaFin_ff.FechaSeleccionada
        End If
        ' The limit date is copied only when its box has text.
        If Not fec_fechaLimite_fh.Texto = "" Then OBJalquiler.a_dat_fechaLimite_fh = fec_fechaLimite_fh.FechaSeleccionada
        ' The main date may not lie in the future for a new record: a date later than Now with
        ' a_int_id = 0 sets the fechaInvalida message and leaves without saving. Updates skip this
        ' check. For example, with Now at 10:00 and a date of 10:05, an insert is refused and an
        ' update is accepted.
        If fec_fecha_fh.FechaSeleccionada <= Now() Or OBJalquiler.a_int_id <> 0 Then
            OBJalquiler.a_dat_fecha_fh = fec_fecha_fh.FechaSeleccionada
            lbl_mensaje.Text = ""
        Else
            lbl_mensaje.Text = web.f_str_textoDesdeArchivoRecurso("res_mensajes", "fechaInvalida")
            Exit Sub
        End If
        If Me.a_int_idRegistroSeleccionado = 0 Then
            ' New records get the initial state of their subtype; the subtype id is cast to
            ' enu_subTipoDocumento for the lookup.
            OBJalquiler.a_int_id_estadoTipoDocumento = Documento.f_int_estadoInicial(CType(OBJalquiler.a_int_id_subtipoDocumento, enu_subTipoDocumento), f_str_empresaActual("doc_estadotipodocumento"))
            strMsj = OBJalquiler.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)
            ' Duplicating also copies the intermediate-table rows of a_int_idRegistroDuplicar onto
            ' the new id, and does so only when the insert returned no message.
            If strMsj = "" AndAlso Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

                strMsj = Aplicacion.f_str_duplicarRegistroEnIntermedias("equ_alquiler", Me.a_int_idRegistroDuplicar, OBJalquiler.a_int_id, f_int_usuarioActual(), f_str_empresaActual("equ_alquiler"), f_str_licencia(True))
            End If
        Else
            strMsj = OBJalquiler.f_strActualizar(Nothing)
        End If
        ' The equipment link runs after both insert and update. It reloads the saved rental by id,
        ' and its message is appended to strMsj, so a failure raises the exception below.
        If bus_documento.ValorSeleccionado > 0 Then
            Dim intdoc As New doc_documento(Me.bus_documento.ValorSeleccionado, 0)
            If intdoc.a_int_id_tipodocumento = 2 Then
                If f_dtt_equipoParaAfiliar().Rows(0).Item("id_equipo") <> 0 Then
                    Dim objAlquilerAretornar As New doc_documento_alquiler(OBJalquiler.a_int_id, f_int_usuarioActual)
                    strMsj = strMsj & s_afiliarEquipo(f_dtt_equipoParaAfiliar(), objAlquilerAretornar, Me.bus_documento.ValorSeleccionado, f_int_usuarioActual(), f_str_empresaActual("equ_alquiler"), f_str_licencia(True))
                End If
            End If
        End If


        ' Any text gathered so far aborts with an exception. The record may already be stored at
        ' this point, because the insert or update ran before the equipment link.
        If strMsj <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & strMsj)

        Else
            ' The ids differ only right after an insert, which is when the page's creation actions
            ' and the quotation configuration run.
            If Me.a_int_idRegistroSeleccionado <> OBJalquiler.a_int_id Then
                strMsj = CType(Page, FormularioDocumento).s_accionesAlCrearDocumento(Me.a_int_idRegistroDuplicar, OBJalquiler.a_int_id, Me.txt_alquiler_numero)
                Me.a_int_idRegistroSeleccionado = OBJalquiler.a_int_id
                ' For a quotation parent, f_str_configuracionCOTALQ is called with the new rental
                ' id and the quotation id, and its text is appended to the message.
                If Request.QueryString("src") IsNot Nothing Then
                    Dim objDocument As New doc_documento(CInt(Request.QueryString("src")), -1)
                    If objDocument.a_int_id_tipodocumento = enu_tipoDocumento.cotizacion Then
                        Dim con As samcore.IConfiguracion = samcore.FabricaConfiguracion.f_obj_obtenerconfiguracion
                        strMsj &= con.f_str_configuracionCOTALQ(OBJalquiler.a_int_id, CInt(Request.QueryString("src")), f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))
                    End If
                End If
                lbl_mensaje.Text = strMsj

                ' Controls are restyled after the new id is set. If the state is still nuevo or
                ' duplicar, s_controlesEdicion then treats the form as an existing record and
                ' locks the subtype.
                s_cambiarEstadoControles()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE fragment for the search grid from the form in search mode. It starts with
    ''' '1=1' so each filled field can append ' and ...'. Empty boxes, search boxes at 0 or less and
    ''' the '' billing item add nothing. Text fields match anywhere with LIKE after quotes are
    ''' doubled, so O'Neil becomes like '%O''Neil%'. It can change the date controls as it runs.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String

        Dim str_fechaActualHora As String
        Dim str_fechaLimiteHora As String
        Dim str_fechacompromisoHora As String
        Dim str_fechafinHora As String
        Dim str_filtro As String = "1=1"
        If Not Me.txt_alquiler.Text = "" Then str_filtro &= " and [documento.alquiler] like '%" & txt_alquiler.Text.Replace("'", "''") & "%'"
        If Not Me.txt_alquiler_codigo.Text = "" Then str_filtro &= " and [doc_documento_alquiler_documento_codigo] like '%" & txt_alquiler_codigo.Text.Replace("'", "''") & "%'"
        If Me.bus_documento.ValorSeleccionado > 0 Then str_filtro &= " and [id_documento.ot] =" & Me.bus_documento.ValorSeleccionado
        If Me.bus_tercero.ValorSeleccionado > 0 Then str_filtro &= " and [doc_documento_alquiler_id_tercero_cliente] =" & Me.bus_tercero.ValorSeleccionado
        ' This date rule is repeated for all four date pairs. With both bounds, the field must be
        ' >= the first and <= the second. With one bound and an hour entered, both limits equal
        ' that moment, so only that minute matches. With one bound and no hour, the range covers
        ' that whole day up to 23:59, and the control itself is set to 23:59 as a side effect.
        If Not Me.fec_fecha_fh.Texto = "" And Not fec_fecha_fh_bus.Texto = "" Then
            If Not Me.fec_fecha_fh.Texto = "" Then str_filtro &= " and [doc_documento_alquiler_fecha_fh] >= " & Quavavan.f_str_fechaBD_hora(fec_fecha_fh.FechaSeleccionada)
            If Not Me.fec_fecha_fh_bus.Texto = "" Then str_filtro &= " and [doc_documento_alquiler_fecha_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fecha_fh_bus.FechaSeleccionada)
        ElseIf Not Me.fec_fecha_fh.Texto = "" Then

            If Not fec_fecha_fh.Horavalor = "" Then

                ' Style 103 makes SQL Server read the text as dd/MM/yyyy; the other date pairs use
                ' Quavavan.f_str_fechaBD_hora instead.
                str_filtro &= " and [doc_documento_alquiler_fecha_fh] >= convert(smalldatetime, '" & Format(Me.fec_fecha_fh.FechaSeleccionada, "dd/MM/yyyy HH:mm") & "',103)"
                str_filtro &= " and [doc_documento_alquiler_fecha_fh] <= convert(smalldatetime, '" & Format(Me.fec_fecha_fh.FechaSeleccionada, "dd/MM/yyyy HH:mm") & "',103)"

            Else

                str_filtro &= " and [doc_documento_alquiler_fecha_fh] >= convert(smalldatetime, '" & Format(Me.fec_fecha_fh.FechaSeleccionada, "dd/MM/yyyy HH:mm") & "',103)"
                ' Rebuilding the text as yyyy-MM-dd 23:59 gives the last minute of the chosen day:
                ' a day D selected at 00:00 yields the range D 00:00 to D 23:59.
                str_fechaActualHora = Me.fec_fecha_fh.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechaActualHora &= " 23:59"
                Me.fec_fecha_fh.FechaSeleccionada = Convert.ToDateTime(str_fechaActualHora)
                str_filtro &= " and [doc_documento_alquiler_fecha_fh] <= convert(smalldatetime, '" & Format(Me.fec_fecha_fh.FechaSeleccionada, "dd/MM/yyyy HH:mm") & "',103)"
            End If

        ElseIf Not Me.fec_fecha_fh_bus.Texto = "" Then

            If Not fec_fecha_fh_bus.Horavalor = "" Then

                str_filtro &= " and [doc_documento_alquiler_fecha_fh] >= convert(smalldatetime, '" & Format(Me.fec_fecha_fh_bus.FechaSeleccionada, "dd/MM/yyyy HH:mm") & "',103)"
                str_filtro &= " and [doc_documento_alquiler_fecha_fh] <= convert(smalldatetime, '" & Format(Me.fec_fecha_fh_bus.FechaSeleccionada, "dd/MM/yyyy HH:mm") & "',103)"
            Else
                ' With only the upper box filled and no hour, the range runs over that day from
                ' 00:00 to 23:59, both written directly into the SQL text.
                str_filtro &= " and [doc_documento_alquiler_fecha_fh] >= convert(smalldatetime, '" & Format(Me.fec_fecha_fh_bus.FechaSeleccionada, "dd/MM/yyyy") & " 00:00',103)"
                str_fechaLimiteHora = Me.fec_fecha_fh_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechaLimiteHora &= " 23:59"
                Me.fec_fecha_fh_bus.FechaSeleccionada = Convert.ToDateTime(str_fechaLimiteHora)
                str_filtro &= " and [doc_documento_alquiler_fecha_fh] <= convert(smalldatetime, '" & Format(Me.fec_fecha_fh_bus.FechaSeleccionada, "dd/MM/yyyy") & " 23:59',103)"
            End If

        End If

        If Not Me.fec_fechaLimite_fh.Texto = "" And Not fec_fechaLimite_fh_bus.Texto = "" Then
            If Not Me.fec_fechaLimite_fh.Texto = "" Then str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] >= " & Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh.FechaSeleccionada)
            If Not Me.fec_fechaLimite_fh_bus.Texto = "" Then str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh_bus.FechaSeleccionada)
        ElseIf Not Me.fec_fechaLimite_fh.Texto = "" Then
            If Not fec_fechaLimite_fh.Horavalor = "" Then
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] >= " & Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh.FechaSeleccionada)
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh.FechaSeleccionada)
            Else
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] >= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh.FechaSeleccionada)
                str_fechaLimiteHora = Me.fec_fechaLimite_fh.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechaLimiteHora &= " 23:59"
                Me.fec_fechaLimite_fh.FechaSeleccionada = Convert.ToDateTime(str_fechaLimiteHora)
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh.FechaSeleccionada)
            End If

        ElseIf Not Me.fec_fechaLimite_fh_bus.Texto = "" Then
            If Not fec_fechaLimite_fh_bus.Horavalor = "" Then
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] >= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh_bus.FechaSeleccionada)
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh_bus.FechaSeleccionada)
            Else
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] >= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh_bus.FechaSeleccionada)
                str_fechaLimiteHora = Me.fec_fechaLimite_fh_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechaLimiteHora &= " 23:59"
                Me.fec_fechaLimite_fh_bus.FechaSeleccionada = Convert.ToDateTime(str_fechaLimiteHora)
                str_filtro &= " and [doc_documento_alquiler_fechaLimite_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaLimite_fh_bus.FechaSeleccionada)
            End If

        End If
        If Not Me.fec_fechaCompromiso_ff.Texto = "" And Not fec_fechaCompromiso_ff_bus.Texto = "" Then
            If Not Me.fec_fechaCompromiso_ff.Texto = "" Then str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff.FechaSeleccionada)
            If Not Me.fec_fechaCompromiso_ff_bus.Texto = "" Then str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff_bus.FechaSeleccionada)
        ElseIf Not Me.fec_fechaCompromiso_ff.Texto = "" Then
            If Not fec_fechaCompromiso_ff.Horavalor = "" Then
                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff.FechaSeleccionada)
                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff.FechaSeleccionada)
            Else
                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff.FechaSeleccionada)
                str_fechacompromisoHora = Me.fec_fechaCompromiso_ff.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechacompromisoHora &= " 23:59"
                Me.fec_fechaCompromiso_ff.FechaSeleccionada = Convert.ToDateTime(str_fechacompromisoHora)
                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff.FechaSeleccionada)
            End If

        ElseIf Not Me.fec_fechaCompromiso_ff_bus.Texto = "" Then
            If Not fec_fechaCompromiso_ff_bus.Horavalor = "" Then
                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff_bus.FechaSeleccionada)
                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff_bus.FechaSeleccionada)
            Else
                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff_bus.FechaSeleccionada)
                str_fechacompromisoHora = Me.fec_fechaCompromiso_ff_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechacompromisoHora &= " 23:59"
                Me.fec_fechaCompromiso_ff_bus.FechaSeleccionada = Convert.ToDateTime(str_fechacompromisoHora)

                str_filtro &= " and [doc_documento_alquiler_fechaSugerida_fh] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaCompromiso_ff_bus.FechaSeleccionada)
            End If
        End If
        If Not Me.fec_fechaFin_ff.Texto = "" And Not fec_fechaFin_ff_bus.Texto = "" Then
            If Not Me.fec_fechaFin_ff.Texto = "" Then str_filtro &= " and [fechaFin_ff] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff.FechaSeleccionada)
            If Not Me.fec_fechaFin_ff_bus.Texto = "" Then str_filtro &= " and [fechaFin_ff] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff_bus.FechaSeleccionada)
        ElseIf Not Me.fec_fechaFin_ff.Texto = "" Then
            If Not fec_fechaFin_ff.Horavalor = "" Then
                str_filtro &= " and [fechaFin_ff] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff.FechaSeleccionada)
                str_filtro &= " and [fechaFin_ff] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff.FechaSeleccionada)
            Else
                str_filtro &= " and [fechaFin_ff] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff.FechaSeleccionada)
                str_fechafinHora = Me.fec_fechaFin_ff.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechafinHora &= " 23:59"
                Me.fec_fechaFin_ff.FechaSeleccionada = Convert.ToDateTime(str_fechafinHora)
                str_filtro &= " and [fechaFin_ff] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff.FechaSeleccionada)
            End If

        ElseIf Not Me.fec_fechaFin_ff_bus.Texto = "" Then
            If Not fec_fechaFin_ff_bus.Horavalor = "" Then
                str_filtro &= " and [fechaFin_ff] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff_bus.FechaSeleccionada)
                str_filtro &= " and [fechaFin_ff] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff_bus.FechaSeleccionada)
            Else
                str_filtro &= " and [fechaFin_ff] >= " & " " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff_bus.FechaSeleccionada)
                str_fechafinHora = Me.fec_fechaFin_ff_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                str_fechafinHora &= " 23:59"
                Me.fec_fechaFin_ff_bus.FechaSeleccionada = Convert.ToDateTime(str_fechafinHora)
                str_filtro &= " and [fechaFin_ff] <= " & Quavavan.f_str_fechaBD_hora(Me.fec_fechaFin_ff_bus.FechaSeleccionada)
            End If

        End If

        ' The billing type filters only when a value is chosen and its validator is enabled.
        ' camposRequeridosObligatorios sets Enabled from the required flag. When the CamposALQ
        ' setting exists, s_ocultarSeleccionados then sets it off for a hidden field and on for a
        ' shown one.
        If Me.drp_mesVencido.SelectedValue IsNot Nothing Then
            If Not Me.drp_mesVencido.SelectedValue = "" Then
                If Me.rfv_mesVencido.Enabled Then
                    str_filtro &= " and mesVencido =" & drp_mesVencido.SelectedValue
                End If

            End If
        End If
        ' The first two lines add each filled number bound, and the block after adds them again,
        ' so a single bound becomes an exact match. Only 10 in the first box gives '>= 10 and >=
        ' 10 and <= 10'. 10 and 20 give '>= 10' and '<= 20', each twice. CLng throws on
        ' non-numeric text.
        If Not txt_alquiler_numero.Text = "" Then str_filtro &= " and [doc_documento_alquiler_documento_numero] >= " & CLng(txt_alquiler_numero.Text)
        If Not txt_alquiler_numero_bus.Text = "" Then str_filtro &= " and [doc_documento_alquiler_documento_numero] <= " & CLng(txt_alquiler_numero_bus.Text)
        If Not txt_alquiler_numero.Text = "" And Not txt_alquiler_numero_bus.Text = "" Then
            If Not txt_alquiler_numero.Text = "" Then str_filtro &= " and [doc_documento_alquiler_documento_numero] >= " & CLng(txt_alquiler_numero.Text)
            If Not txt_alquiler_numero_bus.Text = "" Then str_filtro &= " and [doc_documento_alquiler_documento_numero] <= " & CLng(txt_alquiler_numero_bus.Text)
        ElseIf Not txt_alquiler_numero.Text = "" Then

            str_filtro &= " and [doc_documento_alquiler_documento_numero] >= " & CLng(txt_alquiler_numero.Text)
            str_filtro &= " and [doc_documento_alquiler_documento_numero] <= " & CLng(txt_alquiler_numero.Text)

        ElseIf Not txt_alquiler_numero_bus.Text = "" Then

            str_filtro &= " and [doc_documento_alquiler_documento_numero] >= " & CLng(txt_alquiler_numero_bus.Text)
            str_filtro &= " and [doc_documento_alquiler_documento_numero] <= " & CLng(txt_alquiler_numero_bus.Text)

        End If
        If Not Me.txt_observaciones.Texto = "" Then str_filtro &= " and [observaciones] like '%" & txt_observaciones.Texto.Replace("'", "''") & "%'"
        If Me.bus_estados.ValorSeleccionado > 0 Then str_filtro &= " and [doc_documento_alquiler_id_estadoTipodocumento] =" & Me.bus_estados.ValorSeleccionado
        If Me.bus_subtipoDocumento.ValorSeleccionado > 0 Then str_filtro &= " and [doc_documento_alquiler_id_subTipodocumento] =" & Me.bus_subtipoDocumento.ValorSeleccionado
        ' Priority is ignored while its box is disabled, which s_ocultarSeleccionados does when
        ' the priority field is hidden and a fixed id is forced.
        If Me.bus_prioridadDocumento.ValorSeleccionado > 0 AndAlso Not Me.bus_prioridadDocumento.a_bol_deshabilitar Then str_filtro &= " and [doc_documento_alquiler_id_prioridaddocumento] =" & Me.bus_prioridadDocumento.ValorSeleccionado
        If Me.bus_usuarioAsignado.ValorSeleccionado > 0 Then str_filtro &= " and [doc_documento_alquiler_id_usuario_asignado] =" & Me.bus_usuarioAsignado.ValorSeleccionado

        Return str_filtro

    End Function

    ''' <summary>
    ''' Attaches the field help. Text boxes and the drop-down show a bubble with a res_campoAyuda
    ''' text on click or focus, and hide tbl_bocadillo on blur or key press. Custom controls take
    ''' the text through textoBocadillo or TextoBocadillo. The prefix box reuses the number's help
    ''' text.
    ''' </summary>
    Private Sub establecerToolTipAyuda()

        Me.txt_alquiler.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler") & "')"
        Me.txt_alquiler.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler") & "')"
        Me.txt_alquiler.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_alquiler.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        Me.txt_alquiler_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_codigo") & "')"
        Me.txt_alquiler_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_codigo") & "')"
        Me.txt_alquiler_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_alquiler_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        Me.bus_documento.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "equ_alquiler_id_documento")
        Me.bus_tercero.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_id_cliente")

        Me.fec_fechaCompromiso_ff.TextoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_fechacompromiso_ff")
        Me.fec_fechaFin_ff.TextoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_fechafin_ff")
        Me.txt_alquiler_numero.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "equ_alquiler_alquiler_numero") & "')"
        Me.txt_alquiler_numero.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "equ_alquiler_alquiler_numero") & "')"
        Me.txt_alquiler_numero.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_alquiler_numero.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_prefijo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "equ_alquiler_alquiler_numero") & "')"
        Me.txt_prefijo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "equ_alquiler_alquiler_numero") & "')"
        Me.txt_prefijo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_prefijo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        Me.drp_mesVencido.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_tipofacturacion") & "')"
        Me.drp_mesVencido.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_tipofacturacion") & "')"
        Me.drp_mesVencido.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        Me.drp_mesVencido.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        Me.txt_observaciones.TextoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_alquiler_observaciones")

    End Sub
    ''' <summary>
    ''' Removes the help by blanking the click and focus handlers and the bubble texts. The text
    ''' boxes keep their blur and key-press handlers, which only hide the bubble, while the
    ''' drop-down loses all four. It also makes the number and prefix boxes editable.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        Me.txt_alquiler.Attributes.Item("onclick") = ""
        Me.txt_alquiler.Attributes.Item("onfocus") = ""

        Me.txt_alquiler_codigo.Attributes.Item("onclick") = ""
        Me.txt_alquiler_codigo.Attributes.Item("onfocus") = ""


        Me.bus_documento.textoBocadillo = ""
        Me.bus_tercero.textoBocadillo = ""

        Me.fec_fechaCompromiso_ff.TextoBocadillo = ""
        Me.fec_fechaFin_ff.TextoBocadillo = ""

        Me.txt_alquiler_numero.Attributes.Item("onclick") = ""
        Me.txt_alquiler_numero.Attributes.Item("onfocus") = ""
        Me.txt_prefijo.Attributes.Item("onclick") = ""
        Me.txt_prefijo.Attributes.Item("onfocus") = ""
        Me.txt_alquiler_numero.ReadOnly = False
        Me.txt_prefijo.Attributes.Remove("readonly")
        Me.txt_observaciones.TextoBocadillo = ""
        Me.drp_mesVencido.Attributes.Item("onclick") = ""
        Me.drp_mesVencido.Attributes.Item("onfocus") = ""
        Me.drp_mesVencido.Attributes.Item("onblur") = ""
        Me.drp_mesVencido.Attributes.Item("onkeypress") = ""

    End Sub
    ''' <summary>
    ''' Switches the form to range entry: the *_bus upper-bound controls and their desde/a labels
    ''' appear, and the state selector becomes usable. The prefix box is hidden and the number box
    ''' made editable as the lower number bound. The subtype is reset to 0 and rebound, so no
    ''' subtype filter applies by default.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()
        lbl_fechaCompromiso_ff_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        lbl_fechaCompromiso_ff_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        Me.lbl_fechaCompromiso_ff_busDesde.Visible = True
        Me.lbl_fechaCompromiso_ff_busA.Visible = True
        Me.fec_fechaCompromiso_ff_bus.Visible = True

        lbl_fechaFin_ff_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        lbl_fechaFin_ff_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        Me.lbl_fechaFin_ff_busDesde.Visible = True
        Me.lbl_fechaFin_ff_busA.Visible = True
        Me.fec_fechaFin_ff_bus.Visible = True
        lbl_alquiler_numero_busDesde.Text = f_str_textoDesdeArchivoRecurso("res_controles", "desde")
        lbl_alquiler_numero_busA.Text = f_str_textoDesdeArchivoRecurso("res_controles", "a")
        txt_alquiler_numero_bus.Visible = True
        Me.txt_prefijo.ReadOnly = False
        Me.txt_alquiler_numero.ReadOnly = False
        Me.txt_prefijo.Visible = False
        Me.txt_prefijo.Attributes.Remove("readonly")
        bus_estados.a_bol_deshabilitar = False
        lbl_estados.Visible = True
        bus_estados.Visible = True
        Me.lbl_fecha_fh_busDesde.Text = Resources.res_controles.desde
        Me.lbl_fecha_fh_busA.Text = Resources.res_controles.a
        Me.lbl_fechaCompromiso_ff_busA.Text = Resources.res_controles.a
        Me.lbl_fechaCompromiso_ff_busDesde.Text = Resources.res_controles.desde
        Me.lbl_fechaFin_ff_busA.Text = Resources.res_controles.a
        Me.lbl_fechaFin_ff_busDesde.Text = Resources.res_controles.desde
        Me.lbl_fechaLimite_fh_busDesde.Text = Resources.res_controles.desde
        Me.lbl_fechaLimite_fh_busA.Text = Resources.res_controles.a
        lbl_fechaLimite_fh_busDesde.Visible = True
        lbl_fechaLimite_fh_busA.Visible = True
        fec_fechaLimite_fh_bus.Visible = True
        lbl_fecha_fh_busDesde.Visible = True
        lbl_fecha_fh_busA.Visible = True
        fec_fecha_fh_bus.Visible = True
        bus_subtipoDocumento.ValorSeleccionado = 0
        bus_subtipoDocumento.s_limpiar()
        bus_subtipoDocumento.s_enlazar()


    End Sub
    ''' <summary>
    ''' Reverses s_mostrarControlesBusqueda for entry and view. Range controls are hidden, the
    ''' prefix is shown read-only through both the server property and the HTML attribute, the
    ''' number is read-only and the state selector disabled. For an unsaved record the state is
    ''' hidden entirely, since s_guardarFormulario sets the initial state on insert.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()
        Me.lbl_fechaCompromiso_ff_busDesde.Visible = False
        Me.lbl_fechaCompromiso_ff_busA.Visible = False
        Me.fec_fechaCompromiso_ff_bus.Visible = False
        Me.lbl_fechaFin_ff_busDesde.Visible = False
        Me.lbl_fechaFin_ff_busA.Visible = False
        Me.fec_fechaFin_ff_bus.Visible = False
        Me.txt_alquiler_numero_bus.Visible = False
        lbl_alquiler_numero_busDesde.Text = ""
        lbl_alquiler_numero_busA.Text = ""
        Me.txt_prefijo.ReadOnly = True
        Me.txt_prefijo.Visible = True
        Me.txt_prefijo.Attributes.Add("readonly", "readonly")
        Me.txt_alquiler_numero.ReadOnly = True
        bus_estados.a_bol_deshabilitar = True
        Me.lbl_fechaLimite_fh_busDesde.Visible = False
        Me.lbl_fechaLimite_fh_busA.Visible = False
        Me.fec_fechaLimite_fh_bus.Visible = False
        Me.lbl_fecha_fh_busDesde.Visible = False
        Me.lbl_fecha_fh_busA.Visible = False
        Me.fec_fecha_fh_bus.Visible = False
        If Me.a_int_idRegistroSeleccionado = 0 Then
            Me.lbl_estados.Visible = False
            Me.bus_estados.Visible = False
            bus_estados.CssClass = "_blo"
        End If


    End Sub
    ''' <summary>
    ''' Sets up editing. The client, subtype and commitment date join validation group 'form' as
    ''' required, the subtype writes its prefix into txt_prefijo on the client, and the priority
    ''' gets the field ids for the limit-date calculation. A new record gets the configured default
    ''' date, the first rental subtype's prefix and an optional subtype from the st query value. An
    ''' existing record has its subtype locked and its prefix set by the page.
    ''' </summary>
    Private Sub s_controlesEdicion()

        ' Rows(0) is read below without a check, so at least one rental subtype must exist for the
        ' company when a record is created.
        Dim dttSubtipoPrefix As DataTable = doc_subtipoDocumento.f_dttdoc_subtipoDocumentos("id_tipoDocumento= " & enu_tipoDocumento.alquiler, "", "top 1 prefijo", f_str_empresaActual("doc_subtipoDocumento"))
        fec_fechaCompromiso_ff.a_str_grupoValidacion = "form"
        fec_fechaCompromiso_ff.a_bln_obligatorio = True
        fec_fechaFin_ff.a_str_grupoValidacion = "form"
        bus_tercero.a_str_grupoValidacion = "form"
        bus_tercero.a_bln_obligatorio = True
        txt_prefijo.ReadOnly = True
        bus_subtipoDocumento.a_str_grupoValidacion = "form"
        bus_subtipoDocumento.a_bln_obligatorio = True
        bus_subtipoDocumento.s_enlazar()
        bus_prioridadDocumento.s_enlazar()
        bus_subtipoDocumento.a_str_clientIDTxtPrefijo = txt_prefijo.ClientID
        s_habilitarCalculoFechaLimite()
        If a_int_idRegistroSeleccionado = 0 Then
            fec_fecha_fh.FechaSeleccionada = f_dta_fechaConfigurada()
            fec_fecha_fh.a_bol_deshabilitar = False
            txt_prefijo.Text = dttSubtipoPrefix.Rows(0).Item("prefijo")
            If Not Request.QueryString("st") = "" Then
                bus_subtipoDocumento.ValorSeleccionado = Request.QueryString("st")
            End If
            ' A subtype whose text contains #Modif# is not kept as the starting choice; the
            ' selection is reset to 0.
            If bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then
                bus_subtipoDocumento.ValorSeleccionado = 0
            End If
            bus_subtipoDocumento.a_bol_deshabilitar = False
        Else
            CType(Page, FormularioDocumento).s_setPrefijo(CType(bus_subtipoDocumento, samm_controles.busquedaAvanzada), txt_prefijo, False, True)
            bus_subtipoDocumento.a_bol_deshabilitar = True
            bus_subtipoDocumento.CssClass = "_blo"
        End If
    End Sub

    ''' <summary>
    ''' Makes fields non-required for view and search: the commitment date is set to False first,
    ''' and each of the other six flags copies it, so all seven end up False.
    ''' </summary>
    Private Sub s_quitarPropiedadesEdicion()
        Me.fec_fechaCompromiso_ff.a_bln_obligatorio = False
        Me.bus_tercero.a_bln_obligatorio = Me.fec_fechaCompromiso_ff.a_bln_obligatorio
        Me.bus_estados.a_bln_obligatorio = Me.fec_fechaCompromiso_ff.a_bln_obligatorio
        bus_prioridadDocumento.a_bln_obligatorio = fec_fechaCompromiso_ff.a_bln_obligatorio
        bus_subtipoDocumento.a_bln_obligatorio = fec_fechaCompromiso_ff.a_bln_obligatorio
        fec_fecha_fh.a_bln_obligatorio = fec_fechaCompromiso_ff.a_bln_obligatorio
        fec_fechaLimite_fh.a_bln_obligatorio = fec_fechaCompromiso_ff.a_bln_obligatorio
    End Sub

    ''' <summary>
    ''' Prefills from the doc_documento_ot with id p_int_id. It links that document in bus_documento
    ''' and copies its text into the rental box. Its client is taken only when none is chosen yet (a
    ''' value below 1).
    ''' </summary>
    Private Sub s_seleccionarOT(ByVal p_int_id As Integer)
        Me.bus_documento.ValorSeleccionado = p_int_id
        Dim dttDocumento_ot As New doc_documento_ot(p_int_id, 0)
        txt_alquiler.Text = dttDocumento_ot.a_str_documento_ot

        If Me.bus_tercero.ValorSeleccionado < 1 Then Me.bus_tercero.ValorSeleccionado = dttDocumento_ot.a_int_id_tercero_cliente
        If dttDocumento_ot Is Nothing Then
            dttDocumento_ot = New doc_documento_ot(p_int_id, 0)
        End If
    End Sub
    ''' <summary>
    ''' Same prefill from a quotation, plus its suggested date as the commitment date. The client
    ''' box is rebound when the client is copied, so its text appears.
    ''' </summary>
    Private Sub s_seleccionarCOT(ByVal p_int_id As Integer)
        Me.bus_documento.ValorSeleccionado = p_int_id
        Dim dtt_documento_cotizacion As New doc_documento_cotizacion(p_int_id, 0)
        txt_alquiler.Text = dtt_documento_cotizacion.a_str_documento_cotizacion
        fec_fechaCompromiso_ff.FechaSeleccionada = dtt_documento_cotizacion.a_dat_fechaSugerida_fh
        If Me.bus_tercero.ValorSeleccionado < 1 Then
            Me.bus_tercero.ValorSeleccionado = dtt_documento_cotizacion.a_int_id_tercero_cliente
            Me.bus_tercero.s_enlazar()
        End If
    End Sub

    ''' <summary>
    ''' Links the equipment rows to the saved rental through doc_Alquiler.f_afiliarEquipo and
    ''' returns its message text; callers treat any non-empty text as an error. A positive
    ''' p_int_idOT is passed on as text, and anything else is passed as '0'.
    ''' </summary>
    Private Function s_afiliarEquipo(ByVal p_dtt_equipos As DataTable, ByRef p_alquiler As doc_documento_alquiler, ByVal p_int_idOT As Integer, ByVal p_int_idUsuario As Integer, ByVal p_str_eid As String, ByVal p_str_uid As String) As String
        Dim str_msj As String = ""
        Dim str_idOt As String = ""
        Dim dtt_documento As doc_documento_ot
        If p_int_idOT > 0 Then
            dtt_documento = New doc_documento_ot(p_int_idOT, f_int_usuarioActual())
            str_idOt = p_int_idOT
        Else
            str_idOt = 0
        End If
        str_msj &= samm_logica.doc_Alquiler.f_afiliarEquipo(p_dtt_equipos, p_alquiler, p_int_idUsuario, p_str_eid, p_str_uid, str_idOt, f_str_empresaActual, f_int_usuarioActual, f_str_licencia(True))
        Return str_msj
    End Function


    ''' <summary>
    ''' Builds the table f_afiliarEquipo expects, always with exactly one row. Equipment and
    ''' id_sucursal come from the doc_documento_ot selected in bus_documento. The commitment date
    ''' fills the dispatch, return, invoice-start and last-reading dates, and valor, valorStandBy
    ''' and horometro are 0. Each call reloads the document.
    ''' </summary>
    Private Function f_dtt_equipoParaAfiliar() As DataTable
        Dim dtt_equipos As New DataTable
        Dim o_dtt_documento As New doc_documento_ot(Me.bus_documento.ValorSeleccionado, f_int_usuarioActual)
        Dim dr_equipo As DataRow
        dtt_equipos.Columns.Add(New DataColumn("id_equipo", GetType(Integer)))
        dtt_equipos.Columns.Add(New DataColumn("id_sucursal", GetType(Integer)))
        dtt_equipos.Columns.Add(New DataColumn("fechaDespacho", GetType(Date)))
        dtt_equipos.Columns.Add(New DataColumn("fechaCompDev", GetType(Date)))
        dtt_equipos.Columns.Add(New DataColumn("valor", GetType(Double)))
        dtt_equipos.Columns.Add(New DataColumn("valorStandBy", GetType(Double)))
        dtt_equipos.Columns.Add(New DataColumn("horometro", GetType(Double)))
        dtt_equipos.Columns.Add(New DataColumn("fechaInicioFactura", GetType(Date)))
        dtt_equipos.Columns.Add(New DataColumn("ultimaLectura", GetType(Date)))
        dr_equipo = dtt_equipos.NewRow
        dr_equipo.Item("id_equipo") = o_dtt_documento.a_int_id_equipo
        dr_equipo.Item("id_sucursal") = o_dtt_documento.a_int_id_sucursal
        dr_equipo.Item("fechaDespacho") = Me.fec_fechaCompromiso_ff.FechaSeleccionada
        dr_equipo.Item("fechaCompDev") = Me.fec_fechaCompromiso_ff.FechaSeleccionada
        dr_equipo.Item("valor") = 0
        dr_equipo.Item("valorStandBy") = 0
        dr_equipo.Item("horometro") = 0
        dr_equipo.Item("fechaInicioFactura") = Me.fec_fechaCompromiso_ff.FechaSeleccionada
        dr_equipo.Item("ultimaLectura") = Me.fec_fechaCompromiso_ff.FechaSeleccionada
        dtt_equipos.Rows.Add(dr_equipo)
        Return dtt_equipos

    End Function
    ''' <summary>
    ''' Publishes the rental priorities to the client as a JavaScript array named estrategia, with
    ''' one 'id|estrategiaPrioridad' string per priority. Priorities 4 and 9 with strategies X and Y
    ''' give estrategia = ['4|X','9|Y'];. Remove(0,1) drops the leading comma, and nothing is
    ''' registered when there are no priorities.
    ''' </summary>
    Private Sub s_estrategiaDocumento()
        Dim strEstrategia As String = ""

        Dim dttPrioridad As DataTable = doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("id_tipoDocumento =" & enu_tipoDocumento.alquiler, "", "( select estrategiaPrioridad from  doc_estrategiaPrioridad where id= id_estrategiaPrioridad)as estrategiaPrioridad,id,id_estrategiaPrioridad ", f_str_empresaActual)
        For Each drfPrioridad As DataRow In dttPrioridad.Rows
            strEstrategia &= ",'" & drfPrioridad.Item("id") & "|" & drfPrioridad.Item("estrategiaPrioridad") & "'"
        Next
        If strEstrategia <> "" Then
            strEstrategia = "[" & strEstrategia.Remove(0, 1) & "]"
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "vectorEstrategia", " estrategia = " & strEstrategia & ";", True)
        End If
    End Sub

    ''' <summary>
    ''' Gives the priority box the client ids of the main and limit date and hour boxes, so the
    ''' limit can be filled on the client. The box posts back only when its inner drpListado
    ''' drop-down is hidden.
    ''' </summary>
    Private Sub s_habilitarCalculoFechaLimite()
        Me.bus_prioridadDocumento.a_str_clientIDTxtFechaActual = fec_fecha_fh.ClientIDFecha
        Me.bus_prioridadDocumento.a_str_clientIDTxtHoraActual = fec_fecha_fh.ClientIDHora
        Me.bus_prioridadDocumento.a_str_clientIDTxtFechaLimite = fec_fechaLimite_fh.ClientIDFecha
        Me.bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = fec_fechaLimite_fh.ClientIDHora
        Me.bus_prioridadDocumento.a_bol_postBack = Not CType(bus_prioridadDocumento.FindControl("drpListado"), DropDownList).Visible
    End Sub
    ''' <summary>
    ''' Copies the parent document's suggested, main and limit dates. It then picks the rental
    ''' priority whose prioridaddocumento_codigo equals that of the parent's priority. If no rental
    ''' priority shares the code, the priority is left as it was. The query passes an empty company
    ''' argument.
    ''' </summary>
    Private Sub s_cargardatospadre(ByVal p_int_idpadre As Integer)
        Dim dttprioridad As DataTable
        Dim doc As New doc_documento(p_int_idpadre, -1)
        fec_fechaCompromiso_ff.FechaSeleccionada = doc.a_dat_fechaSugerida_fh
        fec_fecha_fh.FechaSeleccionada = doc.a_dat_fecha_fh
        fec_fechaLimite_fh.FechaSeleccionada = doc.a_dat_fechaLimite_fh
        dttprioridad = doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("id_tipodocumento in(" & enu_tipoDocumento.alquiler & ") and prioridaddocumento_codigo in (select prioridaddocumento_codigo from doc_prioridaddocumento where id=" & doc.a_int_id_prioridadDocumento & ") ", "", "", "")
        If dttprioridad.Rows.Count > 0 Then
            bus_prioridadDocumento.ValorSeleccionado = dttprioridad.Rows(0).Item("id")
        End If
    End Sub
    ''' <summary>
    ''' Applies the company's CamposALQ setting, a comma list of the field numbers that stay
    ''' visible; f_bln_ocultarCampo returns True for a number missing from the list. The numbers are
    ''' 0 priority, 1 limit date, 2 code, 3 commitment date, 4 end date, 5 billing type, 6
    ''' observations and 7 assigned user. Hidden dates are set to 1/1/1900 and hidden fields stop
    ''' being required. Without a CamposALQ row nothing changes.
    ''' </summary>
    Private Sub s_ocultarSeleccionados()

        ' The company id is written into the condition and also passed as the company argument.
        Dim dtt_parametro As DataTable = gen_config.f_dttgen_configes("modulo = 'param' and eid=" & f_str_empresaActual() & " and config='CamposALQ'", "eid", "valor", f_str_empresaActual())
        If dtt_parametro.Rows.Count > 0 Then
            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 0) Then
                Me.lbl_id_prioridadDocumento.Visible = False
                Me.bus_prioridadDocumento.Visible = False
                ' The fixed priority id is stored while the box is disabled; f_str_obtenerFiltro
                ' ignores the priority in that state.
                Me.bus_prioridadDocumento.ValorSeleccionado = 25
                Me.bus_prioridadDocumento.a_bol_deshabilitar = True
            Else
                Me.lbl_id_prioridadDocumento.Visible = True
                Me.bus_prioridadDocumento.Visible = True
                Me.bus_prioridadDocumento.a_bol_deshabilitar = False
            End If

            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 1) Then
                Me.lbl_fechaLimite_fh.Visible = False
                Me.fec_fechaLimite_fh.Visible = False

                ' Together the two comparisons mean any value other than exactly 1/1/1900, so a
                ' hidden limit date always ends at 1/1/1900.
                If Me.fec_fechaLimite_fh.FechaSeleccionada < CDate("01/01/1900 ") Or Me.fec_fechaLimite_fh.FechaSeleccionada > CDate("01/01/1900 ") Then
                    Me.fec_fechaLimite_fh.FechaSeleccionada = CDate("01/01/1900 ")
                End If


            Else
                Me.lbl_fechaLimite_fh.Visible = True
                Me.fec_fechaLimite_fh.Visible = True

            End If

            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 1) Then
                Me.lbl_fechaLimite_fh.Visible = False
                Me.fec_fechaLimite_fh.Visible = False
                If Me.fec_fechaLimite_fh.FechaSeleccionada < CDate("01/01/1900 ") Or Me.fec_fechaLimite_fh.FechaSeleccionada > CDate("01/01/1900 ") Then
                    Me.fec_fechaLimite_fh.FechaSeleccionada = CDate("01/01/1900 ")
                End If

            Else
                Me.lbl_fechaLimite_fh.Visible = True
                Me.fec_fechaLimite_fh.Visible = True

            End If
            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 2) Then
                Me.lbl_alquiler_codigo.Visible = False
                Me.txt_alquiler_codigo.Visible = False
                ' The code is blanked only when camposRequeridosObligatorios marked it required
                ' through this label class; that method runs first in s_inicializarControles.
                If Me.lbl_alquiler_codigo.CssClass = "lblobligatorio" Then
                    Me.txt_alquiler_codigo.Text = ""
                End If

            Else
                Me.lbl_alquiler_codigo.Visible = True
                Me.txt_alquiler_codigo.Visible = True

            End If
            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 3) Then
                lbl_fechaCompromiso_ff.Visible = False
                fec_fechaCompromiso_ff.Visible = False
                ' A required commitment date is reset as well, and its required flag is then
                ' dropped. s_inicializarControles sets it required again afterwards.
                If Me.fec_fechaCompromiso_ff.a_bln_obligatorio Or Me.fec_fechaCompromiso_ff.FechaSeleccionada < CDate("01/01/1900 ") Or Me.fec_fechaCompromiso_ff.FechaSeleccionada > CDate("01/01/1900 ") Then
                    Me.fec_fechaCompromiso_ff.FechaSeleccionada = CDate("01/01/1900 ")
                End If

                fec_fechaCompromiso_ff.a_bln_obligatorio = False
            Else
                fec_fechaCompromiso_ff.a_bln_obligatorio = True
                lbl_fechaCompromiso_ff.Visible = True
                fec_fechaCompromiso_ff.Visible = True
            End If

            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 7) Then
                Me.lbl_usuarioAsignado.Visible = False
                Me.bus_usuarioAsignado.Visible = False
                Me.bus_usuarioAsignado.a_bol_deshabilitar = True
            Else
                Me.lbl_usuarioAsignado.Visible = True
                Me.bus_usuarioAsignado.Visible = True
                Me.bus_usuarioAsignado.a_bol_deshabilitar = False
            End If

            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 4) Then
                lbl_fechaFin_ff.Visible = False
                fec_fechaFin_ff.Visible = False
                If Me.fec_fechaFin_ff.FechaSeleccionada < CDate("01/01/1900 ") Or Me.fec_fechaFin_ff.FechaSeleccionada > CDate("01/01/1900 ") Then
                    Me.fec_fechaFin_ff.FechaSeleccionada = CDate("01/01/1900 ")
                End If

            Else
                lbl_fechaFin_ff.Visible = True
                fec_fechaFin_ff.Visible = True

            End If

            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 5) Then
                lbl_mesVencido.Visible = False
                drp_mesVencido.Visible = False
                rfv_mesVencido.Visible = False
                ' A hidden billing type with no choice ('' or '-1') defaults to '1'. Its validator
                ' is disabled either way, which also keeps f_str_obtenerFiltro from filtering on
                ' it.
                If drp_mesVencido.SelectedValue = "" Or drp_mesVencido.SelectedValue = "-1" Then
                    Me.drp_mesVencido.SelectedValue = "1"
                    Me.rfv_mesVencido.Text = "1"
                End If

                Me.rfv_mesVencido.Enabled = False
            Else
                lbl_mesVencido.Visible = True
                drp_mesVencido.Visible = True
                rfv_mesVencido.Visible = True
                Me.rfv_mesVencido.Enabled = True

            End If

            If f_bln_ocultarCampo(dtt_parametro.Rows(0).Item("valor"), 6) Then
                lbl_observaciones.Visible = False
                txt_observaciones.Visible = False
            Else
                lbl_observaciones.Visible = True
                txt_observaciones.Visible = True
            End If


        End If
    End Sub
    ''' <summary>
    ''' Reads the required-field table from camposRequeridosAlqui for
    ''' enu_tipoDocumento.Mantenimiento. For each of eleven column names, when requerido is True,
    ''' the label gets 'lblobligatorio' and the matching required flag or validator is turned on;
    ''' otherwise the label gets 'lbl' and it is turned off. Each column must have a row in that
    ''' table, because Rows(0) on an empty view throws.
    ''' </summary>
    Private Sub camposRequeridosObligatorios()
        Dim dtt_requeridos As DataTable = camposRequeridosAlqui.f_dtt_document(enu_tipoDocumento.Mantenimiento)
        Dim dtw_requeridos As DataView = New DataView(dtt_requeridos, "columna = 'id_subtipoDocumento'", "", DataViewRowState.CurrentRows)

        ' ToTable copies the filtered rows into a new table only so its first row can be read.
        If dtw_requeridos.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_subtipoDocumento.CssClass = "lblobligatorio"
            bus_subtipoDocumento.a_bln_obligatorio = True
        Else
            lbl_id_subtipoDocumento.CssClass = "lbl"
            bus_subtipoDocumento.a_bln_obligatorio = False
        End If

        Dim dtw_requeridosFecha As DataView = New DataView(dtt_requeridos, "columna = 'fecha_fh'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosFecha.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fecha_fh.CssClass = "lblobligatorio"
            fec_fecha_fh.a_bln_obligatorio = True
        Else
            lbl_fecha_fh.CssClass = "lbl"
            fec_fecha_fh.a_bln_obligatorio = False
        End If
        Dim dtw_requeridosFechaLimite_fh As DataView = New DataView(dtt_requeridos, "columna = 'fechaLimite_fh'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosFechaLimite_fh.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fechaLimite_fh.CssClass = "lblobligatorio"
            fec_fechaLimite_fh.a_bln_obligatorio = True
        Else
            lbl_fechaLimite_fh.CssClass = "lbl"
            fec_fechaLimite_fh.a_bln_obligatorio = False
        End If

        Dim dtw_requeridosAlquiler As DataView = New DataView(dtt_requeridos, "columna = 'documento.alquiler'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosAlquiler.ToTable().Rows(0).Item("requerido") = True Then
            lbl_alquiler.CssClass = "lblobligatorio"
            rfv_alquiler.Enabled = True
        Else
            lbl_alquiler.CssClass = "lbl"
            rfv_alquiler.Enabled = False
        End If

        Dim dtw_requeridosAlquilerCodigo As DataView = New DataView(dtt_requeridos, "columna = 'documento_codigo'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosAlquilerCodigo.ToTable().Rows(0).Item("requerido") = True Then
            lbl_alquiler_codigo.CssClass = "lblobligatorio"
            rfv_alquiler_codigo.Enabled = True
        Else
            lbl_alquiler_codigo.CssClass = "lbl"
            rfv_alquiler_codigo.Enabled = False
        End If
        Dim dtw_requeridosFechaSugerida_fh As DataView = New DataView(dtt_requeridos, "columna = 'fechaSugerida_fh'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosFechaSugerida_fh.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fechaCompromiso_ff.CssClass = "lblobligatorio"
            fec_fechaCompromiso_ff.a_bln_obligatorio = True
        Else
            lbl_fechaCompromiso_ff.CssClass = "lbl"
            fec_fechaCompromiso_ff.a_bln_obligatorio = False
        End If

        Dim dtw_requeridosFechaFin_ff As DataView = New DataView(dtt_requeridos, "columna = 'fechaFin_ff'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosFechaFin_ff.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fechaFin_ff.CssClass = "lblobligatorio"
            fec_fechaFin_ff.a_bln_obligatorio = True
        Else
            lbl_fechaFin_ff.CssClass = "lbl"
            fec_fechaFin_ff.a_bln_obligatorio = False
        End If

        Dim dtw_requeridosPrioridad As DataView = New DataView(dtt_requeridos, "columna = 'id_prioridadDocumento'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosPrioridad.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_prioridadDocumento.CssClass = "lblobligatorio"
            bus_prioridadDocumento.a_bln_obligatorio = True
        Else
            lbl_id_prioridadDocumento.CssClass = "lbl"
            bus_prioridadDocumento.a_bln_obligatorio = False
        End If

        Dim dtw_requeridosMesVencido As DataView = New DataView(dtt_requeridos, "columna = 'mesVencido'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosMesVencido.ToTable().Rows(0).Item("requerido") = True Then
            lbl_mesVencido.CssClass = "lblobligatorio"
            rfv_mesVencido.Enabled = True

        Else
            lbl_mesVencido.CssClass = "lbl"
            rfv_mesVencido.Enabled = False
        End If
        Dim dtw_requeridosTercero As DataView = New DataView(dtt_requeridos, "columna = 'id_tercero_cliente'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosTercero.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_tercero.CssClass = "lblobligatorio"
            bus_tercero.a_bln_obligatorio = True
        Else
            lbl_id_tercero.CssClass = "lbl"
            bus_tercero.a_bln_obligatorio = False
        End If

        Dim dtw_requeridosObservaciones As DataView = New DataView(dtt_requeridos, "columna = 'observaciones'", "", DataViewRowState.CurrentRows)
        If dtw_requeridosObservaciones.ToTable().Rows(0).Item("requerido") = True Then
            lbl_observaciones.CssClass = "lblobligatorio"
            txt_observaciones.a_bln_obligatorio = True
        Else
            lbl_observaciones.CssClass = "lbl"
            txt_observaciones.a_bln_obligatorio = False

        End If
    End Sub
    ''' <summary>
    ''' Returns True (hide) when p_str_nombreCampo is not among the comma-separated entries of
    ''' p_str_campo, and False as soon as one matches. Entries are compared exactly: '0,2,5' shows
    ''' fields 0, 2 and 5 and hides 1, while '0, 2' hides 2 because that entry is ' 2'. An empty
    ''' setting yields the single entry '', so every field is hidden.
    ''' </summary>
    Private Function f_bln_ocultarCampo(ByVal p_str_campo As String, ByVal p_str_nombreCampo As String) As Boolean
        Dim str_campo As String = p_str_campo
        Dim str_commas() As String
        Dim indice As Integer
        Dim val As String
        Dim bln_resultado As Boolean
        str_commas = str_campo.Split(",")
        For indice = 0 To str_commas.Length - 1
            val = str_commas(indice)
            If p_str_nombreCampo = val Then
                bln_resultado = False
                Exit For
            Else
                bln_resultado = True
            End If
        Next
        Return bln_resultado
    End Function
    ''' <summary>
    ''' Runs when a subtype is picked, with postback enabled in s_cambiarEstadoControles. The page
    ''' sets the prefix box from the subtype, then the priorities are limited to those linked to it.
    ''' With no subtype (0 or less), the priority list is left alone.
    ''' </summary>
    Protected Sub bus_subtipoDocumento_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_subtipoDocumento.seleccionar
        CType(Page, FormularioDocumento).s_setPrefijo(CType(bus_subtipoDocumento, samm_controles.busquedaAvanzada), txt_prefijo, False, False)
        If bus_subtipoDocumento.ValorSeleccionado > 0 Then
            Dim dttPrioridad As DataTable = doc_prioridadSubtipoDocumento.f_dttdoc_prioridadSubtipoDocumentos("id_subtipoDocumento = " & bus_subtipoDocumento.ValorSeleccionado, "", "", f_str_empresaActual)
            If dttPrioridad.Rows.Count > 0 Then
                bus_prioridadDocumento.a_str_filtroTemporal = " id in (" & Miscelanea.f_str_campoToComas(dttPrioridad, "id_prioridadDocumento", ",") & " )"



            Else
                bus_prioridadDocumento.a_str_filtroTemporal = ""
            End If

            bus_prioridadDocumento.s_enlazar()
        End If
    End Sub
End Class
