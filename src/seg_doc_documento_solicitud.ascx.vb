' Gathers the values of a service-request form into a doc_documento_solicitud object, checks the
' request date and the equipment hour-meter reading, and then inserts a new request, updates an
' existing one, or, when the subtype has mandatory attributes, stores the unsaved request in a
' temporary file. After the main save it runs follow-up steps on the same request id: taxonomy,
' equipment traceability and contacts. Each step runs only while str_msgError is still empty, and
' a failed validation leaves the method early with a message in lbl_mensaje.
' a_int_idRegistroSeleccionado decides between insert and update, and it is reset to the new id
' after a successful insert. The method also sets a_str_uid, a_str_argumento and
' a_bln_atributoObligatorio on the control.
Imports System.Web
Imports Resources
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos.samm_datos
Imports samm_logica

Partial Public Class controles_seg_doc_documento_solicitud
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Validation runs before any write, so an early Exit Sub stores nothing, with one exception:
    ''' for an existing request the hour-meter traceability row may already be inserted. The order
    ''' insert/update, then taxonomy, traceability and contacts matters because those later steps
    ''' need ol_solicitud.a_int_id.
    ''' </summary>
    Public Sub s_guardarFormulario()

        ' The request is loaded for the selected id, which is 0 for a new one. int_idEquipo keeps
        ' its equipment id from before any edits, so the block before the contacts step can tell
        ' whether the equipment changed.
        Dim ol_solicitud As New doc_documento_solicitud(a_int_idRegistroSeleccionado, samm_web.web.f_int_usuarioActual)


        Dim ol_dttCampos As DataTable
        Dim str_configModulo As String
        Dim str_msgError As String = ""
        Dim int_idEquipo As Integer
        int_idEquipo = ol_solicitud.a_int_id_equipo
        ' A selector value of -1 means nothing was chosen, so the value already loaded in the
        ' request is kept rather than overwritten.
        If bus_departamentoSolicitud.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_departamentoSolicitud = bus_departamentoSolicitud.ValorSeleccionado

        If bus_medioSolicitud.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_medioSolicitud = bus_medioSolicitud.ValorSeleccionado

        If bus_equipo.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_equipo = bus_equipo.ValorSeleccionado

        If bus_sucursal.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_sucursal = bus_sucursal.ValorSeleccionado

        If bus_zona.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_zona = bus_zona.ValorSeleccionado

        If bus_UsuarioAsignado.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_usuario_asignado = bus_UsuarioAsignado.ValorSeleccionado

        ' A date later than Now stops the whole save; an empty date box leaves the loaded date
        ' unchanged.
        If fec_fecha_fh.Texto <> "" Then
            If fec_fecha_fh.FechaSeleccionada <= Now Then
                ol_solicitud.a_dat_fecha_fh = fec_fecha_fh.FechaSeleccionada
                lbl_mensaje.Text = ""
            Else
                lbl_mensaje.Text = res_mensajes.fechaInvalida
                Exit Sub
            End If


        End If

        ' The company id is concatenated into the filter, so only this company's 'param' rows are
        ' read.
        ol_dttCampos = gen_config.f_dttgen_configes("modulo = 'param' and eid=" & samm_web.web.f_str_empresaActual() & "", "eid", "config, valor, descripcion", samm_web.web.f_str_empresaActual())
        Dim str_config As String
        Dim str_descr As String
        For Each row1 As DataRow In ol_dttCampos.Rows
            str_config = row1("valor")
            str_descr = row1("descripcion")
            Select Case row1("config")
                Case "CamposSolicitud"


                    str_configModulo = str_config
                    ' The "CamposSolicitud" value is a comma-separated list of numeric field
                    ' codes, for example "3,7". CDbl raises an exception on an empty or
                    ' non-numeric entry, and only the Equipo code triggers any work.
                    For Each str_campo As String In str_configModulo.Split(",")
                        Select Case CDbl(str_campo)
                        Case enu_camposSolicitud.Equipo
                            If bus_equipo.ValorSeleccionado <> -1 Then
                                ol_solicitud.a_int_id_equipo = bus_equipo.ValorSeleccionado
                                Dim ol_equipo As New equ_equipo(bus_equipo.ValorSeleccionado, samm_web.web.f_int_usuarioActual)
                                ' A hour-meter box that is shown but left empty aborts the save
                                ' with the horometroVacio message.
                                If txt_horometro.Visible AndAlso txt_horometro.Text.Equals("") Then
                                    str_msgError = res_mensajes.horometroVacio
                                    lbl_mensaje.Text = res_mensajes.errorGuardar & ": " & str_msgError
                                    Exit Sub
                                End If
                                ' Only new and duplicated forms validate the reading here; edits
                                ' of an existing request skip this block.
                                If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                                    Dim int_idEquipoActual As Integer
                                    int_idEquipoActual = ol_solicitud.a_int_id_equipo
                                    If str_msgError = "" AndAlso Equipo.f_bol_manejaHorometro(ol_equipo.a_int_id_catalogo_equipo) Then
                                        ' If the box is empty, it is filled with the equipment's
                                        ' current reading before validation.
                                        If txt_horometro.Text = "" Then txt_horometro.Text = ol_equipo.a_dbl_horometroActual
                                        ' f_str_horometroValido returns an empty string for a
                                        ' valid reading; any other text leads to the
                                        ' horometroInvalido message and an exit.
                                        If str_msgError = "" AndAlso Equipo.f_bol_manejaHorometro(ol_equipo.a_int_id_catalogo_equipo) AndAlso Equipo.f_str_horometroValido(txt_horometro.Text, int_idEquipoActual, fec_fecha_fh.FechaSeleccionada).Equals("") Then
                                            Dim ol_trazabilidad As New equ_trazabilidad(samm_web.web.f_int_usuarioActual)

                                            ol_trazabilidad.a_int_id_documento = ol_solicitud.a_int_id
                                            ' Both the document and the technical-report
                                            ' references point to this request's id, and the row
                                            ' is typed as a manual counter reading.
                                            ol_trazabilidad.a_int_id_reporteTecnico = ol_solicitud.a_int_id
                                            ol_trazabilidad.a_dbl_horometro = CDbl(txt_horometro.Text)

                                            ol_trazabilidad.a_int_id_equipo = ol_equipo.a_int_id_equipo
                                            ol_trazabilidad.a_int_id_estadoEquipo = ol_equipo.a_int_id_estadoEquipo
                                            ol_trazabilidad.a_int_id_tipoTrazabilidad = enu_trazabilidad.tr_contadorManual
                                            ol_trazabilidad.a_int_id_tercero = ol_equipo.a_int_id_tercero
                                            ol_trazabilidad.a_int_id_sucursal = ol_equipo.a_int_id_sucursal
                                            ol_trazabilidad.a_dat_fecha_ff = fec_fecha_fh.FechaSeleccionada
                                            a_str_uid = ol_solicitud.f_str_getUid
                                            ' An existing request records the reading typed in the shown box here; a new one
                                            ' records it after its insert, below.
                                            If ol_solicitud.a_int_id > 0 AndAlso txt_horometro.Visible Then str_msgError = ol_trazabilidad.f_strInsertar(samm_web.web.f_str_licencia(True), samm_web.web.f_str_empresaActual("equ_trazabilidad"), Nothing)
                                            If str_msgError <> "" Then
                                                lbl_mensaje.Text = res_mensajes.errorGuardar & ": " & str_msgError
                                                Exit Sub
                                            End If


                                        Else
                                            lbl_mensaje.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_mensajes", "horometroInvalido")
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                    End Select
                    Next

            End Select
        Next

        If fec_fechaLimite_fh.Texto <> "" Then
            ol_solicitud.a_dat_fechaLimite_fh = fec_fechaLimite_fh.FechaSeleccionada
        End If

        If fec_fechasugerida_ff.Texto <> "" Then ol_solicitud.a_dat_fechaSugerida_fh = fec_fechasugerida_ff.FechaSeleccionada


        ol_solicitud.a_str_email = txt_email.Text
        ol_solicitud.a_str_fax = txt_fax.Text
        ol_solicitud.a_str_telefono = txt_telefono.Text
        ol_solicitud.a_str_solicitante = txt_solicitante.Text
        ol_solicitud.a_str_motivoServicio = txt_notas.Texto
        ol_solicitud.a_str_documento = txt_notas.Texto
        ol_solicitud.a_str_documento_solicitud = txt_notas.Texto
        ol_solicitud.a_str_cargo = txt_cargo.Text
        ol_solicitud.a_str_direccion = txt_direccion.Texto

        If fec_fechaCierre_ff.FechaSeleccionada <> Nothing And a_int_idRegistroSeleccionado > 0 Then
            ol_solicitud.a_dat_fechaCierre_ff = fec_fechaCierre_ff.FechaSeleccionada
        Else
            ol_solicitud.a_dat_fechaCierre_ff = #1/1/1900#
        End If
        Dim cambioSelReporte As Integer
        ' cambioSelReporte is 1 when an option is chosen. In the Integer And Boolean below, True
        ' becomes -1, so 1 And -1 gives 1 (true) and 1 And 0 gives 0 (false).
        If rbl_solucionTelefonica.SelectedValue = Nothing OrElse rbl_solucionTelefonica.SelectedValue = "" Then
            cambioSelReporte = 0
        Else
            cambioSelReporte = 1
        End If

        If (cambioSelReporte And a_int_idRegistroSeleccionado > 0) Then
            ol_solicitud.a_bol_solucionTelefonica = rbl_solucionTelefonica.SelectedValue
        Else
            ol_solicitud.a_bol_solucionTelefonica = False
        End If

        ol_solicitud.a_str_documento_codigo = txt_documento_codigo.Text
        If bus_subtipoDocumento.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_subtipoDocumento = bus_subtipoDocumento.ValorSeleccionado
        If bus_tercero_cliente.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_tercero_cliente = bus_tercero_cliente.ValorSeleccionado

        If bus_tercero_proveedor.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_tercero_proveedor = bus_tercero_proveedor.ValorSeleccionado
        If bus_prioridadDocumento.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_prioridadDocumento = bus_prioridadDocumento.ValorSeleccionado
        If txt_documento_numero.Text <> "" Then ol_solicitud.a_int_documento_numero = txt_documento_numero.Text
        ' The prefix is always read from the selected subtype, even when the selector holds -1.
        ol_solicitud.a_str_prefijo = (New doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, -1)).a_str_prefijo
        ' An id of 0 marks a new request; the optional "src" query value links it to a parent
        ' document whose subtype and state drive the flow check.
        If a_int_idRegistroSeleccionado = 0 Then
            If Request.QueryString("src") <> "" Then ol_solicitud.a_int_id_documento = Request.QueryString("src")
            ol_solicitud.a_int_id_estadoTipoDocumento = Documento.f_int_estadoInicial(ol_solicitud.a_int_id_subtipoDocumento, samm_web.web.f_str_empresaActual("doc_estadotipodocumento"))

            Dim olDoc As New doc_documento(ol_solicitud.a_int_id_documento, samm_web.web.f_int_usuarioActual)
            Dim replicar As enu_replicarItems = Documento.f_int_validaReplicarItemsEnFlujoDocumento(olDoc.a_int_id_subtipoDocumento, olDoc.a_int_id_estadoTipoDocumento, ol_solicitud.a_int_id_subtipoDocumento, samm_web.web.f_str_empresaActual("doc_flujoDocumento"))

            ' A result of -1 means the document flow does not allow this subtype from the parent's
            ' subtype and state, so nothing is saved and errorFlujoDocumento is reported.
            If replicar <> -1 Then

                ' With mandatory attributes the request is not inserted but serialized. The file
                ' name is the URL part from "doc_" up to ".aspx", plus "_" and the user id, e.g.
                ' ".../doc_solicitud.aspx" for user 42 gives "doc_solicitud_42".
                If Documento.f_bol_documentoConAtributosObligatorios(ol_solicitud.a_int_id_subtipoDocumento, samm_web.web.f_str_empresaActual) Then
                    a_str_argumento = "inc_datosEquipo"
                    a_bln_atributoObligatorio = True
                    str_msgError = (New Serializador).f_str_serializar(HttpContext.Current.Server.MapPath("../../archivos/temp/"), Request.RawUrl.Substring(Request.RawUrl.IndexOf("doc_"), Request.RawUrl.IndexOf(".aspx") - Request.RawUrl.IndexOf("doc_")) & "_" & samm_web.web.f_int_usuarioActual, ol_solicitud)
                Else
                    a_str_argumento = ""

                    ' The supplier is assigned before the insert so that it is stored with the new
                    ' row.
                    ol_solicitud = f_int_asignarProveedor(ol_solicitud)
                    str_msgError = ol_solicitud.f_strInsertar(samm_web.web.f_str_licencia(True), samm_web.web.f_str_empresaActual, Nothing)

                End If
                ' Only after an insert (a draft has no id yet); the creation actions run once, below.
                If str_msgError = "" AndAlso ol_solicitud.a_int_id > 0 Then
                    If bus_equipo.ValorSeleccionado <> -1 Then ol_solicitud.a_int_id_equipo = bus_equipo.ValorSeleccionado
                    ' This second pass over the same config rows records the hour-meter reading
                    ' against the id the insert just produced.
                    For Each row1 As DataRow In ol_dttCampos.Rows
                        str_config = row1("valor")
                        str_descr = row1("descripcion")
                        Select Case row1("config")
                            Case "CamposSolicitud"

                                str_configModulo = str_config
                                For Each str_campo As String In str_configModulo.Split(",")
                                    Select Case CDbl(str_campo)

                                        Case enu_camposSolicitud.Equipo
                                            Dim ol_equipo As New equ_equipo(bus_equipo.ValorSeleccionado, samm_web.web.f_int_usuarioActual)
                                            If txt_horometro.Visible AndAlso txt_horometro.Text.Equals("") Then
                                                str_msgError = res_mensajes.horometroVacio
                                                lbl_mensaje.Text = res_mensajes.errorGuardar & ": " & str_msgError
                                                Exit Sub
                                            End If
                                            If Equipo.f_bol_manejaHorometro(ol_equipo.a_int_id_catalogo_equipo) Then
                                                ' The label receives whatever
                                                ' f_str_actualizarHorometro returns, and the reading
                                                ' is stored with the request date.
                                                lbl_mensaje.Text = Equipo.f_str_actualizarHorometro(ol_solicitud.a_int_id_equipo, 0, Double.Parse(txt_horometro.Text), ol_solicitud.a_dat_fecha_fh, samm_web.web.f_int_usuarioActual, ol_solicitud.a_int_id)
                                            End If
                                    End Select
                                Next
                        End Select
                    Next
                End If


            Else
                str_msgError = res_mensajes.errorFlujoDocumento
            End If
        Else
            ' For an existing request only an update runs; the flow check and the initial state
            ' are not applied again.
            str_msgError = ol_solicitud.f_strActualizar(Nothing)
        End If


        ' The taxonomy is saved only when its row is shown, and it is keyed by the table name
        ' "doc_documento.solicitud" and the request id.
        If str_msgError = "" And tr_taxonomia.Visible Then
            Dim ol_taxonomia As New Taxonomia

            str_msgError = ol_taxonomia.f_str_guardarTaxonomia(tax_taxonomia.a_str_idRegistroSeleccionadoTaxonomia, "doc_documento.solicitud", ol_solicitud.a_int_id, samm_web.web.f_int_usuarioActual, samm_web.web.f_str_licencia(True), samm_web.web.f_str_empresaActual)


        End If

        ' A different equipment id from the one loaded at the start means the document's
        ' traceability must move to the new equipment and branch.
        If int_idEquipo <> ol_solicitud.a_int_id_equipo And str_msgError = "" And ol_solicitud.a_int_id > 0 Then
            'actualizar trazabilidad
            str_msgError = Equipo.f_str_actualizarTrazabilidadDocumento(ol_solicitud.a_int_id, ol_solicitud.a_int_id_equipo, ol_solicitud.a_int_id_sucursal, samm_web.web.f_str_empresaActual("equ_trazabilidad"), samm_web.web.f_str_licencia(True), samm_web.web.f_int_usuarioActual)
        End If
        ' The selector text is turned into a list of ids that replaces the document's contacts.
        If str_msgError = "" And busContactos.ValorSeleccionado <> "" And ol_solicitud.a_int_id > 0 Then
            Dim ol_dst_docContacto As New doc_documento_contacto(samm_web.web.f_int_usuarioActual)
            str_msgError = ol_dst_docContacto.f_str_actualizarXdocumento(Miscelanea.f_intV_crearLista(busContactos.ValorSeleccionado), ol_solicitud.a_int_id, samm_web.web.f_str_empresaActual("doc_documento"), samm_web.web.f_str_licencia(True))
        End If
        ' An empty contact selection disables the contacts tied to this request id.
        If str_msgError = "" And busContactos.ValorSeleccionado = "" Then
            Dim ol_documento = New Documento()
            str_msgError = ol_documento.f_str_InhabilitarContacto(ol_solicitud.a_int_id, samm_web.web.f_int_usuarioActual, samm_web.web.f_str_empresaActual, samm_web.web.f_str_licencia(True))
        End If

        ' An error always wins. Otherwise the ids differ only after a real insert, so the page's
        ' creation actions run then. Storing the new id makes the next save an update, and a
        ' serialized draft keeps id 0 and skips this branch.
        If str_msgError <> "" Then
            lbl_mensaje.Text = res_mensajes.errorGuardar & ": " & str_msgError
        ElseIf a_int_idRegistroSeleccionado <> ol_solicitud.a_int_id Then
            lbl_mensaje.Text = CType(Page, samm_web.FormularioDocumento).s_accionesAlCrearDocumento(a_int_idRegistroDuplicar, ol_solicitud.a_int_id, txt_documento_numero)
            a_int_idRegistroSeleccionado = ol_solicitud.a_int_id
            s_cambiarEstadoControles()
        End If

    End Sub
End Class
