' Handles the lookup-driven behaviour of the request-document form control. It restricts branches
' for client users, reacts to changes in the equipment, subtype, priority and contact lookups, and
' sets up labels and lookup filters when the control is initialised. Choosing equipment can show
' an hour-meter field, fill related controls, bind the equipment orders panel with status and
' buyer notes, and default the service provider. The subtype narrows the priority list, and the
' priority sets the limit date. Most handlers act only when a_enu_estadoFormulario is 0, and some
' also require that no record is selected.
Imports System.Data
Imports samm_logica
Imports capadatos.samm_datos
Imports samm_web
Imports samm_controles
Imports Resources

Partial Public Class controles_seg_doc_documento_solicitud
    Inherits formularioASCX

    ''' <summary>
    ''' Builds the branch lookup filter. Users who are not clients get "1 = 1", which matches every
    ''' row. For a client user it tries the branches tied to the user's own contact first, then the
    ''' branches of any contact of the user's third party. Any branch found restricts to that
    ''' list, e.g. branches 4 and 7 give "id_sucursal in (4,7)".
    ''' </summary>
    Private Function f_str_filtroSucursal(ByVal p_str_columna As String) As String
        Dim str_filtro As String = "1 = 1"
        Dim bln_EsCliente As Boolean = web.f_bln_esCliente
        If bln_EsCliente Then
            ' The company is passed only when ter_sucursal is a multi-company table. Otherwise an
            ' empty string is passed. The same pattern is used in the two fallback queries below.
            Dim dtt_TerceroContactosi As DataTable = ter_contacto_sucursal.f_dttter_contacto_sucursales("ter_contacto_id_usuario = " & web.f_int_usuarioActual & " and active = 1", "id_sucursal", "distinct id_sucursal", IIf(Aplicacion.f_bol_tablaMultiempresa("ter_sucursal"), web.f_str_empresaActual, ""))
            If (dtt_TerceroContactosi.Rows.Count <= 0) Then
                ' Fallback for when the user's own contact has no active branches: it collects the
                ' branches of every contact that belongs to any third party the user is a contact
                ' of.
                dtt_TerceroContactosi = ter_contacto_sucursal.f_dttter_contacto_sucursales(" ter_contacto_id_tercero in (select id_tercero from ter_contacto where id_usuario =  " & web.f_int_usuarioActual() & " ) and active = 1  ", "id_sucursal", "distinct id_sucursal", IIf(Aplicacion.f_bol_tablaMultiempresa("ter_sucursal"), web.f_str_empresaActual, ""))
            End If
            If (dtt_TerceroContactosi.Rows.Count > 0) Then
                str_filtro = p_str_columna & " in (" & Miscelanea.f_str_campoToComas(dtt_TerceroContactosi, "id_sucursal", ",") & ")"
            Else
                Dim int_idTercero As Integer = web.f_int_clienteAutenticado
                ' Last fallback, using the authenticated client third party. The filter is built
                ' from whatever this query returns.
                dtt_TerceroContactosi = ter_contacto_sucursal.f_dttter_contacto_sucursales(" ter_contacto_id_tercero =  " & int_idTercero, "id_sucursal", "distinct id_sucursal", IIf(Aplicacion.f_bol_tablaMultiempresa("ter_sucursal"), web.f_str_empresaActual, ""))
                str_filtro = p_str_columna & " in (" & Miscelanea.f_str_campoToComas(dtt_TerceroContactosi, "id_sucursal", ",") & ")"
            End If
        End If
        Return str_filtro
    End Function
    ''' <summary>
    ''' Runs when the equipment lookup changes. p_bol_llenarcontroles asks for the other controls to
    ''' be filled from the equipment, but only while a_enu_estadoFormulario is 0.
    ''' </summary>
    Private Sub s_bus_equipo(ByVal p_bol_llenarcontroles As Boolean)
        If bus_equipo.ValorSeleccionado > 0 Then
            ' Only the "CamposSolicitud" parameter row is acted on. Its valor is a comma-separated
            ' list of numeric item codes, and only item 12 has handling here.
            Dim dat_configCamposOT As DataTable = gen_config.f_dttgen_configes("modulo = 'param' and eid=" & web.f_str_empresaActual & "", "eid", "config, valor, descripcion", web.f_str_empresaActual)
            For Each dtr_rowDatos As DataRow In dat_configCamposOT.Rows
                Dim str_valor As String = CType(dtr_rowDatos.Item("valor"), String)
                Dim str_descripcion As String = CType(dtr_rowDatos.Item("descripcion"), String)
                Select Case dtr_rowDatos.Item("config")
                    Case "CamposSolicitud"
                        ' A value such as "3,12," splits into "3", "12" and "". Empty items are
                        ' skipped, and CDbl would throw on any item that is not numeric.
                        Dim str_items() As String = str_valor.Split(",")
                        For Each str_item As String In str_items
                            If str_item <> "" Then
                                Select Case CDbl(str_item)
                                    Case 12
                                        Dim equ_equipo As New equ_equipo(CType(bus_equipo.ValorSeleccionado, Integer), web.f_int_usuarioActual)
                                        ' The hour-meter label and text box are shown only when
                                        ' the equipment's catalog entry handles an hour meter.
                                        lbl_horometro.Visible = Equipo.f_bol_manejaHorometro(equ_equipo.a_int_id_catalogo_equipo)
                                        txt_horometro.Visible = lbl_horometro.Visible
                                        ' The reading is a Double that is turned into text and
                                        ' then converted implicitly to Integer, so the tooltip
                                        ' shows a rounded value. For example, 1234.6 becomes 1235.
                                        Dim int_ultimoHorometro As Integer = equ_equipo.a_dbl_horometroActual.ToString
                                        Dim str_fechaHorometro As String = equ_equipo.a_dat_ultimaLectura_fh.ToString
                                        Dim str_labelListado As String = web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "ultimoHorometro").ToString
                                        Dim str_labelFecha As String = web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "fechaHorometro").ToString
                                        ' Limits keystrokes to numbers, using the current
                                        ' culture's decimal separator so that typed decimals match
                                        ' server-side parsing.
                                        txt_horometro.Attributes("onkeypress") = "javascript:return pulsaNumero(event,this.id,false,false,'" & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator & "');"
                                        ' The tooltip shows the last reading and its date. The
                                        ' bubble is positioned absolutely with a high z-index so
                                        ' it renders above the form.
                                        txt_horometro.Attributes.Add("onmouseover", "javascript:s_mostrarBocadillo(event,'<strong>" & str_labelListado & ": </strong>" & int_ultimoHorometro & "<br /><strong>" & str_labelFecha & ": </strong>" & str_fechaHorometro & "'); document.getElementById('tbl_bocadillo').style.position='absolute'; document.getElementById('tbl_bocadillo').style.zIndex='100000';")
                                        txt_horometro.Attributes.Add("onmouseout", "javascript:document.getElementById('tbl_bocadillo').style.display='none';")
                                End Select
                            End If
                        Next
                End Select
            Next
            ' A second equipment instance, loaded with user id -1, is used for filling controls,
            ' for the status and buyer notes, and for the default provider.
            Dim equ_equipoid As equ_equipo = New equ_equipo(bus_equipo.ValorSeleccionado, -1)
            If (p_bol_llenarcontroles And a_enu_estadoFormulario = 0) Then
                ' The priority list is rebound before the equipment id is handed to it. When
                ' filling is not requested, the equipment id on the priority lookup is reset to 0.
                Me.bus_prioridadDocumento.s_enlazar()
                bus_prioridadDocumento.a_int_idEquipoPrioridad = bus_equipo.ValorSeleccionado
                Me.s_llenarcontroles(equ_equipoid)
            Else
                bus_prioridadDocumento.a_int_idEquipoPrioridad = 0
            End If
            eqOts.Visible = True
            eqOts.a_ind_idEquipo = bus_equipo.ValorSeleccionado
            ' The orders panel is tied to both the equipment and the document that is currently
            ' selected. Its info text is reset before being rebuilt below.
            eqOts.a_ind_idDocumento = a_int_idRegistroSeleccionado()
            eqOts.a_str_infoEquipo = ""
            ' A status line is added only for existing equipment whose status id is not 1. In that
            ' case the buyer note follows after a <br/>. In the other branch the buyer note stands
            ' alone.
            If (equ_equipoid.a_int_id_estadoEquipo() <> 1) And (equ_equipoid.a_int_id() <> 0) Then
                Dim estadoEquipo As New equ_estadoEquipo(equ_equipoid.a_int_id_estadoEquipo, -1)
                eqOts.a_str_infoEquipo = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "estado") & ": " & estadoEquipo.a_str_estadoEquipo()
                eqOts.a_bol_mostrarInfoEquipo = True
                ' The buyer note appears only when a buyer is set (id > 0) and it differs from the
                ' owning third party.
                If (equ_equipoid.a_int_id_tercero_comprador <> equ_equipoid.a_int_id_tercero) And equ_equipoid.a_int_id_tercero_comprador > 0 Then
                    eqOts.a_str_infoEquipo = eqOts.a_str_infoEquipo & "<br/>" & web.f_str_textoDesdeArchivoRecurso("res_metadata", "equ_detallealquiler_id_tercero") & " " & web.f_str_textoDesdeArchivoRecurso("res_metadata", "equ_equipo_id_tercero_comprador") & ": " & New ter_tercero(equ_equipoid.a_int_id_tercero_comprador, web.f_int_usuarioActual).a_str_tercero
                End If
            Else
                If (equ_equipoid.a_int_id_tercero_comprador <> equ_equipoid.a_int_id_tercero) And equ_equipoid.a_int_id_tercero_comprador > 0 Then
                    eqOts.a_str_infoEquipo = eqOts.a_str_infoEquipo & web.f_str_textoDesdeArchivoRecurso("res_metadata", "equ_detallealquiler_id_tercero") & " " & web.f_str_textoDesdeArchivoRecurso("res_metadata", "equ_equipo_id_tercero_comprador") & ": " & New ter_tercero(equ_equipoid.a_int_id_tercero_comprador, web.f_int_usuarioActual).a_str_tercero
                Else
                    eqOts.a_str_infoEquipo = String.Empty
                End If
            End If
            ' The provider is defaulted from the equipment's service third party for a new record,
            ' or when no provider has been chosen. An existing non-zero choice on a saved record
            ' is kept.
            If Me.a_int_idRegistroSeleccionado() = 0 Or bus_tercero_proveedor.ValorSeleccionado = 0 Then
                bus_tercero_proveedor.ValorSeleccionado = Equipo.f_int_terceroServicio(equ_equipoid)
            End If
            ' Bound last, so the panel uses the equipment, document and info text set above.
            eqOts.s_enlazar()
        Else
            eqOts.Visible = False
            ' With no equipment, the provider is cleared under the same condition that would
            ' otherwise default it.
            If Me.a_int_idRegistroSeleccionado() = 0 Or bus_tercero_proveedor.ValorSeleccionado = 0 Then
                bus_tercero_proveedor.ValorSeleccionado = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs only for a new record in state 0. It sets the prefix from the chosen subtype and
    ''' narrows the priority list to that subtype.
    ''' </summary>
    Protected Sub bus_subtipoDocumento_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_subtipoDocumento.seleccionar
        If Me.a_int_idRegistroSeleccionado() = 0 AndAlso Me.a_enu_estadoFormulario = 0 Then
            CType(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, False, False)
            If (bus_subtipoDocumento.ValorSeleccionado > 0) Then
                Dim dtt_prioridadSubtipoDocumentos As DataTable = doc_prioridadSubtipoDocumento.f_dttdoc_prioridadSubtipoDocumentos("id_subtipoDocumento = " & bus_subtipoDocumento.ValorSeleccionado, "", "", web.f_str_empresaActual)
                ' If the subtype has no linked priorities, the temporary filter is cleared and the
                ' list is rebound without it.
                If dtt_prioridadSubtipoDocumentos.Rows.Count > 0 Then
                    ' Priorities 2 and 5, for example, give the filter " id in (2,5 )".
                    Me.bus_prioridadDocumento.a_str_filtroTemporal = " id in (" & Miscelanea.f_str_campoToComas(dtt_prioridadSubtipoDocumentos, "id_prioridadDocumento", ",") & " )"
                Else
                    Me.bus_prioridadDocumento.a_str_filtroTemporal = ""
                End If
                bus_prioridadDocumento.s_enlazar()
            End If
        End If
    End Sub
    Protected Sub bus_prioridadDocumento_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_prioridadDocumento.seleccionar
        If Me.a_enu_estadoFormulario = 0 Then
            ' Uses the document date as the base, unless that date is unset (1/1/1900 or
            ' Date.MinValue), in which case the configured date is used. The limit date is
            ' computed from the priority, this base date and the selected equipment.
            fec_fechaLimite_fh.FechaSeleccionada = Documento.f_dat_fechaLimite(bus_prioridadDocumento.ValorSeleccionado, IIf(fec_fecha_fh.FechaSeleccionada <> #1/1/1900# And fec_fecha_fh.FechaSeleccionada <> Date.MinValue, fec_fecha_fh.FechaSeleccionada, web.f_dta_fechaConfigurada), New equ_equipo(bus_equipo.ValorSeleccionado, -1))
        End If
    End Sub
    Protected Sub busContactos_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles busContactos.seleccionar
        If busContactos.ValorSeleccionado <> "" Then
            ' Fills controls from the contact for a new record in state 0, or at any time in state
            ' 3.
            If (Me.a_int_idRegistroSeleccionado() = 0 And Me.a_enu_estadoFormulario() = 0) Or Me.a_enu_estadoFormulario() = 3 Then
                ' The selected value is comma-separated, and its first part is the contact id. For
                ' example, "15,..." loads contact 15.
                s_llenarcontroles(New ter_contacto(CInt((busContactos.ValorSeleccionado.Split(",")(0))), -1))
            End If
        End If
    End Sub
    ''' <summary>
    ''' The order of steps matters. The equipment and client filters set earlier are overwritten
    ''' when the user is tied to a third party, so those assignments must stay after the taxonomy
    ''' and prospect settings.
    ''' </summary>
    Public Sub s_inicializarControles()
        camposRequeridosObligatorios()
        ' A positive result means the current user is tied to a third party. That id later
        ' restricts the branch, equipment and client lookups.
        Dim int_idTercero As Integer = samm_logica.Perfil.f_int_terceroAutenticado(CStr(web.f_int_usuarioActual), web.f_str_empresaActual)
        lbl_id_departamentoSolicitud.Text = res_metadata.doc_documento_solicitud_id_departamentosolicitud
        lbl_id_medioSolicitud.Text = res_metadata.doc_documento_solicitud_id_mediosolicitud
        lbl_id_equipo.Text = res_metadata.doc_documento_solicitud_id_equipo
        lbl_id_sucursal.Text = res_metadata.doc_documento_solicitud_id_sucursal
        lbl_id_zona.Text = res_metadata.doc_documento_solicitud_id_zona
        lbl_fecha_fh.Text = res_metadata.doc_documento_fecha_fh
        lbl_contacto.Text = res_etiquetas_ort.contactos
        lbl_fechasugerida_ff.Text = res_metadata.doc_documento_fechasugerida_fh
        lbl_fechaLimite_fh.Text = res_metadata.doc_documento_fechalimite_fh
        lbl_cargo.Text = res_metadata.doc_documento_solicitud_cargo
        lbl_direccion.Text = res_metadata.doc_documento_solicitud_direccion
        lbl_email.Text = res_metadata.doc_documento_solicitud_email
        lbl_fax.Text = res_metadata.doc_documento_solicitud_fax
        lbl_telefono.Text = res_metadata.doc_documento_solicitud_telefono
        lbl_solicitante.Text = res_metadata.doc_documento_solicitud_solicitante
        lbl_notas.Text = res_metadata.doc_documento_solicitud_motivoservicio
        lbl_fechaCierre_ff.Text = res_metadata.doc_documento_fechacierre_ff
        lbl_solucionTelefonica.Text = res_metadata.doc_documento_solicitud_soluciontelefonica
        lbl_documento_codigo.Text = res_metadata.doc_documento_documento_codigo
        lbl_id_subtipoDocumento.Text = res_metadata.doc_documento_id_subtipodocumento
        lbl_id_tercero_cliente.Text = res_metadata.doc_documento_id_tercero_cliente
        lbl_id_tercero_proveedor.Text = res_metadata.doc_documento_id_tercero_proveedor
        lbl_id_prioridadDocumento.Text = res_metadata.doc_documento_id_prioridaddocumento
        lbl_usuarioAsignado.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_ot_usuario_asignado")
        ' The subtype lookup is limited to request-type subtypes and bound immediately, so its
        ' list is ready before any selection event fires.
        Me.bus_subtipoDocumento.a_str_filtros = MyBase.f_str_obtenerFiltroDocumento(enu_tipoDocumento.Solicitud)
        bus_subtipoDocumento.s_enlazar()
        Me.bus_UsuarioAsignado.a_str_filtros = "habilitado=1"
        txt_prefijo.Style("text-align") = "right"
        lbl_estados.Text = res_metadata.doc_estadotipodocumento_estadotipodocumento
        Me.bus_estados.a_str_filtros = "id_tipoDocumento=" & enu_tipoDocumento.Solicitud
        vlsFormulario.HeaderText = res_mensajes.camposObligatorios
        bus_tercero_cliente.a_bln_habilitaEdicion = True
        bus_sucursal.a_bln_habilitaEdicion = True
        bus_equipo.a_bln_habilitaEdicion = True

        ' Requires the PermitirServicioProspecto config row to exist, because Rows(0) throws when
        ' the table is empty.
        Dim strPermitirServicioProspecto As String = gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'PermitirServicioProspecto'", "eid", "id, config,valor", web.f_str_empresaActual).Rows(0).Item("valor").ToString
        ' Clients only when the setting contains "False" and the control is not in search mode.
        ' Otherwise prospects are also allowed.
        If strPermitirServicioProspecto <> "" And strPermitirServicioProspecto.Contains("False") And Not Me.m_bol_buscar Then
            bus_tercero_cliente.a_str_filtros = "esCliente=1"
        Else
            bus_tercero_cliente.a_str_filtros = "(esProspecto=1 or esCliente=1)"
        End If

        bus_prioridadDocumento.a_str_clientIDTxtFechaLimite = fec_fechaLimite_fh.ClientIDFecha
        ' In state 1 the client ids for the prefix box and the limit-hour box are cleared.
        If Me.a_enu_estadoFormulario = 1 Then
            bus_subtipoDocumento.a_str_clientIDTxtPrefijo = ""
            bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = ""
        End If
        bus_tercero_proveedor.a_str_filtros = "esProveedor=1"
        lbl_sucursalBloqueado.Text = ""
        lbl_sucursalBloqueado.Visible = False
        lbl_taxonomia.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "taxonomia")
        Dim str_utilizaTaxonomia As String = Aplicacion.f_str_parametroGeneral(enu_config.OTTaxonomiaCatalogoEquipos.ToString, "ots", web.f_str_empresaActual)
        ' An empty or "0" parameter hides the taxonomy row and leaves equipment unfiltered. Any
        ' other value limits equipment to the machinery-and-equipment catalog subtype.
        If str_utilizaTaxonomia = "" Or str_utilizaTaxonomia = "0" Then
            tr_taxonomia.Visible = False
            bus_equipo.a_str_filtros = ""
        Else
            tr_taxonomia.Visible = True
            bus_equipo.a_str_filtros = "cat_catalogo_equipo_id_subTipoCatalogo=" & enu_subtipocat.Maquinaria_y_Equipo
        End If
        s_ocultarSeleccionados()
        ' Client users see only their own branches, equipment and third party. This replaces the
        ' taxonomy filter and the prospect/client filter.
        If int_idTercero > 0 Then
            bus_sucursal.a_str_filtros = "id_tercero=" & int_idTercero
            bus_equipo.a_str_filtros = "id_tercero=" & int_idTercero
            bus_tercero_cliente.a_str_filtros = "id=" & int_idTercero
        End If
        Me.bus_departamentoSolicitud.a_str_filtros = "recibeSolicitudes=1"
        Dim bol_esUsuarioHijo As Boolean = Aplicacion.f_bol_usuarioHijo(web.f_int_usuarioActual())
        ' Child users get the contact filter from s_filtroContacto. All other users have the
        ' temporary contact filter cleared.
        If bol_esUsuarioHijo Then
            Me.s_filtroContacto("")
        Else
            Me.busContactos.a_str_filtroTemporal = ""
        End If
    End Sub
End Class
