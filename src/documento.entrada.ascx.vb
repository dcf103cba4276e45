' Loads and saves the header of an incoming document in a user control hosted by a document form.
' s_enlazar fills the text boxes, date pickers and advanced-search controls in one of two ways:
' from the stored record when it gets an id above zero, or otherwise from a per-user temporary
' .dat file if one exists. For a stored record it first asks samm_logica.Aplicacion whether the
' record is editable. That answer decides whether each search control gets an id or read-only
' auxiliary text, and whether the form opens for editing or only for viewing. s_guardarFormulario
' copies the controls back into a doc_documento_entrada and then inserts it, serializes it to the
' temporary file, or updates it. It then saves the contact list and, for a newly created record,
' runs the page's creation actions.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Security
Imports System.IO
Imports capadatos
Imports samm_logica
Imports seguridad
Imports samm_web
Imports samm_controles

Partial Public Class controles_seg_doc_documento_entrada
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set by s_enlazar from Aplicacion.f_bol_registroEditable and read only inside s_enlazar. In
    ''' the stored-record branch it picks between id binding and auxiliary-text binding for every
    ''' search control, and it also picks the form state.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    ''' <summary>
    ''' Controls declared here by hand. The other controls used below (txt_documento_entrada, the
    ''' fec_ pickers, bus_usuario_recibe, busContactos and so on) are referenced but not declared in
    ''' this file.
    ''' </summary>
    Protected WithEvents txt_prefijo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txt_documento_numero As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents bus_subtipoDocumento As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents txt_total As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txt_costo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txt_rentabilidad As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txt_trm As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents bus_moneda As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents bus_estadoTipoDocumento As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents bus_motivoestado As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents rbl_esPorAjuste As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents lbl_mensaje As Global.System.Web.UI.WebControls.Label


    ''' <summary>
    ''' An id above zero loads the stored record. Zero or a negative value falls to the Else branch,
    ''' which restores a pending unsaved record from the temporary file for the current page and
    ''' user, and leaves the controls untouched if that file does not exist.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        If p_int_idRegistro > 0 Then
            '-----------------------------------------------
            Dim v_doc_registro As New capadatos.samm_datos.doc_documento_entrada(p_int_idRegistro, web.f_int_usuarioActual)
            ' Stores the id in the base-form property. The form-state choice at the end of this
            ' branch and s_guardarFormulario both read it.
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = v_doc_registro.f_str_getUid
            ' The uid from the loaded record, not the numeric id, is what the editability check
            ' receives, along with the fixed table key "doc_documento.entrada".
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "doc_documento.entrada") 'indica si el registro puede ser editado o no
            '-----------------------------------------------------------------------
            If Not m_bol_registroEditable Then
                ' Called only when the record is read-only. Only that case reads the *_aux
                ' properties below, which give the display text for each related record.
                v_doc_registro.f_str_enlazarAuxiliares()
            End If
            '-----------------------------------------------
            txt_documento_entrada.Text = v_doc_registro.a_str_documento_entrada
            txt_telefonoEntrega.Text = v_doc_registro.a_str_telefonoEntrega
            txt_direccionEntrega.Texto = v_doc_registro.a_str_direccionEntrega
            txt_asunto.Text = v_doc_registro.a_str_asunto
            txt_observaciones.Texto = v_doc_registro.a_str_observaciones
            txt_solicitante.Text = v_doc_registro.a_str_solicitante
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                ' Same pattern for every search control: an editable record gets the selected id
                ' and an empty text, so the control shows a live selection. A read-only record
                ' gets only the stored auxiliary text and no id.
                bus_usuario_recibe.ValorSeleccionado = v_doc_registro.a_int_id_usuario_recibe
                bus_usuario_recibe.a_str_texto = ""
            Else
                bus_usuario_recibe.a_str_texto = v_doc_registro.a_str_usuario_recibe_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_tercero_transportador.ValorSeleccionado = v_doc_registro.a_int_id_tercero_transportador
                bus_tercero_transportador.a_str_texto = ""
            Else
                bus_tercero_transportador.a_str_texto = v_doc_registro.a_str_tercero_transportador_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_tercero_cliente.ValorSeleccionado = v_doc_registro.a_int_id_tercero_cliente
                bus_tercero_cliente.a_str_texto = ""
                ' Runs after the client id is set, so s_bus_tercero works with the bound client;
                ' the same order holds for s_bus_sucursal just below.
                s_bus_tercero(False)
            Else
                bus_tercero_cliente.a_str_texto = v_doc_registro.a_str_tercero_cliente_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_sucursal.ValorSeleccionado = v_doc_registro.a_int_id_sucursal
                bus_sucursal.a_str_texto = ""
                s_bus_sucursal(False)
            Else
                bus_sucursal.a_str_texto = v_doc_registro.a_str_sucursal_aux
            End If
            '-----------------------------------------------
            'Reglas especiales para ocultar tercero y sucursal en preventas
            Dim doc As New samm_datos.doc_documento(p_int_idRegistro, web.f_int_usuarioActual)
            ' Preventa rule: the record is read again as a generic doc_documento to reach its
            ' origin document id. When there is no origin (id 0), the disable flags on branch and
            ' client are left as they were.
            If doc.a_int_id_documento > 0 Then 'si hay un documento origen 
                Dim doc_origen As capadatos.samm_datos.doc_documento
                doc_origen = New samm_datos.doc_documento(doc.a_int_id_documento, web.f_int_usuarioActual)
                Dim v_enu_tdoc_origen As enu_tipoDocumento = doc_origen.a_int_id_tipodocumento()

                ' The origin is loaded to get its document type. A Preventa origin locks the
                ' branch and client searches; any other origin type unlocks them.
                If v_enu_tdoc_origen = enu_tipoDocumento.Preventa Then
                    bus_sucursal.a_bol_deshabilitar = True
                    bus_tercero_cliente.a_bol_deshabilitar = True
                Else
                    bus_sucursal.a_bol_deshabilitar = False
                    bus_tercero_cliente.a_bol_deshabilitar = False
                End If
            End If

            '-----------------------------------------------
            If v_doc_registro.a_bol_esPorAjuste Then
                ' The radio list uses "1" and "0" as its values, matching how s_guardarFormulario
                ' converts the selection back to a Boolean.
                rbl_esPorAjuste.SelectedValue = "1"
            Else
                rbl_esPorAjuste.SelectedValue = "0"
            End If
            '-----------------------------------------------
            Dim doc_doc As New samm_datos.doc_documento(p_int_idRegistro, web.f_int_usuarioActual)
            txt_documento_codigo.Text = v_doc_registro.a_str_documento_codigo
            txt_documento_numero.Text = v_doc_registro.a_int_documento_numero
            txt_prefijo.Text = v_doc_registro.a_str_prefijo
            ' Totals, cost, profitability and exchange rate are read from the generic
            ' doc_documento view of the same id and shown with the "F" format, which uses two
            ' decimals. For example, a subtotal of 1234.5 shows as 1234.50 under a culture using a
            ' dot separator.
            txt_subtotal.Text = String.Format("{0:F}", doc_doc.a_dbl_subtotal)
            txt_descuento.Text = String.Format("{0:F}", doc_doc.a_dbl_descuento)
            txt_iva.Text = String.Format("{0:F}", doc_doc.a_dbl_iva)
            txt_total.Text = String.Format("{0:F}", doc_doc.a_dbl_total)
            txt_costo.Text = String.Format("{0:F}", doc_doc.a_dbl_costo)
            txt_rentabilidad.Text = String.Format("{0:F}", doc_doc.a_dbl_rentabilidad)
            txt_trm.Text = String.Format("{0:F}", doc_doc.a_dbl_trm)
            fec_fecha_fh.FechaSeleccionada = v_doc_registro.a_dat_fecha_fh
            fec_fechaSugerida_fh.FechaSeleccionada = v_doc_registro.a_dat_fechaSugerida_fh
            fec_fechaCierre_ff.FechaSeleccionada = v_doc_registro.a_dat_fechaCierre_ff
            fec_fechaLimite_fh.FechaSeleccionada = v_doc_registro.a_dat_fechaLimite_fh
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_subtipoDocumento.ValorSeleccionado = v_doc_registro.a_int_id_subtipoDocumento
                ' The prefix box is set by the page's s_setPrefijo from the chosen subtype. This
                ' runs after the subtype id is assigned so the prefix matches it, overwriting the
                ' value put in txt_prefijo above.
                CType(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, True, True)
                bus_subtipoDocumento.a_str_texto = ""
            Else
                bus_subtipoDocumento.a_str_texto = v_doc_registro.a_str_subtipoDocumento_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_documento.ValorSeleccionado = v_doc_registro.a_int_id_documento
                bus_documento.a_str_texto = ""
            Else
                bus_documento.a_str_texto = v_doc_registro.a_str_documento_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_tercero_proveedor.ValorSeleccionado = v_doc_registro.a_int_id_tercero_proveedor
                bus_tercero_proveedor.a_str_texto = ""
            Else
                bus_tercero_proveedor.a_str_texto = v_doc_registro.a_str_tercero_proveedor_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_prioridadDocumento.ValorSeleccionado = v_doc_registro.a_int_id_prioridadDocumento
                bus_prioridadDocumento.a_str_texto = ""
            Else
                bus_prioridadDocumento.a_str_texto = v_doc_registro.a_str_prioridadDocumento_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_moneda.ValorSeleccionado = v_doc_registro.a_int_id_moneda
                bus_moneda.a_str_texto = ""
            Else
                bus_moneda.a_str_texto = v_doc_registro.a_str_moneda_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_estadoTipoDocumento.ValorSeleccionado = v_doc_registro.a_int_id_estadoTipoDocumento
                bus_estadoTipoDocumento.a_str_texto = ""
            Else
                bus_estadoTipoDocumento.a_str_texto = v_doc_registro.a_str_estadoTipoDocumento_aux
            End If
            '-----------------------------------------------
            '***********************************************
            If m_bol_registroEditable Then
                bus_motivoestado.ValorSeleccionado = v_doc_registro.a_int_id_motivoestado
                bus_motivoestado.a_str_texto = ""
            Else
                bus_motivoestado.a_str_texto = v_doc_registro.a_str_motivoestado_aux
            End If
            '-----------------------------------------------
            busContactos.ValorSeleccionado = Miscelanea.f_str_campoToComas(capadatos.samm_datos.doc_documento_contacto.f_dttdoc_documento_contactos("active=1 and id_documento=" & CStr(doc_doc.a_int_id), "", "id_contacto", web.f_str_empresaActual("doc_documento")), "id_contacto", ",")

            ' For an editable record with edit permission the form opens in the nuevo state;
            ' without permission, or when the record is not editable, it opens in visualizacion.
            If m_bol_registroEditable Then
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
        Else
            Dim l_str_ruta As String

            ' The temporary file name comes from the request URL: the text from "doc_" up to
            ' ".aspx", then an underscore, the current user id and ".dat". For example,
            ' ".../doc_documento_entrada.aspx?x=1" for user 7 gives "doc_documento_entrada_7.dat"
            ' under archivos/temp. The URL is assumed to contain both markers.
            l_str_ruta = System.Web.HttpContext.Current.Server.MapPath("../../archivos/temp/") + Path.GetFileName(Request.RawUrl.Substring(Request.RawUrl.IndexOf("doc_"), Request.RawUrl.IndexOf(".aspx") - Request.RawUrl.IndexOf("doc_"))) + "_" & CStr(web.f_int_usuarioActual) + ".dat"
            ' With no stored record there is no origin-type rule to apply, so the branch and
            ' client searches always start enabled here.
            bus_sucursal.a_bol_deshabilitar = False
            bus_tercero_cliente.a_bol_deshabilitar = False
            If File.Exists(l_str_ruta) Then
                Dim v_ser_serializador As New Serializador
                ' The same file is deserialized twice. The entrada view supplies the header fields
                ' and ids; the doc_documento view supplies the totals and the id used for the
                ' contact lookup.
                Dim v_doc_documento_entrada As samm_datos.doc_documento_entrada = v_ser_serializador.f_bol_desSerializar(l_str_ruta)
                Dim v_doc_documento As samm_datos.doc_documento = v_ser_serializador.f_bol_desSerializar(l_str_ruta)


                a_str_uid = v_doc_documento_entrada.f_str_getUid()
                ' The editability flag is recomputed from the restored uid, but this branch does
                ' not use it afterward. Every search control below gets its id and is re-bound no
                ' matter what.
                m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "doc_documento.entrada") 'indica si el registro puede ser editado o no
                txt_documento_entrada.Text = v_doc_documento_entrada.a_str_documento_entrada
                txt_telefonoEntrega.Text = v_doc_documento_entrada.a_str_telefonoEntrega
                txt_direccionEntrega.Texto = v_doc_documento_entrada.a_str_direccionEntrega
                txt_asunto.Text = v_doc_documento_entrada.a_str_asunto
                txt_observaciones.Texto = v_doc_documento_entrada.a_str_observaciones
                txt_solicitante.Text = v_doc_documento_entrada.a_str_solicitante
                '-----------------------------------------------
                bus_usuario_recibe.ValorSeleccionado = v_doc_documento_entrada.a_int_id_usuario_recibe
                ' Unlike the stored-record branch, each search control is explicitly re-bound with
                ' s_enlazar after its id is set, so it shows the matching text.
                bus_usuario_recibe.s_enlazar()
                '-----------------------------------------------
                bus_tercero_transportador.ValorSeleccionado = v_doc_documento_entrada.a_int_id_tercero_transportador
                bus_tercero_transportador.s_enlazar()
                '-----------------------------------------------
                bus_tercero_cliente.ValorSeleccionado = v_doc_documento_entrada.a_int_id_tercero_cliente
                bus_tercero_cliente.s_enlazar()
                '-----------------------------------------------
                bus_sucursal.ValorSeleccionado = v_doc_documento_entrada.a_int_id_sucursal
                bus_sucursal.s_enlazar()
                '-----------------------------------------------
                txt_documento_codigo.Text = v_doc_documento_entrada.a_str_documento_codigo
                txt_documento_numero.Text = v_doc_documento_entrada.a_int_documento_numero
                txt_prefijo.Text = v_doc_documento_entrada.a_str_prefijo
                txt_subtotal.Text = String.Format("{0:F}", v_doc_documento.a_dbl_subtotal)
                txt_descuento.Text = String.Format("{0:F}", v_doc_documento.a_dbl_descuento)
                txt_iva.Text = String.Format("{0:F}", v_doc_documento.a_dbl_iva)
                txt_total.Text = String.Format("{0:F}", v_doc_documento.a_dbl_total)
                txt_costo.Text = String.Format("{0:F}", v_doc_documento.a_dbl_costo)
                txt_rentabilidad.Text = String.Format("{0:F}", v_doc_documento.a_dbl_rentabilidad)
                txt_trm.Text = String.Format("{0:F}", v_doc_documento.a_dbl_trm)
                fec_fecha_fh.FechaSeleccionada = v_doc_documento_entrada.a_dat_fecha_fh
                fec_fechaSugerida_fh.FechaSeleccionada = v_doc_documento_entrada.a_dat_fechaSugerida_fh
                fec_fechaCierre_ff.FechaSeleccionada = v_doc_documento_entrada.a_dat_fechaCierre_ff
                fec_fechaLimite_fh.FechaSeleccionada = v_doc_documento_entrada.a_dat_fechaLimite_fh
                '-----------------------------------------------
                bus_subtipoDocumento.ValorSeleccionado = v_doc_documento_entrada.a_int_id_subtipoDocumento
                ' As in the stored-record branch, the prefix is derived after the subtype id is
                ' set, and the subtype control is bound afterward.
                CType(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, True, True)
                bus_subtipoDocumento.s_enlazar()
                '-----------------------------------------------
                bus_documento.ValorSeleccionado = v_doc_documento_entrada.a_int_id_documento
                bus_documento.s_enlazar()
                '-----------------------------------------------
                bus_tercero_proveedor.ValorSeleccionado = v_doc_documento_entrada.a_int_id_tercero_proveedor
                bus_tercero_proveedor.s_enlazar()
                '-----------------------------------------------
                bus_prioridadDocumento.ValorSeleccionado = v_doc_documento_entrada.a_int_id_prioridadDocumento
                bus_prioridadDocumento.s_enlazar()
                '-----------------------------------------------
                bus_moneda.ValorSeleccionado = v_doc_documento_entrada.a_int_id_moneda
                bus_moneda.s_enlazar()
                '-----------------------------------------------
                bus_estadoTipoDocumento.ValorSeleccionado = v_doc_documento_entrada.a_int_id_estadoTipoDocumento
                bus_estadoTipoDocumento.s_enlazar()
                '-----------------------------------------------
                bus_motivoestado.ValorSeleccionado = v_doc_documento_entrada.a_int_id_motivoestado
                bus_motivoestado.s_enlazar()
                '-----------------------------------------------
                If v_doc_documento_entrada.a_bol_esPorAjuste Then
                    rbl_esPorAjuste.SelectedValue = "1"
                Else
                    rbl_esPorAjuste.SelectedValue = "0"
                End If
                '-----------------------------------------------
                busContactos.ValorSeleccionado = Miscelanea.f_str_campoToComas(capadatos.samm_datos.doc_documento_contacto.f_dttdoc_documento_contactos("active=1 and id_documento=" & CStr(v_doc_documento.a_int_id), "", "id_contacto", web.f_str_empresaActual("doc_documento")), "id_contacto", ",")
                ' The contact ids come from rows saved under the restored record's id, then the
                ' control is bound to show them.
                busContactos.s_enlazar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the record from the controls and saves it. The outcome and any error text end up in
    ''' lbl_mensaje. An invalid main date stops the method before anything is written.
    ''' </summary>
    Public Sub s_guardarFormulario()
        ' Loading by the current selected id means fields the form does not set keep their stored
        ' values for an existing record. With id 0 it starts from whatever the data layer gives
        ' for a new record.
        Dim v_doc_registro As New capadatos.samm_datos.doc_documento_entrada(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        Dim v_str_error As String = ""
        '------------------------------------------------------------------

        '------------------------------------------------------------------
        v_doc_registro.a_str_documento_entrada = txt_documento_entrada.Text
        v_doc_registro.a_str_telefonoEntrega = txt_telefonoEntrega.Text
        v_doc_registro.a_str_direccionEntrega = txt_direccionEntrega.Texto
        v_doc_registro.a_str_asunto = txt_asunto.Text
        v_doc_registro.a_str_observaciones = txt_observaciones.Texto
        v_doc_registro.a_str_solicitante = txt_solicitante.Text
        '------------------------------------------------------------------
        If bus_usuario_recibe.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_usuario_recibe = bus_usuario_recibe.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_tercero_transportador.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_tercero_transportador = bus_tercero_transportador.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_sucursal.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_sucursal = bus_sucursal.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        Dim doc_doc As New capadatos.samm_datos.doc_documento(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        v_doc_registro.a_str_documento_codigo = txt_documento_codigo.Text
        ' An empty number box leaves the stored number as it is. Non-numeric text makes CInt
        ' throw.
        If txt_documento_numero.Text <> "" Then
            v_doc_registro.a_int_documento_numero = CInt(txt_documento_numero.Text)
        End If

        ' The saved prefix always comes from the selected subtype's record, not from the
        ' txt_prefijo text, so a hand-typed prefix is not kept.
        v_doc_registro.a_str_prefijo = New capadatos.samm_datos.doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, -1).a_str_prefijo
        ' Each amount box is parsed with the current culture, and an empty box stores 0 rather
        ' than keeping the old value. For example, a blank discount saves as 0.
        If txt_subtotal.Text <> "" Then
            v_doc_registro.a_dbl_subtotal = CType(txt_subtotal.Text, Double)
        Else
            v_doc_registro.a_dbl_subtotal = 0
        End If
        If txt_descuento.Text <> "" Then
            v_doc_registro.a_dbl_descuento = CType(txt_descuento.Text, Double)
        Else
            v_doc_registro.a_dbl_descuento = 0
        End If
        If txt_iva.Text <> "" Then
            v_doc_registro.a_dbl_iva = CType(txt_iva.Text, Double)
        Else
            v_doc_registro.a_dbl_iva = 0
        End If
        If txt_total.Text <> "" Then
            v_doc_registro.a_dbl_total = CType(txt_total.Text, Double)
        Else
            v_doc_registro.a_dbl_total = 0
        End If
        If txt_costo.Text <> "" Then
            v_doc_registro.a_dbl_costo = CType(txt_costo.Text, Double)
        Else
            v_doc_registro.a_dbl_costo = 0
        End If
        If txt_rentabilidad.Text <> "" Then
            v_doc_registro.a_dbl_rentabilidad = CType(txt_rentabilidad.Text, Double)
        Else
            v_doc_registro.a_dbl_rentabilidad = 0
        End If
        If txt_trm.Text <> "" Then
            v_doc_registro.a_dbl_trm = CType(txt_trm.Text, Double)
        Else
            v_doc_registro.a_dbl_trm = 0
        End If
        '------------------------------------------------------------------
        If fec_fecha_fh.Texto <> "" Then
            If fec_fecha_fh.FechaSeleccionada <= Now Then
                v_doc_registro.a_dat_fecha_fh = fec_fecha_fh.FechaSeleccionada
                lbl_mensaje.Text = ""
            Else
                lbl_mensaje.Text = Resources.res_mensajes.fechaInvalida
                Exit Sub
            End If
        End If
        ' The other three dates are copied only when their pickers have text and are not checked
        ' against the current time.
        If fec_fechaSugerida_fh.Texto <> "" Then
            v_doc_registro.a_dat_fechaSugerida_fh = fec_fechaSugerida_fh.FechaSeleccionada
        End If
        If fec_fechaCierre_ff.Texto <> "" Then
            v_doc_registro.a_dat_fechaCierre_ff = fec_fechaCierre_ff.FechaSeleccionada
        End If
        If fec_fechaLimite_fh.Texto <> "" Then
            v_doc_registro.a_dat_fechaLimite_fh = fec_fechaLimite_fh.FechaSeleccionada
        End If
        '------------------------------------------------------------------
        If bus_subtipoDocumento.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_subtipoDocumento = bus_subtipoDocumento.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_tercero_cliente.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_tercero_cliente = bus_tercero_cliente.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_documento.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_documento = bus_documento.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_tercero_proveedor.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_tercero_proveedor = bus_tercero_proveedor.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_prioridadDocumento.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_prioridadDocumento = bus_prioridadDocumento.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_moneda.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_moneda = bus_moneda.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_estadoTipoDocumento.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_estadoTipoDocumento = bus_estadoTipoDocumento.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        If bus_motivoestado.ValorSeleccionado <> -1 Then
            v_doc_registro.a_int_id_motivoestado = bus_motivoestado.ValorSeleccionado
        End If
        '------------------------------------------------------------------
        '------------------------------------------------------------------
        If rbl_esPorAjuste.SelectedValue <> Nothing Then
            ' Converts the selected "1" or "0" to True or False through VB's string-to-Boolean
            ' conversion, which accepts numeric strings.
            v_doc_registro.a_bol_esPorAjuste = CType(rbl_esPorAjuste.SelectedValue, Boolean)
        End If
        '------------------------------------------------------------------
        If a_int_idRegistroSeleccionado = 0 Then
            ' --- Nuevo documento --- '
            ' --- ejecución de transiciones y validaciones solo en caso de que sea un documento nuevo y no niewo por sobreescritura ---
            If Request.QueryString("src") <> "" Then
                ' The src query value, when present, becomes the origin document id and overrides
                ' any origin chosen in the search control.
                v_doc_registro.a_int_id_documento = CInt(Request.QueryString("src"))
            End If
            ' A new record always starts in the initial state of its subtype, replacing any state
            ' picked on the form.
            v_doc_registro.a_int_id_estadoTipoDocumento = Documento.f_int_estadoInicial(v_doc_registro.a_int_id_subtipoDocumento, web.f_str_empresaActual("doc_estadotipodocumento"))
            '----------------------------------------------------------------
            Dim v_doc_documento As capadatos.samm_datos.doc_documento = New capadatos.samm_datos.doc_documento(v_doc_registro.a_int_id_documento, web.f_int_usuarioActual)
            ' Asks whether the flow allows moving items from the origin document's subtype and
            ' state to the new subtype. Inhabilitar blocks the save with the errorFlujoDocumento
            ' message.
            Dim v_str_replica As enu_replicarItems = Documento.f_int_validaReplicarItemsEnFlujoDocumento(v_doc_documento.a_int_id_subtipoDocumento, v_doc_documento.a_int_id_estadoTipoDocumento, v_doc_registro.a_int_id_subtipoDocumento, web.f_str_empresaActual("doc_flujoDocumento"))
            '----------------------------------------------------------------
            If v_str_replica <> enu_replicarItems.Inhabilitar Then
                ' A subtype 14 record created from a work order needs that origin to have
                ' equipment. An equipment id of 0 stops the save with the OTsinEquipo message.
                If v_doc_registro.a_int_id_subtipoDocumento = 14 AndAlso v_doc_documento.a_int_id_tipodocumento = enu_tipoDocumento.OrdenTrabajo Then
                    If New capadatos.samm_datos.doc_documento_ot(v_doc_documento.a_int_id, web.f_int_usuarioActual).a_int_id_equipo = 0 Then
                        v_str_error = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "OTsinEquipo")
                    End If
                End If
                If v_str_error = "" Then
                    ' When the subtype has mandatory attributes, the record is not inserted here.
                    ' It is serialized to the per-user temporary file under the same URL-derived
                    ' base name used in s_enlazar. a_str_argumento and a_bln_atributoObligatorio
                    ' are set to signal that equipment data is still needed.
                    If samm_logica.Documento.f_bol_documentoConAtributosObligatorios(v_doc_registro.a_int_id_subtipoDocumento, web.f_str_empresaActual) Then
                        a_str_argumento = "inc_datosEquipo"
                        a_bln_atributoObligatorio = True
                        Dim v_ser_serializador As New Serializador
                        '---------------------------------------
                        v_str_error = v_ser_serializador.f_str_serializar(System.Web.HttpContext.Current.Server.MapPath("../../archivos/temp/"), Path.GetFileName(Request.RawUrl.Substring(Request.RawUrl.IndexOf("doc_"), Request.RawUrl.IndexOf(".aspx") - Request.RawUrl.IndexOf("doc_"))) + "_" + CStr(web.f_int_usuarioActual), v_doc_registro)
                        '---------------------------------------
                    Else
                        ' --- Continúa el proceso normal de guardado --- '
                        a_str_argumento = ""
                        ' Normal path: insert under the current license and company. The insert
                        ' gives the record its new id, which later steps compare against the
                        ' selected id.
                        v_str_error = v_doc_registro.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)
                        ' The copy's linked rows need its id, so they are copied after the insert.
                        If v_str_error = "" And a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then
                            v_str_error = Aplicacion.f_str_duplicarRegistroEnIntermedias("doc_documento.entrada", a_int_idRegistroDuplicar, v_doc_registro.a_int_id, web.f_int_usuarioActual, web.f_str_empresaActual("doc_documento.entrada"), web.f_str_licencia(True))
                        End If
                        '----------------------------------------------------------------------------------------
                    End If
                End If
            Else
                v_str_error = Resources.res_mensajes.errorFlujoDocumento
            End If
        Else
            ' Existing records are only updated; the src origin, initial-state and flow checks do
            ' not apply to them.
            v_str_error = v_doc_registro.f_strActualizar(Nothing)
        End If

        'vemos si la busqueda del tercero multiple tiene contenido y hacemos el insert
        If v_str_error = "" And busContactos.ValorSeleccionado <> "" Then
            v_str_error = (New capadatos.samm_datos.doc_documento_contacto(web.f_int_usuarioActual)).f_str_actualizarXdocumento(samm_logica.Miscelanea.f_intV_crearLista(busContactos.ValorSeleccionado), v_doc_registro.a_int_id, web.f_str_empresaActual("doc_documento"), web.f_str_licencia(True))

        End If
        '----------------------------------------------------------------
        If v_str_error <> "" Then
            ' Any error from the checks, the save or the contact update is shown after the
            ' errorGuardar prefix.
            lbl_mensaje.Text = Resources.res_mensajes.errorGuardar + ": " + v_str_error
        ElseIf a_int_idRegistroSeleccionado <> v_doc_registro.a_int_id Then
            Dim l_int_idPrefactura As Integer
            ' For subtype 14, a traceability link is created from the src query value, implicitly
            ' converted to Integer, to the new record. Any error text from that is placed in front
            ' of the page's creation message.
            If v_doc_registro.a_int_id_subtipoDocumento = 14 Then
                l_int_idPrefactura = Request.QueryString("src")
                v_str_error = f_str_generarTrazabilidad(l_int_idPrefactura, v_doc_registro.a_int_id)
            End If
            ' The page's creation actions receive the duplicated-record id, the new id and the
            ' number box; their returned text becomes the message.
            lbl_mensaje.Text = v_str_error & CType(Page, FormularioDocumento).s_accionesAlCrearDocumento(a_int_idRegistroDuplicar, v_doc_registro.a_int_id, txt_documento_numero)
            '---------------------------------------------------
            a_int_idRegistroSeleccionado = v_doc_registro.a_int_id
            s_cambiarEstadoControles()
        End If
    End Sub

End Class
