' Drives a document form whose controls change look and behaviour with the form state: view,
' search, new or duplicate. s_cambiarEstadoControles is the entry point; it calls the base
' version, reads the current user's name, position and email, and assigns CSS classes ending in
' "_blo" for view, "_bus" for search, or plain names for editing. In the new and duplicate states
' it calls s_controlesEdicion, which sets the defaults, validation groups and data bindings, and
' then builds client-side handlers from control ClientIDs. s_limpiarControles empties every field
' and is run in the search state before the search controls appear. Focus sends the cursor to the
' subtype selector.
Imports System.Web.UI.WebControls
Imports capadatos
Imports capadatos.samm_datos
Imports samm_web
Imports samm_logica

Partial Public Class controles_seg_doc_documento_solicitud
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' The three If blocks below test different states, so only the one that matches
    ''' a_enu_estadoFormulario applies. The closing-date step at the end runs in every state. The
    ''' message label is emptied before the base call.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        lbl_mensaje.Text = ""
        MyBase.s_cambiarEstadoControles()

        'cargando la informacion que contiene el solicitante logueado
        Dim dtt_informacion As DataTable = New DataTable
        ' Reads the active user row for the current user. The lines below use Rows(0), so this
        ' query must return at least one row. The three values are used only when the subtype
        ' change script is built in the new and duplicate branch.
        dtt_informacion = samm_datos.seg_usuario.f_dttseg_usuarios("id in(" & web.f_int_usuarioActual() & ") and active=1 ", "", "usuario, seg_cargo_cargo, email, nombre", "")
        Dim str_nombre As String = dtt_informacion.Rows(0).Item("nombre")
        Dim str_cargo As String = dtt_informacion.Rows(0).Item("seg_cargo_cargo")
        Dim str_email As String = dtt_informacion.Rows(0).Item("email")

        ' View state: every input gets a "_blo" class, the subtype and priority lookups stop
        ' posting back, and the state lookup is disabled.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            Me.s_ocultarControlesBusqueda()
            Me.s_quitarPropiedadesEdicion()
            'Zona segundo nivel de ubicaciones escondido
            Me.bus_departamentoSolicitud.CssClass = "_blo"
            Me.bus_medioSolicitud.CssClass = "_blo"
            Me.bus_equipo.CssClass = "_blo"
            Me.bus_sucursal.CssClass = "_blo"
            Me.bus_zona.CssClass = "_blo"
            Me.txt_cargo.CssClass = "txt_formulario_blo"
            Me.txt_direccion.CssClass = "txt_formulario_blo"
            fec_fecha_fh.CssClass = "txt_fecha_blo"
            fec_fecha_fh.CssClassHora = "txt_hora_blo"
            fec_fechasugerida_ff.CssClass = "txt_fecha_blo"
            fec_fechaLimite_fh.CssClass = "txt_fecha_blo"
            fec_fechaLimite_fh.CssClassHora = "txt_hora_blo"

            'escondido
            Me.txt_horometro.CssClass = "txt_formulario_blo"
            fec_fechasugerida_ff.CssClassHora = "txt_hora_blo"

            Me.txt_email.CssClass = "txt_formulario_blo"
            Me.txt_fax.CssClass = "txt_formulario_blo"
            Me.txt_telefono.CssClass = "txt_formulario_blo"
            Me.txt_solicitante.CssClass = "txt_formulario_blo"
            Me.txt_notas.CssClass = "txt_formulario_blo"
            fec_fechaCierre_ff.CssClass = "txt_fecha_blo"
            fec_fechaCierre_ff.CssClassHora = "txt_hora_blo"

            Me.rbl_solucionTelefonica.CssClass = "rbl_blo"
            Me.txt_documento_codigo.CssClass = "txt_formulario_blo"
            Me.bus_subtipoDocumento.CssClass = "_blo"
            Me.bus_UsuarioAsignado.CssClass = "_blo"
            Me.bus_tercero_cliente.CssClass = "_blo"
            Me.bus_tercero_proveedor.CssClass = "_blo"
            Me.bus_UsuarioAsignado.CssClass = "_blo"
            Me.bus_prioridadDocumento.CssClass = "_blo"
            Me.busContactos.CssClass = "_blo"

            Me.bus_subtipoDocumento.a_bol_postBack = False

            Me.bus_prioridadDocumento.a_bol_postBack = False
            Me.bus_estados.CssClass = "_blo"
            Me.bus_estados.a_bol_deshabilitar = True

            Me.txt_documento_numero.CssClass = "lbl_docResaltado"
            Me.txt_prefijo.CssClass = "lbl_docResaltado"
            Me.lbl_separador.CssClass = "lbl_docResaltado"

            ' The view and search states both pass "&sol=1" to the equipment lookup.
            Me.bus_equipo.a_str_parametros = "&sol=1"
            tax_taxonomia.Visible = True
            tax_taxonomia.CssClass = "_blo"
            lbl_taxonomia.Visible = True

        End If

        ' Search state: m_bol_buscar is set and the Enter-key handler on the save button is
        ' removed. The controls are then cleared so that values from the last record are not used
        ' as search criteria.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            bus_sucursal.a_bol_recursivoTodoelArbol = False
            bus_tercero_cliente.a_str_filtros = ""

            m_bol_buscar = True
            imbGuardar.Attributes.Item("onkeypress") = ""

            Me.s_limpiarControles()

            Me.s_mostrarControlesBusqueda()
            Me.s_quitarPropiedadesEdicion()

            'Zona segundo nivel de ubicaciones escondido
            Me.bus_departamentoSolicitud.CssClass = "_bus"
            Me.bus_medioSolicitud.CssClass = "_bus"
            Me.bus_equipo.CssClass = "_bus"
            Me.bus_sucursal.CssClass = "_bus"
            Me.bus_UsuarioAsignado.CssClass = "_bus"
            Me.bus_zona.CssClass = "_bus"
            Me.txt_cargo.CssClass = "txt_formulario_bus"
            Me.txt_direccion.CssClass = "txt_formulario_bus"
            fec_fecha_fh.CssClass = "txt_fecha_bus"
            fec_fecha_fh.CssClassHora = "txt_hora_bus"
            fec_fechasugerida_ff.CssClass = "txt_fecha_bus"
            fec_fechasugerida_ff.CssClassHora = "txt_hora_bus"
            fec_fechaLimite_fh.CssClass = "txt_fecha_bus"
            fec_fechaLimite_fh.CssClassHora = "txt_hora_bus"
            Me.bus_UsuarioAsignado.CssClass = "_bus"
            Me.txt_email.CssClass = "txt_formulario_bus"
            Me.txt_fax.CssClass = "txt_formulario_bus"
            Me.txt_telefono.CssClass = "txt_formulario_bus"
            Me.txt_solicitante.CssClass = "txt_formulario_bus"
            Me.txt_notas.CssClass = "txt_formulario_bus"
            fec_fechaCierre_ff.CssClass = "txt_fecha_bus"
            fec_fechaCierre_ff.CssClassHora = "txt_hora_bus"
            Me.rbl_solucionTelefonica.CssClass = "rbl_bus"
            Me.txt_documento_codigo.CssClass = "txt_formulario_bus"
            Me.bus_subtipoDocumento.CssClass = "_bus"
            Me.bus_tercero_cliente.CssClass = "_bus"
            Me.busContactos.CssClass = "_bus"
            Me.bus_tercero_proveedor.CssClass = "_bus"
            Me.bus_prioridadDocumento.CssClass = "_bus"
            Me.bus_prioridadDocumento.a_bol_postBack = False
            Me.bus_subtipoDocumento.a_bol_postBack = False
            Me.bus_estados.a_bol_deshabilitar = False
            Me.bus_estados.CssClass = "_bus"
            ' The hour-meter field is hidden in search, while the view state only restyles it.
            Me.txt_horometro.Visible = False
            Me.txt_documento_numero.CssClass = "txt_entero_bus"
            Me.txt_prefijo.CssClass = "txt_formulario_bus"
            Me.lbl_separador.CssClass = "lbl"

            Me.bus_equipo.a_str_parametros = "&sol=1"
            tax_taxonomia.CssClass = "_bus"
            tax_taxonomia.Visible = False
            lbl_taxonomia.Visible = False
            ' The equipment filter is cleared and the list is rebound, so search lists all
            ' equipment. A brand-new record lists only active equipment.
            bus_equipo.a_str_filtros = ""
            bus_equipo.s_enlazar()
            ' Limits the subtype list to SOLICITUD subtypes and rebinds it so the new filter takes
            ' effect.
            bus_subtipoDocumento.a_str_filtros = f_str_obtenerFiltroDocumento(enu_tipoDocumento.SOLICITUD)
            Me.bus_subtipoDocumento.s_enlazar()


        End If

        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

            If Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                ' Duplicate only: the limit date is recalculated from the selected priority and
                ' the request date, with equipment -1. A request date of 1/1/1900 or Date.MinValue
                ' is replaced by f_dta_fechaConfigurada. IIf evaluates both branches, so the
                ' configured date is always fetched.
                fec_fechaLimite_fh.FechaSeleccionada = documento.f_dat_fechaLimite(bus_prioridadDocumento.ValorSeleccionado,
                                                                                   CDate(IIf(Not fec_fecha_fh.FechaSeleccionada = #1/1/1900# And Not fec_fecha_fh.FechaSeleccionada = Date.MinValue,
                                                                                             fec_fecha_fh.FechaSeleccionada,
                                                                                             web.f_dta_fechaConfigurada())),
                                                                                   New samm_datos.equ_equipo(-1))

                ' Copies the request date into fec_fecha_fhCopia. The onchange handler passes the
                ' ClientIDs of the date, limit-date and copy text boxes to recalcularFechaLimite,
                ' so the browser can recalculate the limit date when the user edits the date.
                fec_fecha_fhCopia.FechaSeleccionada = fec_fecha_fh.FechaSeleccionada
                CType(fec_fecha_fh.FindControl("txt_fecha"), TextBox).Attributes("onchange") = "javascript:recalcularFechaLimite('" &
                                                                               CType(fec_fecha_fh.FindControl("txt_fecha"), TextBox).ClientID &
                                                                               "','" & CType(fec_fechaLimite_fh.FindControl("txt_fecha"), TextBox).ClientID & "','" &
                                                                               CType(fec_fecha_fhCopia.FindControl("txt_fecha"), TextBox).ClientID &
                                                                               "')"

            End If

            ' Enter on the save button is routed through eval_enter, which receives the button's
            ' ClientID.
            imbGuardar.Attributes.Item("onkeypress") = "javascript:return eval_enter(event,'" & imbGuardar.ClientID & "');"
            'Cambiando las propiedades de los controles para ser editadas

            Me.s_controlesEdicion()
            Me.s_ocultarControlesBusqueda()

            ' The hour meter is emptied and hidden, together with its label, in both editing
            ' states.
            Me.txt_horometro.Text = ""
            Me.txt_horometro.Visible = False
            Me.lbl_horometro.Visible = False

            Me.bus_departamentoSolicitud.CssClass = ""
            Me.bus_medioSolicitud.CssClass = ""
            Me.bus_equipo.CssClass = ""
            Me.bus_sucursal.CssClass = ""
            Me.bus_UsuarioAsignado.CssClass = ""
            Me.bus_zona.CssClass = ""
            Me.txt_cargo.CssClass = "txt_formulario"
            Me.txt_direccion.CssClass = "txt_formulario"
            fec_fecha_fh.CssClass = "txt_fecha"
            fec_fecha_fh.CssClassHora = "txt_hora"
            fec_fechasugerida_ff.CssClass = "txt_fecha"
            fec_fechasugerida_ff.CssClassHora = "txt_hora"
            fec_fechaLimite_fh.CssClass = "txt_fecha"
            fec_fechaLimite_fh.CssClassHora = "txt_hora"
            Me.txt_email.CssClass = "txt_formulario"
            Me.txt_fax.CssClass = "txt_formulario"
            Me.txt_telefono.CssClass = "txt_formulario"
            Me.txt_solicitante.CssClass = "txt_formulario"
            Me.txt_notas.CssClass = "txt_formulario"
            fec_fechaCierre_ff.CssClass = "txt_fecha"
            fec_fechaCierre_ff.CssClassHora = "txt_hora"

            Me.rbl_solucionTelefonica.CssClass = "rbl"
            Me.txt_documento_codigo.CssClass = "txt_formulario"
            Me.bus_subtipoDocumento.CssClass = ""
            Me.bus_tercero_cliente.CssClass = ""
            Me.bus_UsuarioAsignado.CssClass = ""
            Me.bus_tercero_proveedor.CssClass = ""
            Me.bus_prioridadDocumento.CssClass = ""
            Me.busContactos.CssClass = ""
            Me.bus_estados.CssClass = ""
            ' The state lookup gets the edit style but stays disabled in new and duplicate.
            Me.bus_estados.a_bol_deshabilitar = True

            Me.txt_documento_numero.CssClass = "lbl_docResaltado"
            Me.txt_prefijo.CssClass = "lbl_docResaltado"
            Me.lbl_separador.CssClass = "lbl_docResaltado"

            'Taxonomia se muestra si el formulario se encuentra en Edicion
            tax_taxonomia.Visible = True
            tax_taxonomia.CssClass = ""
            lbl_taxonomia.Visible = True

            ' Only a brand-new record (id 0 in the nuevo state) limits equipment to active ones. A
            ' duplicate, or a form holding a record id, lists all equipment.
            If Me.a_int_idRegistroSeleccionado = 0 And Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then
                bus_equipo.a_str_filtros = "equ_estadoEquipo_activo='True'"
                bus_equipo.s_enlazar()
            Else
                bus_equipo.a_str_filtros = ""
                bus_equipo.s_enlazar()

            End If

            'obteniendo le subtipo de documento para poder actualizar el nombre y las informaciones del solicitante
            Dim trd_tipo As DropDownList = bus_subtipoDocumento.FindControl("drplistado")
            ' Fetches the type-1 subtypes that have cargarsolicitante=1 and active=1. Their ids
            ' are joined with commas for the client script; for example, ids 3 and 7 become "3,7".
            Dim dtt_tipoDocumento As DataTable = samm_datos.doc_subtipoDocumento.f_dttdoc_subtipoDocumentos("cargarsolicitante=1 and active=1 and id_tipoDocumento=1", "", "id,cargarSolicitante", "")
            If Me.a_int_idRegistroSeleccionado = 0 Then
                ' For a new record, "return" and "false;" are removed from the existing handler
                ' and ";" is added, so the call appended next is reached. For example, "return
                ' false;" becomes " ;".
                bus_subtipoDocumento.a_str_onClientDropChange = bus_subtipoDocumento.a_str_onClientDropChange.Replace("return", "").Replace("false;", "") & ";"
            End If
            With bus_subtipoDocumento

                ' Appends an s_actualizarDocumento call with the dropdown id, the subtype ids, the
                ' requester field ids and the user's name, position and email. The user values are
                ' JavaScript-encoded so quotes in them cannot end the string literal. Because +=
                ' is used, each run adds to whatever the handler already holds.
                .a_str_onClientDropChange += "s_actualizarDocumento('" & trd_tipo.ClientID & "','" & miscelanea.f_str_campoToComas(dtt_tipoDocumento, "id", ",") & "','" & txt_solicitante.ClientID & "','" & txt_cargo.ClientID & "','" & txt_email.ClientID & "','" & System.Web.HttpUtility.JavaScriptStringEncode(str_nombre) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(str_cargo) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(str_email) & "');"
                ' A new record posts back when the subtype changes. For an existing record,
                ' "return false;" is appended so the change stays on the client.
                If Me.a_int_idRegistroSeleccionado = 0 Then
                    'si es nuevo el documento,
                    bus_subtipoDocumento.a_bol_postBack = True

                Else
                    bus_subtipoDocumento.a_str_onClientDropChange += "return false;"
                End If

            End With

            If bus_subtipoDocumento.ValorSeleccionado > 0 Then
                ' Limits the priorities to those linked to the selected subtype in the current
                ' company. For example, linked rows with id_prioridadDocumento 2 and 5 give " id
                ' in (2,5 )". The list is rebound in either case.
                Dim dtt_fechasFase As DataTable = samm_datos.doc_prioridadSubtipoDocumento.f_dttdoc_prioridadSubtipoDocumentos("id_subtipoDocumento = " & bus_subtipoDocumento.ValorSeleccionado, "", "", web.f_str_empresaActual())
                ' When the subtype has no linked priorities, the temporary filter is cleared here.
                If dtt_fechasFase.Rows.Count > 0 Then
                    bus_prioridadDocumento.a_str_filtroTemporal = " id in (" & miscelanea.f_str_campoToComas(dtt_fechasFase, "id_prioridadDocumento", ",") & " )"

                Else
                    bus_prioridadDocumento.a_str_filtroTemporal = ""
                End If
                Me.bus_prioridadDocumento.s_enlazar()
            End If

        End If

        ' Runs after every state branch, including states none of the branches matched.
        Me.s_esconderCampoFechaCierre()

    End Sub

    ''' <summary>
    ''' For a new record (id 0), this fills in defaults: subtype, request medium, date, prefix, the
    ''' equipment OT list and suppliers. For an existing record it only decides whether the date can
    ''' be edited. It then applies the supplier preset, the validation group "form", the bindings
    ''' and the requester fields in every case.
    ''' </summary>
    Public Sub s_controlesEdicion()

        Me.txt_prefijo.ReadOnly = True

        If Me.a_int_idRegistroSeleccionado = 0 Then
            ' A "src" query value loads the data through s_precargarInfo. Without it, the user's
            ' default SOLICITUD subtype is used.
            If Request.QueryString.Item("src") <> "" Then
                s_precargarInfo()
            Else

                bus_subtipoDocumento.a_str_filtros = f_str_obtenerFiltroDocumento(enu_tipoDocumento.SOLICITUD)

                Me.bus_subtipoDocumento.s_enlazar()

                bus_subtipoDocumento.ValorSeleccionado = CType(Page, FormularioDocumento).f_int_subtipoPredeterminado(enu_tipoDocumento.SOLICITUD)

                'Si el subtipo predeterminado es 0, significa que no se encuentra definido un subtipo predeterminado para el usuario actual

                If bus_subtipoDocumento.ValorSeleccionado <= 0 Then

                    ' With no default subtype defined, subtype 1 is used. Any subtype whose text
                    ' contains "#Modif#" is rejected by setting the value to 0.
                    bus_subtipoDocumento.ValorSeleccionado = 1
                    If bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then bus_subtipoDocumento.ValorSeleccionado = 0

                ElseIf bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then
                    bus_subtipoDocumento.ValorSeleccionado = 0
                End If
            End If
            ' Request medium 1 and the configured date are preset for every new record, with or
            ' without "src".
            bus_medioSolicitud.ValorSeleccionado = 1
            fec_fecha_fh.FechaSeleccionada = web.f_dta_fechaConfigurada()

            fec_fecha_fh.a_bol_deshabilitar = False

            ' Applies the subtype 1 fallback again when the value is still 0 or less and there is
            ' no "src", and also clears the temporary filter. If subtype 1 contains "#Modif#", the
            ' value ends at 0.
            If bus_subtipoDocumento.ValorSeleccionado <= 0 And Request.QueryString.Item("src") = "" Then
                bus_subtipoDocumento.ValorSeleccionado = 1
                If bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then bus_subtipoDocumento.ValorSeleccionado = 0
                bus_subtipoDocumento.a_str_filtroTemporal = ""
            End If

            ' Fills the prefix box from the chosen subtype through the hosting FormularioDocumento
            ' page, so this control must sit on such a page.
            CType(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, False, True)

            ' Binds the equipment OT list with -1 because no equipment has been chosen yet.
            eqOts.a_ind_idEquipo = -1
            eqOts.s_enlazar()

            bus_tercero_proveedor.s_enlazar()

        Else
            ' For a record with an id, the date is locked in the nuevo state and editable when
            ' duplicating.
            If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then
                fec_fecha_fh.a_bol_deshabilitar = True
            ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                fec_fecha_fh.a_bol_deshabilitar = False
            End If
        End If

        If web.f_bln_esProveedor Then
            ' For a supplier user, the supplier lookup is preset to the id_tercero of the contact
            ' linked to that user. Rows.Item(0) requires such a contact row to exist.
            bus_tercero_proveedor.ValorSeleccionado = CType(samm_datos.ter_contacto.f_dttter_contactos("id_usuario=" + CStr(web.f_int_usuarioActual), "", "id_tercero", "").Rows.Item(0).Item(0), Integer)
        End If

        ' Subtype, limit date, suggested date, medium, client and taxonomy become mandatory in
        ' group "form". The branch is added to the group without being marked mandatory.
        Me.bus_subtipoDocumento.a_str_grupoValidacion = "form"
        bus_subtipoDocumento.a_bln_obligatorio = True
        Me.bus_subtipoDocumento.s_enlazar()

        Me.fec_fechaLimite_fh.a_str_grupoValidacion = "form"
        Me.fec_fechaLimite_fh.a_bln_obligatorio = True
        Me.fec_fechasugerida_ff.a_str_grupoValidacion = "form"
        Me.fec_fechasugerida_ff.a_bln_obligatorio = True

        Me.bus_medioSolicitud.a_str_grupoValidacion = "form"
        bus_medioSolicitud.a_bln_obligatorio = True
        Me.bus_medioSolicitud.s_enlazar()

        Me.bus_tercero_cliente.a_str_grupoValidacion = "form"
        bus_tercero_cliente.a_bln_obligatorio = True
        Me.bus_sucursal.a_str_grupoValidacion = "form"

        Me.bus_tercero_cliente.s_enlazar()
        bus_sucursal.s_enlazar()
        Me.bus_prioridadDocumento.s_enlazar()

        ' Gives the subtype lookup the ClientID of the prefix box so its client code can reach the
        ' prefix.
        bus_subtipoDocumento.a_str_clientIDTxtPrefijo = txt_prefijo.ClientID

        tax_taxonomia.a_str_grupoValidacion = "form"
        tax_taxonomia.a_bln_obligatorio = True
        tax_taxonomia.s_enlazar()

        s_habilitarCalculoFechaLimite()

        ' Loads the selected subtype for the current user. When its cargarSolicitante flag is set
        ' and the record is new, the requester name, position and email are filled from the user
        ' row. Otherwise only the requester name is cleared on a new record, and position and
        ' email keep their values.
        Dim doc_subtipoD As doc_subtipoDocumento = New doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, web.f_int_usuarioActual)

        If doc_subtipoD.a_bol_cargarSolicitante Then
            If Me.a_int_idRegistroSeleccionado = 0 Then


                'cargando la informacion que contiene el solicitante logueado
                Dim dtt_informacion As DataTable = New DataTable
                dtt_informacion = samm_datos.seg_usuario.f_dttseg_usuarios("id in(" & web.f_int_usuarioActual() & ") and active=1 ", "", "usuario, seg_cargo_cargo, email, nombre", "")
                txt_solicitante.Text = dtt_informacion.Rows(0).Item("nombre")
                txt_cargo.Text = dtt_informacion.Rows(0).Item("seg_cargo_cargo")
                txt_email.Text = dtt_informacion.Rows(0).Item("email")
            End If
        Else
            If Me.a_int_idRegistroSeleccionado = 0 Then
                txt_solicitante.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every field, lookup and date, rebinds the equipment OT list with -1, and hides the
    ''' hour meter and its label. The search state calls this before showing the search controls.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()

        Me.bus_departamentoSolicitud.s_limpiar()
        Me.bus_medioSolicitud.s_limpiar()
        Me.bus_equipo.s_limpiar()
        Me.bus_sucursal.s_limpiar()
        Me.bus_zona.s_limpiar()
        bus_estados.s_limpiar()
        ' Setting a Date to Nothing in VB gives Date.MinValue, one of the two values the duplicate
        ' branch treats as an empty date.
        fec_fecha_fh.FechaSeleccionada = Nothing
        fec_fechasugerida_ff.FechaSeleccionada = Nothing
        fec_fechaLimite_fh.FechaSeleccionada = Nothing

        Me.txt_email.Text = ""
        Me.txt_fax.Text = ""
        Me.txt_telefono.Text = ""
        Me.txt_solicitante.Text = ""
        Me.txt_cargo.Text = ""

        Me.txt_direccion.Texto = ""
        Me.txt_notas.Texto = ""
        fec_fechaCierre_ff.FechaSeleccionada = Nothing

        Me.rbl_solucionTelefonica.SelectedValue = Nothing
        Me.txt_documento_codigo.Text = ""

        bus_subtipoDocumento.s_limpiar()
        Me.bus_tercero_cliente.s_limpiar()
        Me.bus_tercero_proveedor.s_limpiar()
        bus_UsuarioAsignado.s_limpiar()
        bus_prioridadDocumento.s_limpiar()
        bus_UsuarioAsignado.s_limpiar()
        Me.txt_documento_numero.Text = ""
        Me.txt_prefijo.Text = ""
        busContactos.ValorSeleccionado = ""
        eqOts.a_ind_idEquipo = -1
        eqOts.s_enlazar()
        Me.lbl_clienteBloqueado.Text = ""
        Me.lbl_sucursalBloqueado.Text = ""
        Me.txt_horometro.Text = ""
        lbl_mensaje.Text = ""
        txt_horometro.Visible = False
        lbl_horometro.Visible = False
        tax_taxonomia.s_limpiar()

    End Sub

    ''' <summary>
    ''' Runs the base focus first, then sends focus to the subtype lookup through its client id.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()

        SetFocus(Me.bus_subtipoDocumento.a_str_clientID)
    End Sub


End Class
