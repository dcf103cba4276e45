' Fills a service-request document form either from a stored record, when a positive id is passed,
' or otherwise from a serialized temp file kept for the current user and form. On the
' stored-record path, whether the record is editable decides, for each lookup control, whether it
' gets a selected id or only the stored auxiliary display text. On the temp-file path, every
' lookup gets its id and is rebound. Both paths flag a blocked branch, load the document's
' contacts as comma-joined ids, and ask the hosting FormularioDocumento page to set the prefix
' from the subtype.
Imports System.Web
Imports capadatos
Imports samm_controles
Imports samm_web

Partial Public Class controles_seg_doc_documento_solicitud
    Inherits formularioASCX

#Region "ATRIBUTOS"
#End Region

    ''' <summary>
    ''' A zero or negative id sends control to the temp-file branch, which leaves the form untouched
    ''' when no temp file exists for this user and form.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)

        ' Reads the PermitirServicioProspecto setting for the current company. Rows(0) throws when
        ' no matching config row exists, so that row is a precondition.
        Dim str_permitirServicioProspecto As String = samm_datos.gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'PermitirServicioProspecto'", "eid", "id, config,valor", web.f_str_empresaActual()).Rows(0).Item("valor").ToString()
        ' The client lookup is limited to clients only when the value is non-empty, contains
        ' "False" and the form is not in search mode. For example, "False" with m_bol_buscar False
        ' gives "esCliente=1". Any other value, or search mode, also admits prospects.
        If str_permitirServicioProspecto <> "" And str_permitirServicioProspecto.Contains("False") And Not m_bol_buscar Then
            CType(bus_tercero_cliente, busquedaAvanzada).a_str_filtros = "esCliente=1"
        Else
            CType(bus_tercero_cliente, busquedaAvanzada).a_str_filtros = "(esProspecto=1 or esCliente=1)"
        End If


        If p_int_idRegistro > 0 Then
            ' Both objects load the same id: the request-specific data here, and the general
            ' document on the next line, which supplies the state and the contact query.
            Dim obj_doc As New samm_datos.doc_documento_solicitud(p_int_idRegistro, web.f_int_usuarioActual)
            Dim obj_docb As New samm_datos.doc_documento(p_int_idRegistro, web.f_int_usuarioActual)

            '1. Identificacion del registro seleccionado
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = obj_doc.f_str_getUid()

            ' When the record is not editable, f_str_enlazarAuxiliares is run to fill the *_aux
            ' text properties that the read-only branches below display in place of ids.
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "doc_documento.solicitud")
            If Not m_bol_registroEditable Then
                obj_doc.f_str_enlazarAuxiliares()
            End If

            ' Pattern repeated for each lookup: an editable record sets the id and clears the text
            ' so the control shows the id's value, while a read-only one only shows the stored
            ' text.
            If m_bol_registroEditable Then
                bus_departamentoSolicitud.ValorSeleccionado = obj_doc.a_int_id_departamentoSolicitud
                bus_departamentoSolicitud.a_str_texto = ""
            Else
                bus_departamentoSolicitud.a_str_texto = obj_doc.a_str_departamentoSolicitud_aux
            End If

            If m_bol_registroEditable Then
                bus_UsuarioAsignado.ValorSeleccionado = obj_doc.a_int_id_usuario_asignado
                bus_UsuarioAsignado.a_str_texto = ""
            Else
                bus_UsuarioAsignado.a_str_texto = obj_doc.a_str_usuario_asignado_aux
            End If

            If m_bol_registroEditable Then
                bus_medioSolicitud.ValorSeleccionado = obj_doc.a_int_id_medioSolicitud
                bus_medioSolicitud.a_str_texto = ""
            Else
                bus_medioSolicitud.a_str_texto = obj_doc.a_str_medioSolicitud_aux
            End If

            ' Only in the editable case, after the client id is set, s_bus_tercero(False) is
            ' called. The same is done below for branch and equipment.
            If m_bol_registroEditable Then
                bus_tercero_cliente.ValorSeleccionado = obj_doc.a_int_id_tercero_cliente
                bus_tercero_cliente.a_str_texto = ""
                s_bus_tercero(False)
            Else
                bus_tercero_cliente.a_str_texto = obj_doc.a_str_tercero_cliente_aux
            End If

            If m_bol_registroEditable Then
                bus_UsuarioAsignado.ValorSeleccionado = obj_doc.a_int_id_usuario_asignado
                bus_UsuarioAsignado.a_str_texto = ""
            Else
                bus_UsuarioAsignado.a_str_texto = obj_doc.a_str_usuario_asignado_aux
            End If


            If m_bol_registroEditable Then
                bus_sucursal.ValorSeleccionado = obj_doc.a_int_id_sucursal
                bus_sucursal.a_str_texto = ""
                s_bus_sucursal(False)
            Else
                bus_sucursal.a_str_texto = obj_doc.a_str_sucursal_aux
            End If


            ' The blocked check runs whatever the editability and uses the stored branch id. A
            ' state id above 1 shows the resource label followed by the state's name, and 1 or
            ' less hides the label.
            Dim objSucursal As New samm_datos.ter_sucursal(obj_doc.a_int_id_sucursal, web.f_int_usuarioActual)
            If objSucursal.a_int_id_estadoTercero > 1 Then
                lbl_sucursalBloqueado.Visible = True
                Dim str_labelBase As String = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "sucursalBloqueado")
                lbl_sucursalBloqueado.Text = str_labelBase & New samm_datos.ter_estadoTercero(objSucursal.a_int_id_estadoTercero).a_str_estadoTercero
            Else
                lbl_sucursalBloqueado.Visible = False
            End If

            If m_bol_registroEditable Then
                bus_equipo.ValorSeleccionado = obj_doc.a_int_id_equipo
                bus_equipo.a_str_texto = ""
                s_bus_equipo(False)
            Else
                bus_equipo.a_str_texto = obj_doc.a_str_equipo_aux
            End If

            If m_bol_registroEditable Then
                bus_zona.ValorSeleccionado = obj_doc.a_int_id_zona
                bus_zona.a_str_texto = ""
            Else
                bus_zona.a_str_texto = obj_doc.a_str_zona_aux
            End If

            ' The taxonomy control is tied to this record's id.
            tax_taxonomia.a_int_idObjeto = p_int_idRegistro
            txt_cargo.Text = obj_doc.a_str_cargo
            txt_direccion.Texto = obj_doc.a_str_direccion
            CType(fec_fecha_fh, fechaAvanzada).FechaSeleccionada = obj_doc.a_dat_fecha_fh
            CType(fec_fechasugerida_ff, fechaAvanzada).FechaSeleccionada = obj_doc.a_dat_fechaSugerida_fh
            CType(fec_fechaLimite_fh, fechaAvanzada).FechaSeleccionada = obj_doc.a_dat_fechaLimite_fh
            txt_email.Text = obj_doc.a_str_email
            txt_fax.Text = obj_doc.a_str_fax
            txt_telefono.Text = obj_doc.a_str_telefono
            txt_solicitante.Text = obj_doc.a_str_solicitante
            txt_notas.Texto = obj_doc.a_str_motivoServicio
            CType(fec_fechaCierre_ff, fechaAvanzada).FechaSeleccionada = obj_doc.a_dat_fechaCierre_ff

            'bus_solucionTelefonica
            If obj_doc.a_bol_solucionTelefonica Then
                ' The radio list stores the boolean as "1" or "0".
                rbl_solucionTelefonica.SelectedValue = "1"
            Else
                rbl_solucionTelefonica.SelectedValue = "0"
            End If

            txt_documento_codigo.Text = obj_doc.a_str_documento_codigo
            txt_documento_numero.Text = CStr(obj_doc.a_int_documento_numero)
            txt_prefijo.Text = obj_doc.a_str_prefijo
            'Contactos del documento
            busContactos.ValorSeleccionado = samm_logica.Miscelanea.f_str_campoToComas(samm_datos.doc_documento_contacto.f_dttdoc_documento_contactos("active=1 and id_documento=" & obj_docb.a_int_id, "", "id_contacto", samm_web.web.f_str_empresaActual("doc_documento")), "id_contacto")

            '2. Asignacion del estado del formulario
            If m_bol_registroEditable Then
                ' On this path the id is always positive, so the first test does not match. An
                ' editable record with edit permission gets the nuevo state, and anything else is
                ' shown in visualizacion.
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

            'Logica posterior

            bus_estados.ValorSeleccionado = obj_docb.a_int_id_estadoTipoDocumento

            ' From here the lookups are set by id and rebound whatever the editability.
            bus_prioridadDocumento.ValorSeleccionado = obj_doc.a_int_id_prioridadDocumento
            bus_prioridadDocumento.s_enlazar()

            bus_tercero_proveedor.ValorSeleccionado = obj_doc.a_int_id_tercero_proveedor
            bus_tercero_proveedor.s_enlazar()

            bus_subtipoDocumento.ValorSeleccionado = obj_doc.a_int_id_subtipoDocumento

            'declaro el objeto formulario (el page) para poder llamar sus metodos
            CType(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, True, True)

            bus_subtipoDocumento.s_enlazar()
        Else
            ' Takes the URL from "doc_" up to ".aspx". For "/x/doc_solicitud.aspx?id=0", IndexOf
            ' gives 3 and 16, so the length is 13 and the result is "doc_solicitud". If either
            ' marker is missing, IndexOf returns -1 and Substring fails.
            Dim str_nombreFormulario As String = IO.Path.GetFileName(Request.RawUrl.Substring(Request.RawUrl.IndexOf("doc_"), Request.RawUrl.IndexOf(".aspx") - Request.RawUrl.IndexOf("doc_")))
            ' The temp file is per form and per user, e.g. archivos/temp/doc_solicitud_42.dat,
            ' resolved two folders above the current request path.
            Dim str_direccionArchivoTemp As String = HttpContext.Current.Server.MapPath("../../archivos/temp/") + str_nombreFormulario + "_" + web.f_int_usuarioActual().ToString() + ".dat"

            If IO.File.Exists(str_direccionArchivoTemp) Then

                Dim obj_serializador As New samm_logica.Serializador
                ' The file is read and deserialized once for each object, and each result is cast
                ' to the type requested. CType throws if the stored object cannot be converted.
                Dim obj_solicitud As samm_datos.doc_documento_solicitud = CType(obj_serializador.f_bol_desSerializar(str_direccionArchivoTemp), samm_datos.doc_documento_solicitud)
                Dim obj_documento As samm_datos.doc_documento = CType(obj_serializador.f_bol_desSerializar(str_direccionArchivoTemp), samm_datos.doc_documento)

                a_str_uid = obj_solicitud.f_str_getUid()
                ' Editability is computed and stored here, but on this path every lookup below is
                ' bound by id whatever its value.
                m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "doc_documento.solicitud")
                'Respaldo

                bus_departamentoSolicitud.ValorSeleccionado = obj_solicitud.a_int_id_departamentoSolicitud
                bus_departamentoSolicitud.s_enlazar()

                bus_UsuarioAsignado.ValorSeleccionado = obj_solicitud.a_int_id_usuario_asignado
                bus_UsuarioAsignado.s_enlazar()

                bus_medioSolicitud.ValorSeleccionado = obj_solicitud.a_int_id_medioSolicitud
                bus_medioSolicitud.s_enlazar()

                bus_tercero_cliente.ValorSeleccionado = obj_solicitud.a_int_id_tercero_cliente
                bus_tercero_cliente.s_enlazar()

                bus_sucursal.ValorSeleccionado = obj_solicitud.a_int_id_sucursal
                bus_sucursal.s_enlazar()

                ' Same blocked-branch check as for stored records, using the saved branch id.
                Dim objSucursal As New samm_datos.ter_sucursal(obj_solicitud.a_int_id_sucursal, web.f_int_usuarioActual)
                If objSucursal.a_int_id_estadoTercero > 1 Then
                    lbl_sucursalBloqueado.Visible = True
                    Dim str_labelBase As String = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "sucursalBloqueado")
                    lbl_sucursalBloqueado.Text = str_labelBase & New samm_datos.ter_estadoTercero(objSucursal.a_int_id_estadoTercero).a_str_estadoTercero
                Else
                    lbl_sucursalBloqueado.Visible = False
                End If


                bus_equipo.ValorSeleccionado = obj_solicitud.a_int_id_equipo
                bus_equipo.s_enlazar()

                bus_zona.ValorSeleccionado = obj_solicitud.a_int_id_zona
                bus_zona.s_enlazar()

                txt_cargo.Text = obj_solicitud.a_str_cargo
                txt_direccion.Texto = obj_solicitud.a_str_direccion
                CType(fec_fecha_fh, fechaAvanzada).FechaSeleccionada = obj_solicitud.a_dat_fecha_fh
                CType(fec_fechasugerida_ff, fechaAvanzada).FechaSeleccionada = obj_solicitud.a_dat_fechaSugerida_fh
                CType(fec_fechaLimite_fh, fechaAvanzada).FechaSeleccionada = obj_solicitud.a_dat_fechaLimite_fh
                txt_email.Text = obj_solicitud.a_str_email
                txt_fax.Text = obj_solicitud.a_str_fax
                txt_telefono.Text = obj_solicitud.a_str_telefono
                txt_solicitante.Text = obj_solicitud.a_str_solicitante
                txt_notas.Texto = obj_solicitud.a_str_motivoServicio
                CType(fec_fechaCierre_ff, fechaAvanzada).FechaSeleccionada = obj_solicitud.a_dat_fechaCierre_ff

                'bus_solucionTelefonica
                If obj_solicitud.a_bol_solucionTelefonica Then
                    rbl_solucionTelefonica.SelectedValue = "1"
                Else
                    rbl_solucionTelefonica.SelectedValue = "0"
                End If

                txt_documento_codigo.Text = obj_solicitud.a_str_documento_codigo
                bus_subtipoDocumento.ValorSeleccionado = obj_solicitud.a_int_id_subtipoDocumento

                'declaro el objeto formulario (el page) para poder llamar sus metodos
                CType(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, True, True)

                bus_subtipoDocumento.s_enlazar()

                bus_tercero_proveedor.ValorSeleccionado = obj_solicitud.a_int_id_tercero_proveedor
                bus_tercero_proveedor.s_enlazar()

                bus_prioridadDocumento.ValorSeleccionado = obj_solicitud.a_int_id_prioridadDocumento
                bus_prioridadDocumento.s_enlazar()
                ' CStr turns the saved number into text, so a zero number shows as "0".
                txt_documento_numero.Text = CStr(obj_solicitud.a_int_documento_numero)
                txt_prefijo.Text = obj_solicitud.a_str_prefijo
                'Contactos del documento
                busContactos.ValorSeleccionado = samm_logica.Miscelanea.f_str_campoToComas(samm_datos.doc_documento_contacto.f_dttdoc_documento_contactos("active=1 and id_documento=" & obj_documento.a_int_id, "", "id_contacto", samm_web.web.f_str_empresaActual("doc_documento")), "id_contacto")

                ' The document state is taken from the deserialized general document, not from the
                ' request object.
                bus_estados.ValorSeleccionado = obj_documento.a_int_id_estadoTipoDocumento

            End If
        End If

    End Sub

End Class
