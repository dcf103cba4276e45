Imports samm_logica
Imports System.Data
Imports capadatos
Imports capadatos.samm_datos
Partial Class controles_seg_doc_documento_entrada
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Rebinds the contacts picker to the branch chosen in bus_sucursal and does nothing when no
    ''' branch is selected (a value of 0 or less). When p_bol_llenarControles is true and the form
    ''' is new, it also copies the branch's client, address and phone into the form. The branch
    ''' selection handler passes true only while no record is selected, and s_precargarInfo passes
    ''' true for workshop work orders.
    ''' </summary>
    Sub s_bus_sucursal(ByVal p_bol_llenarControles As Boolean)
        Dim v_int_id_terceroAutenticado As Integer = samm_logica.Perfil.f_int_terceroAutenticado(samm_web.web.f_int_usuarioActual, samm_web.web.f_str_empresaActual)
        If bus_sucursal.ValorSeleccionado > 0 Then
            Dim v_obj_ter_sucursal As New samm_datos.ter_sucursal(bus_sucursal.ValorSeleccionado)
            ' The contacts picker is scoped by query-string style parameters. The selected client
            ' wins; otherwise the branch's own third party is used. For example, client 0 and
            ' branch 12 owned by third party 40 give "&ter=40&suc=12".
            If bus_tercero_cliente.ValorSeleccionado > 0 Then
                busContactos.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado & "&suc=" & bus_sucursal.ValorSeleccionado
            Else
                busContactos.a_str_parametros = "&ter=" & v_obj_ter_sucursal.a_int_id_tercero & "&suc=" & bus_sucursal.ValorSeleccionado
            End If
            ' Delivery fields are overwritten only on a new form, so editing an existing document
            ' never replaces what was saved.
            If p_bol_llenarControles And a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then
                s_llenarcontroles(v_obj_ter_sucursal)
            End If
            'lleno los contactos de la sucursal
            Dim v_dtt_contactosSucursales As DataTable = samm_datos.ter_contacto_sucursal.f_dttter_contacto_sucursales("id_sucursal=" & bus_sucursal.ValorSeleccionado, "", "id_contacto", samm_web.web.f_str_empresaActual("ter_contacto"))
            ' Filtering and the default contact apply only when the branch has at least one linked
            ' contact; otherwise the picker keeps whatever filter it already had.
            If v_dtt_contactosSucursales.Rows.Count > 0 Then
                Dim v_bol_esUsuarioHijo As Boolean = samm_logica.Aplicacion.f_bol_usuarioHijo(samm_web.web.f_int_usuarioActual)
                If v_bol_esUsuarioHijo Then
                    'no filtro los perfiles si es un usuario hijo
                    s_filtroContacto()
                Else
                    ' Limits the picker to this branch's contacts. f_str_campoToComas joins the
                    ' id_contacto column, so linked contacts 7 and 9 give the filter "id in
                    ' (7,9)".
                    s_filtroContacto("id in (" & samm_logica.Miscelanea.f_str_campoToComas(v_dtt_contactosSucursales, "id_contacto") & ")")
                End If
                ' The first linked contact is preselected only while creating a brand-new record,
                ' so a saved document's contact is not replaced.
                If a_enu_estadoFormulario = enu_estadoFormulario.nuevo And a_int_idRegistroSeleccionado = 0 Then
                    busContactos.ValorSeleccionado = v_dtt_contactosSucursales.Rows(0)("id_contacto")
                End If
                ' s_filtroContacto already bound the picker before the default value was assigned,
                ' so it is bound again here after the selection.
                busContactos.s_enlazar()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the deadline whenever a priority is picked, but only on a new form. The base date
    ''' is the entered document date unless it holds the 1/1/1900 sentinel or is empty, in which
    ''' case the configured date from samm_web.web is used. s_precargarInfo also calls this handler
    ''' directly with Nothing arguments, so it must not depend on sender or e.
    ''' </summary>
    Protected Sub bus_prioridadDocumento_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_prioridadDocumento.seleccionar
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then
            fec_fechaLimite_fh.FechaSeleccionada = samm_logica.Documento.f_dat_fechaLimite(bus_prioridadDocumento.ValorSeleccionado, IIf(fec_fecha_fh.FechaSeleccionada <> #1/1/1900# And fec_fecha_fh.FechaSeleccionada <> Nothing, fec_fecha_fh.FechaSeleccionada, samm_web.web.f_dta_fechaConfigurada), New samm_datos.equ_equipo)
        End If
    End Sub

#Region "estrategia"
    ''' <summary>
    ''' Deadline is the base date plus the priority's response time in hours. For example, a base of
    ''' 10:00 with a_int_tiempoRespuesta 24 gives 10:00 on the next day.
    ''' </summary>
    Private Function f_dat_fechaLimite(ByVal p_int_idPrioridad As Integer, ByVal p_dat_fecha As Date) As Date

        Dim v_obj_doc_prioridadDocumento As New samm_datos.doc_prioridadDocumento(p_int_idPrioridad, samm_web.web.f_int_usuarioActual)
        Return p_dat_fecha.AddHours(v_obj_doc_prioridadDocumento.a_int_tiempoRespuesta)
    End Function
#End Region

    ''' <summary>
    ''' Prefills a new entry document from the source document whose id arrives in the "src" query
    ''' string. It maps the priority, currency and document link first, then copies the client,
    ''' branch and delivery fields according to the source type. It then suggests a subtype from the
    ''' document flow table and finally sets the suggested date, client, provider and contacts.
    ''' </summary>
    Public Sub s_precargarInfo()
        Dim v_obj_documento As New samm_datos.doc_documento(Request.QueryString.Item("src"))
        Dim v_obj_doc_prioridadDocumento As New samm_datos.doc_prioridadDocumento(v_obj_documento.a_int_id_prioridadDocumento)
        ' The source's priority belongs to another document type, so the equivalent priority is
        ' looked up by the same prioridadDocumento_codigo within this page's tipoDocumento, and
        ' the first matching id is used. Page must be a samm_web.FormularioDocumento, or the CType
        ' throws.
        Dim v_dtt_doc_prioridadDocumentos As DataTable = samm_datos.doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("prioridadDocumento_codigo='" & v_obj_doc_prioridadDocumento.a_str_prioridadDocumento_codigo & "' and id_tipodocumento=" & CType(Page, samm_web.FormularioDocumento).tipoDocumento, "", "id", samm_web.web.f_str_empresaActual("doc_prioridadDocumento"))
        If v_dtt_doc_prioridadDocumentos.Rows.Count > 0 Then
            bus_prioridadDocumento.ValorSeleccionado = v_dtt_doc_prioridadDocumentos.Rows(0)(0)
            ' Calls the handler directly so the deadline is recalculated from the mapped priority.
            bus_prioridadDocumento_seleccionar(Nothing, Nothing)
        End If
        ' Stays Nothing unless the source is a work order; later checks use it to decide whether
        ' the client is reassigned.
        Dim v_obj_doc_documento_orden As doc_documento_ot = Nothing

        rbl_esPorAjuste.SelectedValue = 0
        ' The source document is loaded again only to read its type id as the enum that drives the
        ' Select Case.
        Dim v_enu_tipoDocumento As samm_logica.enu_tipoDocumento = New samm_datos.doc_documento(Request.QueryString.Item("src")).a_int_id_tipodocumento
        bus_documento.ValorSeleccionado = Request.QueryString.Item("src")
        bus_moneda.ValorSeleccionado = v_obj_documento.a_int_id_moneda

        ' In each case the client is assigned before s_bus_tercero(False) runs, and the branch is
        ' assigned after it; keep that order when adding types.
        Select Case v_enu_tipoDocumento
            Case samm_logica.enu_tipoDocumento.solicitud
                Dim v_obj_doc_documento_solicitud As New doc_documento_solicitud(v_obj_documento.a_int_id)
                bus_tercero_cliente.ValorSeleccionado = v_obj_documento.a_int_id_tercero_cliente
                s_bus_tercero(False)
                bus_sucursal.ValorSeleccionado = v_obj_doc_documento_solicitud.a_int_id_sucursal
                txt_telefonoEntrega.Text = v_obj_doc_documento_solicitud.a_str_telefono
                txt_direccionEntrega.Texto = v_obj_doc_documento_solicitud.a_str_direccion
            Case samm_logica.enu_tipoDocumento.OrdenTrabajo


                v_obj_doc_documento_orden = New doc_documento_ot(v_obj_documento.a_int_id)

                bus_tercero_cliente.ValorSeleccionado = v_obj_documento.a_int_id_tercero_cliente
                ' Workshop work orders force the en-taller subtype and set the branch, then rebind
                ' the three pickers before s_bus_tercero(True) and s_bus_sucursal(True). This
                ' loads the branch's contacts and, on a new form, the branch's client, address and
                ' phone.
                If v_obj_doc_documento_orden.a_bol_enTaller Then
                    bus_subtipoDocumento.ValorSeleccionado = enu_subTipoDoc_ingreso.mantenimiento_correctivo_en_taller
                    bus_sucursal.ValorSeleccionado = v_obj_doc_documento_orden.a_int_id_sucursal
                    bus_sucursal.s_enlazar()
                    bus_tercero_cliente.s_enlazar()
                    bus_subtipoDocumento.s_enlazar()
                    s_bus_tercero(True)
                    s_bus_sucursal(True)


                Else
                    ' Non-workshop work orders take phone and address from the work order itself
                    ' rather than from the branch.
                    s_bus_tercero(False)
                    bus_subtipoDocumento.s_enlazar()
                    bus_sucursal.ValorSeleccionado = v_obj_doc_documento_orden.a_int_id_sucursal
                    txt_telefonoEntrega.Text = v_obj_doc_documento_orden.a_str_telefono
                    txt_direccionEntrega.Texto = v_obj_doc_documento_orden.a_str_direccionUbicacion
                End If
                ' The requester always comes from the work order's contact, for both workshop and
                ' non-workshop orders; s_bus_sucursal does not touch this field.
                txt_solicitante.Text = v_obj_doc_documento_orden.a_str_contacto
            Case samm_logica.enu_tipoDocumento.cotizacion
                Dim v_obj_doc_documento_cotizacion As New doc_documento_cotizacion(v_obj_documento.a_int_id)
                bus_tercero_cliente.ValorSeleccionado = v_obj_documento.a_int_id_tercero_cliente
                s_bus_tercero(False)
                bus_sucursal.ValorSeleccionado = v_obj_doc_documento_cotizacion.a_int_id_sucursal
            Case samm_logica.enu_tipoDocumento.requisicion
                Dim v_obj_doc_documento_requisicion As New doc_documento_requisicion(v_obj_documento.a_int_id)
                bus_tercero_cliente.ValorSeleccionado = v_obj_documento.a_int_id_tercero_cliente
                s_bus_tercero(False)
                bus_sucursal.ValorSeleccionado = v_obj_doc_documento_requisicion.a_int_id_sucursal
                txt_solicitante.Text = v_obj_doc_documento_requisicion.a_str_solicitante
                txt_asunto.Text = v_obj_doc_documento_requisicion.a_str_asunto
                txt_telefonoEntrega.Text = v_obj_doc_documento_requisicion.a_str_telefonoEntrega
                txt_direccionEntrega.Texto = v_obj_doc_documento_requisicion.a_str_direccionEntrega
            Case samm_logica.enu_tipoDocumento.orden_compra
                ' Purchase orders carry no branch here, so bus_sucursal keeps its previous value.
                Dim v_obj_doc_documento_ordenCompra As New doc_documento_ordenCompra(v_obj_documento.a_int_id)
                bus_tercero_cliente.ValorSeleccionado = v_obj_documento.a_int_id_tercero_cliente
                s_bus_tercero(False)
                txt_solicitante.Text = v_obj_doc_documento_ordenCompra.a_str_solicitante
                txt_asunto.Text = v_obj_doc_documento_ordenCompra.a_str_asunto
                txt_telefonoEntrega.Text = v_obj_doc_documento_ordenCompra.a_str_telefonoEntrega
                txt_direccionEntrega.Texto = v_obj_doc_documento_ordenCompra.a_str_direccionEntrega

        End Select
        'sugerencia de subtipo de documento nuevo

        Dim v_dtt_flujoDocumentos As DataTable = samm_datos.doc_flujoDocumento.f_dttdoc_flujoDocumentos("doc_subtipodocumento_destino_id_tipodocumento=" & 5 _
                    & " AND id_subtipoDocumento_origen=" & v_obj_documento.a_int_id_subtipoDocumento _
                    & " AND id_estadotipoDocumento_origen=" & v_obj_documento.a_int_id_estadoTipoDocumento, _
                    "", "id_subtipodocumento_destino as id_destino", samm_web.web.f_str_empresaActual("doc_flujodocumento"))
        ' The subtype picker is filtered to entry-document subtypes and bound before any
        ' suggestion is assigned. The flow table above lists the destination subtypes allowed from
        ' the source's subtype and state.
        bus_subtipoDocumento.a_str_filtros = MyBase.f_str_obtenerFiltroDocumento(samm_logica.enu_tipoDocumento.DocumentoEntrada)
        bus_subtipoDocumento.s_enlazar()
        ' Suggestion rules: no flow rows gives 6; exactly one row gives that destination. With
        ' several rows, the "st" query-string value wins; otherwise a workshop work order gets
        ' en-taller, and any other source gets the first destination that is not en-taller,
        ' falling back to 6. For example, destinations {en-taller, 8} from a requisition pick 8.
        If v_dtt_flujoDocumentos.Rows.Count > 0 Then
            If v_dtt_flujoDocumentos.Rows.Count = 1 Then
                bus_subtipoDocumento.ValorSeleccionado = v_dtt_flujoDocumentos.Rows(0)("id_destino")
            Else
                If Request.QueryString.Item("st") <> "" Then
                    'la selección de subtipo destino
                    bus_subtipoDocumento.a_str_filtroTemporal = "id=" & CInt(Request.QueryString.Item("st"))
                    bus_subtipoDocumento.s_enlazar()
                    bus_subtipoDocumento.ValorSeleccionado = Request.QueryString.Item("st")
                Else
                    ' AndAlso ensures the work order is loaded from "src" only when the source
                    ' really is a work order.
                    If v_enu_tipoDocumento = enu_tipoDocumento.OrdenTrabajo AndAlso New doc_documento_ot(Request.QueryString.Item("src")).a_bol_enTaller Then
                        bus_subtipoDocumento.ValorSeleccionado = enu_subTipoDoc_ingreso.mantenimiento_correctivo_en_taller
                    Else
                        ' DataTable.Select filters the in-memory flow rows; the same filter is
                        ' evaluated again to read the first matching id_destino.
                        If v_dtt_flujoDocumentos.Select("id_destino not in(" & enu_subTipoDoc_ingreso.mantenimiento_correctivo_en_taller & ")").Length > 0 Then
                            bus_subtipoDocumento.ValorSeleccionado = v_dtt_flujoDocumentos.Select("id_destino not in(" & enu_subTipoDoc_ingreso.mantenimiento_correctivo_en_taller & ")")(0)("id_destino")
                        Else
                            'general
                            bus_subtipoDocumento.ValorSeleccionado = 6
                        End If
                    End If

                End If
            End If
        Else
            bus_subtipoDocumento.ValorSeleccionado = 6 'general default
        End If
        ' The suggested date is copied as is from the source document.
        fec_fechaSugerida_fh.FechaSeleccionada = v_obj_documento.a_dat_fechaSugerida_fh
        ' Reassigns the source client for every source except workshop work orders. For those, the
        ' client chosen through the branch by s_llenarcontroles is kept.
        If v_obj_doc_documento_orden Is Nothing Or (v_obj_doc_documento_orden IsNot Nothing AndAlso CType(v_obj_doc_documento_orden, doc_documento_ot).a_bol_enTaller = False) Then
            bus_tercero_cliente.ValorSeleccionado = v_obj_documento.a_int_id_tercero_cliente 'ok
        End If

        ' The provider is copied for every source type, independently of the Select Case.
        bus_tercero_proveedor.ValorSeleccionado = v_obj_documento.a_int_id_tercero_proveedor
        ' Passes every contact linked to the source as one comma-separated string, for example
        ' "4,11". busContactos_seleccionar uses only the first id.
        busContactos.ValorSeleccionado = samm_logica.Miscelanea.f_str_campoToComas(samm_datos.doc_documento_contacto.f_dttdoc_documento_contactos("id_documento=" & CInt(Request.QueryString.Item("src")), "", "id_contacto", samm_web.web.f_str_empresaActual("doc_documento_contacto")), "id_contacto", ",")
        ' Work orders skip the handler, so the delivery fields copied from the work order or
        ' branch are not overwritten by the contact's data.
        If v_enu_tipoDocumento <> samm_logica.enu_tipoDocumento.OrdenTrabajo Then
            busContactos_seleccionar(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' On a new, unsaved record, copies phone, name and address from the first selected contact.
    ''' Split takes the first id of a comma list, so "4,11" loads contact 4. An empty selection
    ''' changes nothing.
    ''' </summary>
    Protected Sub busContactos_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles busContactos.seleccionar
        If busContactos.ValorSeleccionado <> "" Then
            If a_int_idRegistroSeleccionado = 0 And a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then
                s_llenarcontroles(New samm_datos.ter_contacto(CInt(busContactos.ValorSeleccionado.Split(","c)(0))))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Overload for a contact: fills the three delivery fields from that contact.
    ''' </summary>
    Sub s_llenarcontroles(ByVal p_obj As samm_datos.ter_contacto)
        With p_obj
            txt_telefonoEntrega.Text = .a_str_telefono
            txt_solicitante.Text = .a_str_contacto
            txt_direccionEntrega.Texto = .a_str_Direccion
        End With
    End Sub

    ''' <summary>
    ''' Passing a_int_idRegistroSeleccionado = 0 means branch data fills the delivery fields only
    ''' when no existing record is selected.
    ''' </summary>
    Protected Sub bus_sucursal_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_sucursal.seleccionar


        s_bus_sucursal(a_int_idRegistroSeleccionado = 0)

    End Sub

    ''' <summary>
    ''' Overload for a third party: copies its contact, address and phone. If the contact comes back
    ''' empty, it falls back to the first contact of the client in bus_tercero_cliente (not of
    ''' p_obj) matching the profile and user condition, and overwrites all three fields from that
    ''' row.
    ''' </summary>
    Sub s_llenarcontroles(ByVal p_obj As samm_datos.ter_tercero)
        With p_obj
            txt_solicitante.Text = .a_str_contacto
            txt_direccionEntrega.Texto = .a_str_direccion
            txt_telefonoEntrega.Text = .a_str_telefono
        End With
        If txt_solicitante.Text = "" Then
            Dim v_dtt_contacto As DataTable = samm_datos.ter_contacto.f_dttter_contactos("(seg_usuario_id_perfil=3 or id_usuario=0) and id_tercero=" & bus_tercero_cliente.ValorSeleccionado, "", "", samm_web.web.f_str_empresaActual("ter_contacto"))
            If v_dtt_contacto.Rows.Count > 0 Then
                txt_solicitante.Text = v_dtt_contacto.Rows(0)("contacto")
                txt_direccionEntrega.Texto = v_dtt_contacto.Rows(0)("direccion")
                txt_telefonoEntrega.Text = v_dtt_contacto.Rows(0)("telefono")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Overload for a branch: setting the client from the branch's third party keeps the client
    ''' picker consistent with the branch, and the branch's address and phone replace the delivery
    ''' fields.
    ''' </summary>
    Sub s_llenarcontroles(ByVal p_obj As samm_datos.ter_sucursal)
        With p_obj
            bus_tercero_cliente.ValorSeleccionado = p_obj.a_int_id_tercero
            txt_direccionEntrega.Texto = .a_str_Direccion
            txt_telefonoEntrega.Text = .a_str_telefono
        End With
    End Sub

    ''' <summary>
    ''' In search mode the closing date stays visible so it can be used as a criterion. Otherwise it
    ''' is shown only when it holds a real date (not "01/01/1900" and not empty) and the form is new
    ''' or in view mode; every other state hides it.
    ''' </summary>
    Protected Sub s_esconderCampoFechaCierre()
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            lbl_fechaCierre_ff.Visible = True
            fec_fechaCierre_ff.Visible = True
            Exit Sub
        End If
        If fec_fechaCierre_ff.FechaSeleccionada <> "01/01/1900" And fec_fechaCierre_ff.FechaSeleccionada <> Nothing And (a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.visualizacion) Then
            lbl_fechaCierre_ff.Visible = True
            fec_fechaCierre_ff.Visible = True
        Else
            lbl_fechaCierre_ff.Visible = False
            fec_fechaCierre_ff.Visible = False
        End If
    End Sub

    Private Sub s_habilitarCalculoFechaLimite()
    End Sub

#Region "estrategia"
    ''' <summary>
    ''' Emits a client-side array of "id|strategy" strings for the priorities of document type 5.
    ''' For example, rows (3,"A") and (4,"B") produce "estrategia = ['3|A','4|B'];". Remove(0,1)
    ''' drops the leading comma, and nothing is registered when no rows exist. The
    ''' "vectorEstrategia" key keeps the script from being registered twice on one page.
    ''' </summary>
    Private Sub s_estrategiaDocumento()
        Dim v_str_estrategia As String = ""
        Dim v_dtt_prioridadesDocumentos As DataTable = doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("id_tipoDocumento =" & CInt(5) _
                                                                                                        , "", "( select estrategiaPrioridad from  doc_estrategiaPrioridad where id= id_estrategiaPrioridad)as estrategiaPrioridad,id,id_estrategiaPrioridad ", samm_web.web.f_str_empresaActual)
        Dim v_row_prioridadesDocumentos As DataRow
        For Each v_row_prioridadesDocumentos In v_dtt_prioridadesDocumentos.Rows
            v_str_estrategia &= ",'" & v_row_prioridadesDocumentos.Item("id") & "|" & v_row_prioridadesDocumentos.Item("estrategiaPrioridad") & "'"

        Next

        If v_str_estrategia <> "" Then
            v_str_estrategia = "[" & v_str_estrategia.Remove(0, 1) & "]"
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "vectorEstrategia", " estrategia = " & v_str_estrategia & ";", True)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' With no argument, builds a contact filter around the third party of the authenticated user,
    ''' combining profile and user conditions. A non-empty argument is used as the filter as is. The
    ''' picker is rebound in both cases so the filter takes effect immediately.
    ''' </summary>
    Private Sub s_filtroContacto(Optional ByVal p_str_filtro As String = "")
        If p_str_filtro = "" Then
            Dim v_int_id_terceroAutenticado As Integer = samm_logica.Perfil.f_int_terceroAutenticado(samm_web.web.f_int_usuarioActual, samm_web.web.f_str_empresaActual)
            busContactos.a_str_filtroTemporal = "((seg_usuario_id_perfil in (select id from [seg_perfil] where paraCliente=1 or paraProveedor=1)" _
                                            & "or id_usuario=0) and id_tercero=" & v_int_id_terceroAutenticado & ")" _
                                            & " OR (seg_usuario_id_perfil<>" & CInt(3) _
                                            & " and id_usuario>0)" _
                                            & " and id_tercero=" & v_int_id_terceroAutenticado
        Else
            busContactos.a_str_filtroTemporal = p_str_filtro
        End If
        busContactos.s_enlazar()
    End Sub

    ''' <summary>
    ''' Applies the required-field configuration returned by
    ''' camposRequeridosEntrada.f_dtt_document(1). For each column name, a true "requerido" sets the
    ''' label class to "lblobligatorio" and turns on the control's obligatorio flag or its
    ''' validator; false sets "lbl" and turns it off. Each lookup reads Rows(0), so the
    ''' configuration must contain a row for every listed column.
    ''' </summary>
    Private Sub camposRequeridosObligatorios()
        Dim v_dtt_config_doc_camposRequeridos As DataTable = camposRequeridosEntrada.f_dtt_document(1)
        ' A DataView filtered on the "columna" name isolates the one configuration row for that
        ' field; ToTable copies it so Rows(0) can be read.
        Dim resultId_subtipoDocumento As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'id_subtipoDocumento'", "", DataViewRowState.CurrentRows)
        If (resultId_subtipoDocumento.ToTable().Rows(0)("requerido") = True) Then
            lbl_id_subtipoDocumento.CssClass = "lblobligatorio"
            bus_subtipoDocumento.a_bln_obligatorio = True
        Else
            lbl_id_subtipoDocumento.CssClass = "lbl"
            bus_subtipoDocumento.a_bln_obligatorio = False
        End If
        Dim resultFecha_fh As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'fecha_fh'", "", DataViewRowState.CurrentRows)
        If (resultFecha_fh.ToTable().Rows(0)("requerido") = True) Then
            lbl_fecha_fh.CssClass = "lblobligatorio"
            fec_fecha_fh.a_bln_obligatorio = True
        Else
            lbl_fecha_fh.CssClass = "lbl"
            fec_fecha_fh.a_bln_obligatorio = False
        End If
        Dim resultFechaSugerida_fh As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'fechaSugerida_fh'", "", DataViewRowState.CurrentRows)
        If (resultFechaSugerida_fh.ToTable().Rows(0)("requerido") = True) Then
            lbl_fechaSugerida_fh.CssClass = "lblobligatorio"
            fec_fechaSugerida_fh.a_bln_obligatorio = True
        Else
            lbl_fechaSugerida_fh.CssClass = "lbl"
            fec_fechaSugerida_fh.a_bln_obligatorio = False
        End If
        Dim resultId_prioridadDocumento As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'id_prioridadDocumento'", "", DataViewRowState.CurrentRows)
        If (resultId_prioridadDocumento.ToTable().Rows(0)("requerido") = True) Then
            lbl_id_prioridadDocumento.CssClass = "lblobligatorio"
            bus_prioridadDocumento.a_bln_obligatorio = True
        Else
            lbl_id_prioridadDocumento.CssClass = "lbl"
            bus_prioridadDocumento.a_bln_obligatorio = False
        End If
        Dim resultId_fechalimite_fh As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'fechaLimite_fh'", "", DataViewRowState.CurrentRows)
        If (resultId_fechalimite_fh.ToTable().Rows(0)("requerido") = True) Then
            lbl_fechaLimite_fh.CssClass = "lblobligatorio"
            fec_fechaLimite_fh.a_bln_obligatorio = True
        Else
            lbl_fechaLimite_fh.CssClass = "lbl"
            fec_fechaLimite_fh.a_bln_obligatorio = False
        End If
        Dim resultId_sucursal As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'id_sucursal'", "", DataViewRowState.CurrentRows)
        If (resultId_sucursal.ToTable().Rows(0)("requerido") = True) Then
            lbl_id_sucursal.CssClass = "lblobligatorio"
            bus_sucursal.a_bln_obligatorio = True
        Else
            lbl_id_sucursal.CssClass = "lbl"
            bus_sucursal.a_bln_obligatorio = False
        End If
        Dim resultTelefonoEntrega As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'telefonoEntrega'", "", DataViewRowState.CurrentRows)
        ' Plain text fields such as the delivery phone are enforced through their
        ' RequiredFieldValidator rather than an a_bln_obligatorio flag.
        If (resultTelefonoEntrega.ToTable().Rows(0)("requerido") = True) Then
            lbl_telefonoEntrega.CssClass = "lblobligatorio"
            rfv_telefonoEntrega.Enabled = True
        Else
            lbl_telefonoEntrega.CssClass = "lbl"
            rfv_telefonoEntrega.Enabled = False
        End If
        Dim resultDireccionEntrega As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'direccionEntrega'", "", DataViewRowState.CurrentRows)
        If (resultDireccionEntrega.ToTable().Rows(0)("requerido") = True) Then
            lbl_direccionEntrega.CssClass = "lblobligatorio"
            txt_direccionEntrega.a_bln_obligatorio = True
        Else
            lbl_direccionEntrega.CssClass = "lbl"
            txt_direccionEntrega.a_bln_obligatorio = False
        End If
        Dim resultAsunto As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'asunto'", "", DataViewRowState.CurrentRows)
        If (resultAsunto.ToTable().Rows(0)("requerido") = True) Then
            lbl_asunto.CssClass = "lblobligatorio"
            rfv_asunto.Enabled = True
        Else
            lbl_asunto.CssClass = "lbl"
            rfv_asunto.Enabled = False
        End If
        Dim resultSolicitante As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'solicitante'", "", DataViewRowState.CurrentRows)
        If (resultSolicitante.ToTable().Rows(0)("requerido") = True) Then
            lbl_solicitante.CssClass = "lblobligatorio"
            rfv_solicitante.Enabled = True
        Else
            lbl_solicitante.CssClass = "lbl"
            rfv_solicitante.Enabled = False
        End If
        Dim resultId_tercero_proveedor As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'id_tercero_proveedor'", "", DataViewRowState.CurrentRows)
        If (resultId_tercero_proveedor.ToTable().Rows(0)("requerido") = True) Then
            lbl_id_tercero_proveedor.CssClass = "lblobligatorio"
            bus_tercero_proveedor.a_bln_obligatorio = True
        Else
            lbl_id_tercero_proveedor.CssClass = "lbl"
            bus_tercero_proveedor.a_bln_obligatorio = False
        End If
        Dim resultId_tercero_transportador As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'id_tercero_transportador'", "", DataViewRowState.CurrentRows)
        If (resultId_tercero_transportador.ToTable().Rows(0)("requerido") = True) Then
            lbl_id_tercero_transportador.CssClass = "lblobligatorio"
            bus_tercero_transportador.a_bln_obligatorio = True
        Else
            lbl_id_tercero_transportador.CssClass = "lbl"
            bus_tercero_transportador.a_bln_obligatorio = False
        End If
        Dim resultObservaciones As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'observaciones'", "", DataViewRowState.CurrentRows)
        If (resultObservaciones.ToTable().Rows(0)("requerido") = True) Then
            lbl_observaciones.CssClass = "lblobligatorio"
            txt_observaciones.a_bln_obligatorio = True
        Else
            lbl_observaciones.CssClass = "lbl"
            txt_observaciones.a_bln_obligatorio = False
        End If
        Dim resultSubtotal As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'subtotal'", "", DataViewRowState.CurrentRows)
        ' Amount fields (subtotal, discount, VAT, total, cost) follow the same validator pattern,
        ' each toggled independently from its own configuration row.
        If (resultSubtotal.ToTable().Rows(0)("requerido") = True) Then
            lbl_subtotal.CssClass = "lblobligatorio"
            rfv_subtotal.Enabled = True
        Else
            lbl_subtotal.CssClass = "lbl"
            rfv_subtotal.Enabled = False
        End If
        Dim resultDescuento As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'descuento'", "", DataViewRowState.CurrentRows)
        If (resultDescuento.ToTable().Rows(0)("requerido") = True) Then
            lbl_descuento.CssClass = "lblobligatorio"
            rfv_descuento.Enabled = True
        Else
            lbl_descuento.CssClass = "lbl"
            rfv_descuento.Enabled = False
        End If
        Dim resultIva As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'iva'", "", DataViewRowState.CurrentRows)
        If (resultIva.ToTable().Rows(0)("requerido") = True) Then
            lbl_iva.CssClass = "lblobligatorio"
            rfv_iva.Enabled = True
        Else
            lbl_iva.CssClass = "lbl"
            rfv_iva.Enabled = False
        End If
        Dim resultTotal As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'total'", "", DataViewRowState.CurrentRows)
        If (resultTotal.ToTable().Rows(0)("requerido") = True) Then
            lbl_total.CssClass = "lblobligatorio"
            rfv_total.Enabled = True
        Else
            lbl_total.CssClass = "lbl"
            rfv_total.Enabled = False
        End If
        Dim resultCosto As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'costo'", "", DataViewRowState.CurrentRows)
        If (resultCosto.ToTable().Rows(0)("requerido") = True) Then
            lbl_costo.CssClass = "lblobligatorio"
            rfv_costo.Enabled = True
        Else
            lbl_costo.CssClass = "lbl"
            rfv_costo.Enabled = False
        End If
        Dim resultId_moneda As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'id_moneda'", "", DataViewRowState.CurrentRows)
        If (resultId_moneda.ToTable().Rows(0)("requerido") = True) Then
            lbl_id_moneda.CssClass = "lblobligatorio"
            bus_moneda.a_bln_obligatorio = True
        Else
            lbl_id_moneda.CssClass = "lbl"
            bus_moneda.a_bln_obligatorio = False
        End If
        Dim resultEsPorAjuste As DataView = New DataView(v_dtt_config_doc_camposRequeridos, "columna = 'esPorAjuste'", "", DataViewRowState.CurrentRows)
        ' The adjustment option is enforced by its validator only when configured as required,
        ' even though s_precargarInfo always preselects value 0.
        If (resultEsPorAjuste.ToTable().Rows(0)("requerido") = True) Then
            lbl_esPorAjuste.CssClass = "lblobligatorio"
            rfv_esPorAjuste.Enabled = True
        Else
            lbl_esPorAjuste.CssClass = "lbl"
            rfv_esPorAjuste.Enabled = False
        End If
    End Sub
End Class
