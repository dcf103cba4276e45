' Drives the field panel of a request document form: it cascades a branch choice into the
' equipment and contact lookups, copies client, branch, equipment, contact and priority data from
' a source document named in the query string, and adjusts which fields are shown or required. The
' lookups share state through their filter and parameter properties, which each method sets before
' calling s_enlazar so that the rebinding uses the new values. s_precargarInfo depends on
' s_bus_tercero, s_bus_equipo and the selection handlers to cascade values, so the order in which
' it assigns ValorSeleccionado matters. Which fields are visible comes from a per-company
' configuration list. Priority strategies are sent to the browser as a script array for
' client-side calculation.
#Region "Importaciones"
Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos.samm_datos
Imports samm_logica
Imports capadatos
Imports samm_logica.Miscelanea
Imports samm_controles.controles_busquedaAvanzada
Imports samm_web

#End Region

Partial Class controles_seg_doc_documento_solicitud
    Inherits FormularioASCX
    ''' <summary>cuando se selecciona una sucursal se selecciona el tercero al que pertenece
    ''' Cuando se muestra el control se habilita o inhabilita las propiedades para edicion</summary>
    ''' <remarks></remarks>
    Public Sub s_bus_sucursal(ByVal p_bol_llenarControles As Boolean)

        ' Runs only when a branch is selected (value above 0). It reloads the branch record and
        ' restricts the equipment and contact lookups to that branch. When p_bol_llenarControles
        ' is true and the form is new, it also copies the branch data into the fields.
        Dim l_dtt_direcciones As DataTable

        If bus_sucursal.ValorSeleccionado > 0 Then

            ' consulta_padres runs before the branch record is read, so any parent values it loads
            ' are in place before the filters below are built.
            consulta_padres()

            Dim objSuc As New capadatos.samm_datos.ter_sucursal(Me.bus_sucursal.ValorSeleccionado)

            ' A state id of 1 is treated as the normal state; any higher id shows a warning label
            ' naming the branch's third-party state.
            If objSuc.a_int_id_estadoTercero > 1 Then
                Me.lbl_sucursalBloqueado.Visible = True
                Me.lbl_sucursalBloqueado.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "sucursalBloqueado") & New samm_datos.ter_estadoTercero(objSuc.a_int_id_estadoTercero).a_str_estadoTercero
            Else
                Me.lbl_sucursalBloqueado.Visible = False
            End If

            ' With a client chosen, the equipment filter is limited by client and by branch.
            ' Without one, only the branch limits it, and the client id sent in the parameters is
            ' taken from the branch record instead.
            If bus_tercero_cliente.ValorSeleccionado > 0 Then
                Me.bus_equipo.a_str_filtroTemporal = "id_tercero=" & Me.bus_tercero_cliente.ValorSeleccionado
                ' A non-empty recursive code matches the branch and every branch whose code starts
                ' with it. For example, code "001" with client 12 gives "id_tercero=12 and
                ' ter_sucursal_codigorecursiva like'001%'". An empty code falls back to an exact
                ' id_sucursal match.
                If objSuc.a_str_codigorecursiva <> "" Then
                    Me.bus_equipo.a_str_filtroTemporal &= " and ter_sucursal_codigorecursiva like'" & f_str_literalSql(objSuc.a_str_codigorecursiva) & "%'"
                Else
                    Me.bus_equipo.a_str_filtroTemporal &= " and id_sucursal=" & bus_sucursal.ValorSeleccionado
                End If


                ' These parameters go to the equipment lookup's search page. For client 12 and
                ' branch 5 the string is "&ter=12&suc=5&sol=1".
                Me.bus_equipo.a_str_parametros = "&ter=" & Me.bus_tercero_cliente.ValorSeleccionado & "&suc=" & Me.bus_sucursal.ValorSeleccionado & "&sol=1"

                Me.busContactos.a_str_parametros = "&ter=" & Me.bus_tercero_cliente.ValorSeleccionado & "&suc=" & Me.bus_sucursal.ValorSeleccionado
            Else
                Me.bus_equipo.a_str_parametros = "&ter=" & objSuc.a_int_id_tercero & "&suc=" & Me.bus_sucursal.ValorSeleccionado & "&sol=1"
                If objSuc.a_str_codigorecursiva <> "" Then
                    Me.bus_equipo.a_str_filtroTemporal = "  ter_sucursal_codigorecursiva like'" & f_str_literalSql(objSuc.a_str_codigorecursiva) & "%'"
                Else
                    Me.bus_equipo.a_str_filtroTemporal = " id_sucursal=" & bus_sucursal.ValorSeleccionado
                End If

                Me.busContactos.a_str_parametros = "&ter=" & objSuc.a_int_id_tercero & "&suc=" & Me.bus_sucursal.ValorSeleccionado
            End If

            ' Equipment is rebound on every branch change, so the filter set above takes effect
            ' immediately.
            Me.bus_equipo.s_enlazar()

            If p_bol_llenarControles And Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then
                s_llenarcontroles(objSuc)

            End If
            ' Only the id_contacto column of the branch's contact links is read. The list feeds
            ' the contact lookup filter below.
            l_dtt_direcciones = ter_contacto_sucursal.f_dttter_contacto_sucursales("id_sucursal=" & Me.bus_sucursal.ValorSeleccionado, "", "id_contacto", _
                                                                                       web.f_str_empresaActual("ter_contacto"))
            ' When the branch has no linked contacts, the contact lookup's filter and selection
            ' are left as they were and it is not rebound.
            If l_dtt_direcciones.Rows.Count > 0 Then
                ' The contact ids are joined with commas, so ids 3 and 8 produce "id in (3,8)".
                Me.busContactos.a_str_filtroTemporal = "id in (" & Miscelanea.f_str_campoToComas(l_dtt_direcciones, "id_contacto", ",") & ")"
                ' The selection is only reset on a brand-new record. An existing record keeps its
                ' saved contacts.
                If Me.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo And Me.a_int_idRegistroSeleccionado = 0 Then

                    Me.busContactos.ValorSeleccionado = ""

                    ' With exactly one contact linked to the branch, that contact is preselected.
                    ' With two or more, the selection stays empty.
                    If l_dtt_direcciones.Rows.Count = 1 Then
                        Me.busContactos.ValorSeleccionado = l_dtt_direcciones.Rows(0).Item("id_contacto")
                    End If

                End If
                Me.busContactos.s_enlazar()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Fills the form from the source document whose id is in the "src" query value. The priority
    ''' is matched by code rather than id, so it maps onto the priority with the same code under
    ''' this page's document type. Each source type (request, work order, quote, rental) copies a
    ''' different set of fields.
    ''' </summary>
    Public Sub s_precargarInfo()

        Dim objDoc As New samm_datos.doc_documento(CInt(Request.QueryString.Item("src")))
        Dim objSt As New samm_datos.doc_subtipoDocumento(objDoc.a_int_id_subtipoDocumento)
        Dim dttFlujo As DataTable
        Dim dttPrioridad As DataTable = doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("prioridadDocumento_codigo='" & f_str_literalSql(New doc_prioridadDocumento(objDoc.a_int_id_prioridadDocumento).a_str_prioridadDocumento_codigo) & "' and id_tipodocumento=" & CType(Page, FormularioDocumento).tipoDocumento, "", "id", web.f_str_empresaActual("doc_prioridadDocumento"))
        ' In each case the client is set before s_bus_tercero(False) runs. The branch is assigned
        ' only after that call, and s_bus_equipo(False) runs last, so each handler sees the values
        ' set before it.
        Select Case objDoc.a_int_id_tipodocumento

            Case enu_tipoDocumento.Solicitud

                Dim objSol As New doc_documento_solicitud(objDoc.a_int_id)

                bus_equipo.ValorSeleccionado = objSol.a_int_id_equipo
                bus_tercero_cliente.ValorSeleccionado = objDoc.a_int_id_tercero_cliente
                bus_UsuarioAsignado.ValorSeleccionado = objDoc.a_int_id_usuario_asignado
                s_bus_tercero(False)
                bus_sucursal.ValorSeleccionado = objSol.a_int_id_sucursal
                s_bus_equipo(False)
                bus_zona.ValorSeleccionado = objSol.a_int_id_zona
                txt_notas.Texto = objSol.a_str_motivoServicio
                txt_solicitante.Text = objSol.a_str_solicitante
                txt_cargo.Text = objSol.a_str_cargo
                txt_direccion.Texto = objSol.a_str_direccion
                txt_telefono.Text = objSol.a_str_telefono
                txt_fax.Text = objSol.a_str_fax
                txt_email.Text = objSol.a_str_email


            Case enu_tipoDocumento.OrdenTrabajo

                Dim objOt As New doc_documento_ot(objDoc.a_int_id)

                bus_equipo.ValorSeleccionado = objOt.a_int_id_equipo
                bus_tercero_cliente.ValorSeleccionado = objDoc.a_int_id_tercero_cliente
                s_bus_tercero(False)
                bus_sucursal.ValorSeleccionado = objOt.a_int_id_sucursal
                s_bus_equipo(False)
                bus_zona.ValorSeleccionado = objOt.a_int_id_zona
                txt_telefono.Text = objOt.a_str_telefono
                txt_direccion.Texto = objOt.a_str_direccionUbicacion
                txt_email.Text = objOt.a_str_email
                txt_fax.Text = objOt.a_str_fax

            Case enu_tipoDocumento.Cotizacion
                Dim objCot As New doc_documento_cotizacion(objDoc.a_int_id)
                bus_equipo.ValorSeleccionado = objCot.a_int_id_equipo
                bus_tercero_cliente.ValorSeleccionado = objDoc.a_int_id_tercero_cliente
                s_bus_tercero(False)
                bus_sucursal.ValorSeleccionado = objCot.a_int_id_sucursal
                s_bus_equipo(False)

            Case enu_tipoDocumento.Alquiler
                Dim objAlq As New doc_documento_alquiler(objDoc.a_int_id)
                ' For a rental source, equipment is restricted to items in this rental's detail
                ' rows with estadoalquiler 1 or 2, and branches are restricted to the rental's
                ' client. Only the branch lookup is rebound here.
                bus_equipo.a_str_filtros = "id in (select id_equipo from equ_detalleAlquiler where active = 1 and [id_documento.alquiler] = " & objAlq.a_int_id & " and estadoalquiler Between 1 and 2)"
                bus_sucursal.a_str_filtros = " id_tercero = " & objAlq.a_int_id_tercero_cliente
                bus_sucursal.s_enlazar()

        End Select


        ' Only the first matching priority is used. Calling the selection handler applies that
        ' priority the same way a user selection would.
        If dttPrioridad.Rows.Count > 0 Then
            bus_prioridadDocumento.ValorSeleccionado = dttPrioridad.Rows(0).Item(0)
            bus_prioridadDocumento_seleccionar(Nothing, Nothing)
        End If
        ' Looks for the request subtypes that the document flow allows from the source's subtype
        ' and state. The destination id is aliased as id_destino for the lookups below.
        dttFlujo = doc_flujoDocumento.f_dttdoc_flujoDocumentos("doc_subtipodocumento_destino_id_tipodocumento=" & enu_tipoDocumento.Solicitud & " AND id_subtipoDocumento_origen=" & objDoc.a_int_id_subtipoDocumento & " AND id_estadotipoDocumento_origen=" & objDoc.a_int_id_estadoTipoDocumento, "", "id_subtipodocumento_destino as id_destino", web.f_str_empresaActual("doc_flujodocumento"))
        If dttFlujo.Rows.Count > 0 Then
            bus_subtipoDocumento.a_str_filtros = MyBase.f_str_obtenerFiltroDocumento(enu_tipoDocumento.Solicitud)
            bus_subtipoDocumento.s_enlazar()
            ' Subtype choice follows this order: a single allowed destination is selected
            ' directly; otherwise the "st" query value; otherwise the user's MenuEnHome
            ' preference, but only if it is one of the allowed destinations.
            If dttFlujo.Rows.Count = 1 Then
                bus_subtipoDocumento.ValorSeleccionado = dttFlujo.Rows(0).Item("id_destino")
            Else
                If Request.QueryString("st") <> "" Then
                    bus_subtipoDocumento.ValorSeleccionado = Request.QueryString("st")
                Else
                    If Request.QueryString("src") <> "" Then
                        Dim l_str_idSubtipoPreferencia As String = web.f_str_leerPreferencia(enu_preferencias.MenuEnHome.ToString)
                        If l_str_idSubtipoPreferencia <> "" Then

                            If dttFlujo.Select("id_destino ='" & l_str_idSubtipoPreferencia & "'").Length > 0 Then
                                bus_subtipoDocumento.ValorSeleccionado = l_str_idSubtipoPreferencia
                            End If
                        End If
                    End If
                End If
            End If

        Else
            ' With no flow row, subtype 1 is selected and the subtype lookup is not refiltered.
            bus_subtipoDocumento.ValorSeleccionado = 1
        End If

        ' The subtype handler runs in every branch of the choice above, including when no subtype
        ' was chosen from the flow.
        bus_subtipoDocumento_seleccionar(Nothing, Nothing)
        fec_fechasugerida_ff.FechaSeleccionada = objDoc.a_dat_fechaSugerida_fh
        bus_tercero_cliente.ValorSeleccionado = objDoc.a_int_id_tercero_cliente
        bus_tercero_proveedor.ValorSeleccionado = objDoc.a_int_id_tercero_proveedor

        ' For a user with the provider profile, the provider is overwritten with the third party
        ' of the contact linked to the current user. The first row's first column is used.
        If web.f_bln_esProveedor Then
            bus_tercero_proveedor.ValorSeleccionado = ter_contacto.f_dttter_contactos("id_usuario=" & web.f_int_usuarioActual, "", "id_tercero", "").Rows(0).Item(0)
        End If
        ' All contacts of the source document are joined into a comma list and set as the
        ' selection. The contact handler then runs as if the user had chosen them.
        busContactos.ValorSeleccionado = Miscelanea.f_str_campoToComas(doc_documento_contacto.f_dttdoc_documento_contactos("id_documento=" & CInt(Request.QueryString.Item("src")), "", "id_contacto", web.f_str_empresaActual("doc_documento_contacto")), "id_contacto", ",")

        Me.busContactos_seleccionar(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' cambiamos las propiedades obligatorias a false para que no presente error en el proceso de modificacion
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_quitarPropiedadesEdicion()
        ' Clearing these flags lets a record be modified without every required field filled.
        ' Clearing the limit-hour client id leaves the priority lookup without a target for the
        ' limit hour.
        fec_fecha_fh.a_bln_obligatorio = False
        fec_fechaLimite_fh.a_bln_obligatorio = False
        fec_fechasugerida_ff.a_bln_obligatorio = False
        bus_subtipoDocumento.a_bln_obligatorio = False
        bus_medioSolicitud.a_bln_obligatorio = False
        bus_UsuarioAsignado.a_bln_obligatorio = False
        bus_tercero_cliente.a_bln_obligatorio = False
        bus_UsuarioAsignado.a_bln_obligatorio = False
        bus_sucursal.a_bln_obligatorio = False

        bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = ""
        tax_taxonomia.a_bln_obligatorio = False

    End Sub
    ''' <summary>
    ''' Esta sub valida si los datos del cierre del documento ya fueron registrados o no para mostrar el campo.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub s_esconderCampoFechaCierre()

        ' In search mode the close date is always shown so it can be used as a criterion. In edit
        ' mode it is always hidden.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            lbl_fechaCierre_ff.Visible = True
            fec_fechaCierre_ff.Visible = True
        Else
            'Valida si ya tiene la fecha de cierre para ocultarla
            If fec_fechaCierre_ff.FechaSeleccionada <> CDate("01/01/1900") And fec_fechaCierre_ff.FechaSeleccionada <> Nothing And (Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Or Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo) Then
                lbl_fechaCierre_ff.Visible = True
                fec_fechaCierre_ff.Visible = True
            Else
                lbl_fechaCierre_ff.Visible = False
                fec_fechaCierre_ff.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' calculo de fecha limite 
    ''' habilita los controles fecha,hora , fecha limite y hora  para realizar el calculo con la aplicacion de la estrategia de prioridad.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_habilitarCalculoFechaLimite()


        ' Passes the browser ids of the date and hour boxes to the priority lookup, so its client
        ' script can read the current date and time and write the computed limit.
        bus_prioridadDocumento.a_str_clientIDTxtFechaActual = fec_fecha_fh.ClientIDFecha
        bus_prioridadDocumento.a_str_clientIDTxtHoraActual = fec_fecha_fh.ClientIDHora
        bus_prioridadDocumento.a_str_clientIDTxtFechaLimite = fec_fechaLimite_fh.ClientIDFecha
        bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = fec_fechaLimite_fh.ClientIDHora
        ' The postback flag is the inverse of the visibility of the lookup's inner drpListado
        ' dropdown.
        bus_prioridadDocumento.a_bol_postBack = Not CType(bus_prioridadDocumento.FindControl("drpListado"), DropDownList).Visible

    End Sub
    ''' <summary>
    ''' Metodo que ocultra los controles que se encuentran configurados para ocultar su presentacion para la empresa actual
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_ocultarSeleccionados()

        Dim l_dttConfig As DataTable

        ' Reads the company's CamposSolicitud setting from the param module. Its valor column is a
        ' comma list of the field numbers to show.
        l_dttConfig = gen_config.f_dttgen_configes("modulo = 'param' and eid=" & web.f_str_empresaActual & " and config='CamposSolicitud'", "eid", "valor", web.f_str_empresaActual)

        ' Without a configuration row, no field's visibility is changed here.
        If l_dttConfig.Rows.Count > 0 Then

            ' Each block below hides both the label and its input when the field's number is
            ' absent from the list. It also clears a value the hidden field could still hold.
            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Zona)) Then
                lbl_id_zona.Visible = False
                bus_zona.Visible = False
                ' A hidden required lookup holding -1 is set to 0.
                If bus_zona.a_bln_obligatorio And bus_zona.ValorSeleccionado = -1 Then
                    bus_zona.ValorSeleccionado = 0
                End If
            Else
                lbl_id_zona.Visible = True
                bus_zona.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.UsuarioAsignado)) Then
                lbl_usuarioAsignado.Visible = False
                bus_UsuarioAsignado.Visible = False
                If bus_UsuarioAsignado.a_bln_obligatorio And bus_UsuarioAsignado.ValorSeleccionado = -1 Then
                    bus_UsuarioAsignado.ValorSeleccionado = 0
                End If
            Else
                lbl_usuarioAsignado.Visible = True
                bus_UsuarioAsignado.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.MedioSolicitud)) Then
                lbl_id_medioSolicitud.Visible = False
                bus_medioSolicitud.Visible = False
                If bus_medioSolicitud.a_bln_obligatorio And bus_medioSolicitud.ValorSeleccionado = -1 Then
                    bus_medioSolicitud.ValorSeleccionado = 0
                End If
            Else
                lbl_id_medioSolicitud.Visible = True
                bus_medioSolicitud.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.FechaSugerida)) Then
                lbl_fechasugerida_ff.Visible = False
                fec_fechasugerida_ff.Visible = False
                ' A hidden required suggested date is reset to the 1900 "no date" value.
                If fec_fechasugerida_ff.a_bln_obligatorio And fec_fechasugerida_ff.FechaSeleccionada <> CDate("01/01/1900 ") Then
                    fec_fechasugerida_ff.FechaSeleccionada = CDate("01/01/1900 ")
                End If
            Else
                lbl_fechasugerida_ff.Visible = True
                fec_fechasugerida_ff.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.CodigoSolicitud)) Then
                lbl_documento_codigo.Visible = False
                txt_documento_codigo.Visible = False
            Else
                lbl_documento_codigo.Visible = True
                txt_documento_codigo.Visible = True
                ' When the code field is shown and its label is styled as required, any typed code
                ' is cleared.
                If lbl_documento_codigo.CssClass = "lblobligatorio" Then
                    txt_documento_codigo.Text = ""
                End If
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Contacto)) Then
                lbl_contacto.Visible = False
                busContactos.Visible = False
                ' A hidden required contact lookup with no selection is set to 0.
                If busContactos.a_bln_obligatorio And busContactos.ValorSeleccionado = "" Then
                    busContactos.ValorSeleccionado = 0
                End If
            Else
                lbl_contacto.Visible = True
                busContactos.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Cargo)) Then
                lbl_cargo.Visible = False
                txt_cargo.Visible = False
                ' For text fields, the text is cleared only when the label carries the
                ' lblobligatorio style.
                If lbl_cargo.CssClass = "lblobligatorio" Then
                    txt_cargo.Text = ""
                End If

            Else
                lbl_cargo.Visible = True
                txt_cargo.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Direccion)) Then
                lbl_direccion.Visible = False
                txt_direccion.Visible = False
                If lbl_direccion.CssClass = "lblobligatorio" Then
                    txt_direccion.Texto = ""
                End If
            Else
                lbl_direccion.Visible = True
                txt_direccion.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Telefono)) Then
                lbl_telefono.Visible = False
                txt_telefono.Visible = False
                ' The phone validator is switched off together with the field, so a hidden phone
                ' box cannot block submission. It is switched back on when the field is shown.
                rfv_telefono.Enabled = False
                If lbl_telefono.CssClass = "lblobligatorio" Then
                    txt_telefono.Text = ""
                End If
            Else
                rfv_telefono.Enabled = True

                lbl_telefono.Visible = True
                txt_telefono.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Email)) Then
                lbl_email.Visible = False
                txt_email.Visible = False
                If lbl_email.CssClass = "lblobligatorio" Then
                    txt_email.Text = ""
                End If
            Else
                lbl_email.Visible = True
                txt_email.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Fax)) Then
                lbl_fax.Visible = False
                txt_fax.Visible = False
                If lbl_fax.CssClass = "lblobligatorio" Then
                    txt_fax.Text = ""
                End If
            Else
                lbl_fax.Visible = True
                txt_fax.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.DepartamentoSolicitud)) Then
                lbl_id_departamentoSolicitud.Visible = False
                bus_departamentoSolicitud.Visible = False
                ' Unlike the other lookups, the department is reset from -1 to 0 whether or not it
                ' is required.
                If bus_departamentoSolicitud.ValorSeleccionado = -1 Then
                    bus_departamentoSolicitud.ValorSeleccionado = 0
                End If
            Else
                lbl_id_departamentoSolicitud.Visible = True
                bus_departamentoSolicitud.Visible = True
            End If

            If f_bln_ocultarCampo(l_dttConfig.Rows(0).Item("valor"), CInt(enu_camposSolicitud.Proveedor)) Then
                lbl_id_tercero_proveedor.Visible = False
                bus_tercero_proveedor.Visible = False
            Else
                lbl_id_tercero_proveedor.Visible = True
                bus_tercero_proveedor.Visible = True
            End If


        End If


    End Sub
    ''' <summary>
    ''' Metodo que determina si debe mostrar el campo en la interface
    ''' </summary>
    ''' <param name="p_str_campo">listado de campos , sera la configuracion de la empresa actual .</param>
    ''' <param name="p_str_nombreCampo">campos a evaluar.</param>
    ''' <returns>true o false deacuerdo a si search en la cadena de caracteres</returns>
    ''' <remarks></remarks>
    Private Shared Function f_str_literalSql(ByVal p_str_valor As String) As String
        ' Doubles single quotes so a value can sit inside a SQL string literal; "O'Brien" becomes
        ' "O''Brien". Concatenating with "" turns Nothing into an empty string first.
        Return (p_str_valor & "").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Returns True (hide) unless p_str_nombreCampo exactly matches one entry of the comma list.
    ''' The callers pass the enum's numeric value, which is converted to text. With valor "1,3,5",
    ''' field 3 is shown and field 4 is hidden. Entries are compared as-is, so " 3" with a space
    ''' does not match "3".
    ''' </summary>
    Private Function f_bln_ocultarCampo(ByVal p_str_campo As String, ByVal p_str_nombreCampo As String) As Boolean
        For Each l_str_palabra As String In CStr(p_str_campo).Split(",")
            If p_str_nombreCampo = l_str_palabra Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' metodo que calcula el listado de prioridades por estrategia con el objeto de realizar calculos en lado del cliente.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_estrategiaDocumento()
        ' Builds a script array of "priorityId|strategy" pairs for every request-type priority of
        ' the current company. The strategy name comes from a subquery on doc_estrategiaPrioridad.
        Dim strEstrategias As String = ""
        Dim dtt As DataTable = doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("id_tipoDocumento =" & enu_tipoDocumento.Solicitud, "", "( select estrategiaPrioridad from  doc_estrategiaPrioridad where id= id_estrategiaPrioridad)as estrategiaPrioridad,id,id_estrategiaPrioridad ", web.f_str_empresaActual)
        For Each row As DataRow In dtt.Rows
            ' Each row adds a leading comma. Rows id 4 with strategy "A" and id 7 with strategy
            ' "B" give ",'4|A','7|B'".
            strEstrategias &= ",'" & row.Item("id") & "|" & row.Item("estrategiaPrioridad") & "'"

        Next

        ' The leading comma is removed before wrapping in brackets, giving "['4|A','7|B']" and the
        ' script " estrategia = ['4|A','7|B'];". With no rows, no script is registered.
        If strEstrategias <> "" Then
            strEstrategias = "[" & strEstrategias.Remove(0, 1) & "]"

            ' Registering under the fixed key "vectorEstrategia" means a second call on the same
            ' page does not add the script again.
            Page.ClientScript.RegisterStartupScript( _
                                                   Page.GetType(), "vectorEstrategia", " estrategia = " & strEstrategias & ";", True)
        End If

    End Sub
    ''' <summary>
    ''' Metodo que asigna el tercero proveedor si el usuario actual es perfil proveedor
    ''' </summary>
    ''' <param name="p_obj_doc_documento_solicitud">objeto a modificar</param>
    ''' <returns>objeto con la modificacion asignada</returns>
    ''' <remarks></remarks>
    Private Function f_int_asignarProveedor(ByVal p_obj_doc_documento_solicitud As doc_documento_solicitud) As doc_documento_solicitud
        ' Sets the provider on the given request only when the current role is a provider and the
        ' request has no equipment (id 0). In every other case the object is returned unchanged.
        Dim usu As Integer = web.f_int_usuarioActual
        Dim obj As doc_documento_solicitud = p_obj_doc_documento_solicitud
        Dim idTer As Integer = Perfil.f_int_terceroAutenticado(usu, web.f_str_empresaActual)
        Dim esCliente As Boolean = Perfil.f_bool_esCliente(web.f_str_rolActual, web.f_str_empresaUsuario)
        Dim esProveedor As Boolean = Perfil.f_bool_esProveedor(web.f_str_rolActual, web.f_str_empresaUsuario)

        If esProveedor And obj.a_int_id_equipo = 0 Then
            obj.a_int_id_tercero_proveedor = idTer
        End If

        Return obj
    End Function
#Region "Metodo para filtrar los contactos"
    ''' <summary>
    ''' metodo que filtar los contactos de acuerdo si es proveedor o cliente 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_filtroContacto(Optional ByVal p_str_filtro As String = "")
        ' Without an explicit filter, contacts are limited to the authenticated third party. SQL
        ' AND binds tighter than OR, so both halves of the expression end up restricted to that
        ' third party: contacts whose user profile is client or provider flagged or who have no
        ' user, or contacts with a user whose profile id is not 3.
        If p_str_filtro = "" Then
            Dim idTer As Integer = Perfil.f_int_terceroAutenticado(web.f_int_usuarioActual, web.f_str_empresaActual)
            'si es proveedor se muestran los contactos que tengan un perfil de cliente , sirve para informar al cliente que se genero un documento 
            busContactos.a_str_filtroTemporal = "((seg_usuario_id_perfil in (select id from [seg_perfil] where paraCliente=1 or paraProveedor=1)or id_usuario=0) and id_tercero=" & idTer & ") OR (seg_usuario_id_perfil<>3 and id_usuario>0) and id_tercero=" & idTer
        Else
            busContactos.a_str_filtroTemporal = p_str_filtro
        End If
        ' The lookup is rebound in both cases so the new filter applies at once.
        busContactos.s_enlazar()
    End Sub
#End Region

End Class
