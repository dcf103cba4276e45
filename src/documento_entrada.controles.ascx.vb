' Code-behind for the incoming-document form control. It attaches client-side help bubbles to each
' field and shows or hides from/to range inputs for search. It also switches the form between an
' edit-restricted mode (s_controlesEdicion) and an open mode (s_quitarPropiedadesEdicion), setting
' defaults when a new record is started. Lookups cascade through their selection handlers:
' choosing a subtype recalculates the prefix and narrows the priority list, while choosing a
' client narrows branches and contacts and can auto-select a lone branch. Two inherited values
' drive most branches: a_int_idRegistroSeleccionado, where 0 means no record is loaded, and
' a_enu_estadoFormulario, which separates new from duplicated records. Wherever a lookup's filter
' or parameters change, the new value is assigned before that lookup's s_enlazar call.
Imports samm_controles
Imports samm_logica
Imports samm_web
Imports capadatos
Imports System.Web.UI.WebControls
Partial Public Class controles_seg_doc_documento_entrada
    Inherits formularioASCX

    ''' <summary>
    ''' Establece los toolTip de ayuda de los controles
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub establecerToolTipAyuda()
        ' Each plain text box follows the same four-handler pattern. Click and focus call
        ' s_mostrarBocadillo with that field's help text from res_campoAyuda, placed inside a
        ' single-quoted JavaScript string. Blur and keypress call ocultar('tbl_bocadillo') to hide
        ' the bubble.
        txt_documento_entrada.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_documento_entrada & "')"
        txt_documento_entrada.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_documento_entrada & "')"
        txt_documento_entrada.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_documento_entrada.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_telefonoEntrega.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_telefonoentrega & "')"
        txt_telefonoEntrega.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_telefonoentrega & "')"
        txt_telefonoEntrega.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_telefonoEntrega.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_direccionEntrega.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_direccionentrega & "')"
        txt_direccionEntrega.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_direccionentrega & "')"
        txt_direccionEntrega.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_direccionEntrega.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_asunto.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_asunto & "')"
        txt_asunto.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_asunto & "')"
        txt_asunto.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_asunto.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        ' Composite controls (observaciones, the fec_ date pickers and the bus_ lookups) take
        ' their help text through a TextoBocadillo/textoBocadillo property instead of raw
        ' attributes; quitarToolTipAyuda clears those same properties to empty strings.
        txt_observaciones.TextoBocadillo = Resources.res_campoAyuda.doc_documento_entrada_observaciones


        txt_solicitante.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_solicitante & "')"
        txt_solicitante.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_entrada_solicitante & "')"
        txt_solicitante.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_solicitante.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        bus_usuario_recibe.textoBocadillo = Resources.res_campoAyuda.doc_documento_entrada_id_usuario_recibe
        bus_tercero_transportador.textoBocadillo = Resources.res_campoAyuda.doc_documento_entrada_id_tercero_transportador
        bus_sucursal.textoBocadillo = Resources.res_campoAyuda.doc_documento_entrada_id_sucursal

        txt_documento_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_codigo & "')"
        txt_documento_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_codigo & "')"
        txt_documento_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_documento_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_documento_numero.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_numero & "')"
        txt_documento_numero.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_numero & "')"
        txt_documento_numero.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_documento_numero.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_prefijo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_prefijo & "')"
        txt_prefijo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_prefijo & "')"
        txt_prefijo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_prefijo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_subtotal.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_subtotal & "')"
        txt_subtotal.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_subtotal & "')"
        txt_subtotal.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_subtotal.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_descuento.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_descuento & "')"
        txt_descuento.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_descuento & "')"
        txt_descuento.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_descuento.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_iva.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_iva & "')"
        txt_iva.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_iva & "')"
        txt_iva.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_iva.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_total.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_total & "')"
        txt_total.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_total & "')"
        txt_total.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_total.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_costo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_costo & "')"
        txt_costo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_costo & "')"
        txt_costo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_costo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_rentabilidad.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_rentabilidad & "')"
        txt_rentabilidad.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_rentabilidad & "')"
        txt_rentabilidad.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_rentabilidad.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_trm.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_trm & "')"
        txt_trm.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_trm & "')"
        txt_trm.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_trm.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        fec_fecha_fh.TextoBocadillo = Resources.res_campoAyuda.doc_documento_fecha_fh


        fec_fechaSugerida_fh.TextoBocadillo = Resources.res_campoAyuda.doc_documento_fechasugerida_fh
        fec_fechaCierre_ff.TextoBocadillo = Resources.res_campoAyuda.doc_documento_fechacierre_ff
        fec_fechaLimite_fh.TextoBocadillo = Resources.res_campoAyuda.doc_documento_fechalimite_fh


        bus_subtipoDocumento.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_subtipodocumento
        bus_tercero_cliente.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_tercero_cliente
        bus_documento.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_documento
        bus_tercero_proveedor.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_tercero_proveedor

        bus_prioridadDocumento.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_prioridaddocumento
        bus_moneda.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_moneda
        bus_estadoTipoDocumento.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_estadotipodocumento
        bus_motivoestado.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_motivoestado
        ' The adjustment radio list differs from the text boxes: its help text is fetched by
        ' resource name through web.f_str_textoDesdeArchivoRecurso, and its onclick also calls
        ' cambiarperfil with the list's own ClientID passed as both arguments.
        rbl_esPorAjuste.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_entrada_esporajuste") & "');cambiarperfil('" & rbl_esPorAjuste.ClientID & "','" & rbl_esPorAjuste.ClientID & "');"
        rbl_esPorAjuste.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_entrada_esporajuste") & "')"
        ' While the pointer is over the radio list, document.onmousedown is nulled; on leaving, it
        ' is set back to ocultar_bocadillo. A mouse press on the list therefore doesn't run the
        ' document-level hide handler.
        rbl_esPorAjuste.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esPorAjuste.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

    End Sub

    ''' <summary>
    ''' Quita los toolTipde ayuda de los controles 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub quitarToolTipAyuda()
        ' Only onclick and onfocus are emptied here. The onblur and onkeypress handlers set by
        ' establecerToolTipAyuda stay on the text boxes, and they only hide the bubble.
        txt_documento_entrada.Attributes("onclick") = ""
        txt_documento_entrada.Attributes("onfocus") = ""

        txt_telefonoEntrega.Attributes("onclick") = ""
        txt_telefonoEntrega.Attributes("onfocus") = ""

        txt_direccionEntrega.Attributes("onclick") = ""
        txt_direccionEntrega.Attributes("onfocus") = ""

        txt_asunto.Attributes("onclick") = ""
        txt_asunto.Attributes("onfocus") = ""

        txt_observaciones.TextoBocadillo = ""

        txt_solicitante.Attributes("onclick") = ""
        txt_solicitante.Attributes("onfocus") = ""


        bus_usuario_recibe.textoBocadillo = ""
        bus_tercero_transportador.textoBocadillo = ""
        bus_sucursal.textoBocadillo = ""

        txt_documento_codigo.Attributes("onclick") = ""
        txt_documento_codigo.Attributes("onfocus") = ""


        txt_documento_numero.Attributes("onclick") = ""
        txt_documento_numero.Attributes("onfocus") = ""


        txt_prefijo.Attributes("onclick") = ""
        txt_prefijo.Attributes("onfocus") = ""


        txt_subtotal.Attributes("onclick") = ""
        txt_subtotal.Attributes("onfocus") = ""


        txt_descuento.Attributes("onclick") = ""
        txt_descuento.Attributes("onfocus") = ""


        txt_iva.Attributes("onclick") = ""
        txt_iva.Attributes("onfocus") = ""


        txt_total.Attributes("onclick") = ""
        txt_total.Attributes("onfocus") = ""


        txt_costo.Attributes("onclick") = ""
        txt_costo.Attributes("onfocus") = ""


        txt_rentabilidad.Attributes("onclick") = ""
        txt_rentabilidad.Attributes("onfocus") = ""


        txt_trm.Attributes("onclick") = ""
        txt_trm.Attributes("onfocus") = ""


        fec_fecha_fh.TextoBocadillo = ""


        fec_fechaSugerida_fh.TextoBocadillo = ""
        fec_fechaCierre_ff.TextoBocadillo = ""
        fec_fechaLimite_fh.TextoBocadillo = ""

        bus_subtipoDocumento.textoBocadillo = ""
        bus_tercero_cliente.textoBocadillo = ""
        bus_documento.textoBocadillo = ""
        bus_tercero_proveedor.textoBocadillo = ""

        bus_prioridadDocumento.textoBocadillo = ""
        bus_moneda.textoBocadillo = ""
        bus_estadoTipoDocumento.textoBocadillo = ""
        bus_motivoestado.textoBocadillo = ""

        ' For rbl_esPorAjuste only onclick is cleared, which also drops its cambiarperfil call.
        ' Its onfocus, onmouseover and onmouseout attributes remain as establecerToolTipAyuda left
        ' them.
        rbl_esPorAjuste.Attributes("onclick") = ""

    End Sub

    ''' <summary>
    ''' Habilia los campos de busqueda de fechas y numerico de los campos que se necesiten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_mostrarControlesBusqueda()
        ' For each numeric or date field, the desde/a labels receive resource text and a second
        ' _bus input becomes visible beside the field, so a from-to range can be entered.
        lbl_documento_numero_busDesde.Text = Resources.res_controles.desde
        lbl_documento_numero_busA.Text = Resources.res_controles.a
        ' For documento_numero only the _bus box is made visible. Its two labels get text, but
        ' their Visible property isn't touched, so s_ocultarControlesBusqueda blanks their text
        ' instead of hiding them.
        txt_documento_numero_bus.Visible = True

        lbl_subtotal_busDesde.Text = Resources.res_controles.desde
        lbl_subtotal_busA.Text = Resources.res_controles.a
        lbl_subtotal_busDesde.Visible = True
        lbl_subtotal_busA.Visible = True
        txt_subtotal_bus.Visible = True

        lbl_descuento_busDesde.Text = Resources.res_controles.desde
        lbl_descuento_busA.Text = Resources.res_controles.a
        lbl_descuento_busDesde.Visible = True
        lbl_descuento_busA.Visible = True
        txt_descuento_bus.Visible = True

        lbl_iva_busDesde.Text = Resources.res_controles.desde
        lbl_iva_busA.Text = Resources.res_controles.a
        lbl_iva_busDesde.Visible = True
        lbl_iva_busA.Visible = True
        txt_iva_bus.Visible = True

        lbl_total_busDesde.Text = Resources.res_controles.desde
        lbl_total_busA.Text = Resources.res_controles.a
        lbl_total_busDesde.Visible = True
        lbl_total_busA.Visible = True
        txt_total_bus.Visible = True

        lbl_costo_busDesde.Text = Resources.res_controles.desde
        lbl_costo_busA.Text = Resources.res_controles.a
        lbl_costo_busDesde.Visible = True
        lbl_costo_busA.Visible = True
        txt_costo_bus.Visible = True

        lbl_rentabilidad_busDesde.Text = Resources.res_controles.desde
        lbl_rentabilidad_busA.Text = Resources.res_controles.a
        lbl_rentabilidad_busDesde.Visible = True
        lbl_rentabilidad_busA.Visible = True
        txt_rentabilidad_bus.Visible = True

        lbl_trm_busDesde.Text = Resources.res_controles.desde
        lbl_trm_busA.Text = Resources.res_controles.a
        lbl_trm_busDesde.Visible = True
        lbl_trm_busA.Visible = True
        txt_trm_bus.Visible = True

        lbl_fecha_fh_busDesde.Text = Resources.res_controles.desde
        lbl_fecha_fh_busA.Text = Resources.res_controles.a
        lbl_fecha_fh_busDesde.Visible = True
        lbl_fecha_fh_busA.Visible = True
        fec_fecha_fh_bus.Visible = True
        ' In search mode the fecha, fechaCierre and fechaLimite pickers are enabled so they can
        ' take criteria. s_ocultarControlesBusqueda disables fechaCierre and fechaLimite again but
        ' leaves fecha_fh as it is.
        fec_fecha_fh.a_bol_deshabilitar = False

        lbl_fechaSugerida_fh_busDesde.Text = Resources.res_controles.desde
        lbl_fechaSugerida_fh_busA.Text = Resources.res_controles.a
        lbl_fechaSugerida_fh_busDesde.Visible = True
        lbl_fechaSugerida_fh_busA.Visible = True
        fec_fechaSugerida_fh_bus.Visible = True

        lbl_fechaCierre_ff_busDesde.Text = Resources.res_controles.desde
        lbl_fechaCierre_ff_busA.Text = Resources.res_controles.a
        lbl_fechaCierre_ff_busDesde.Visible = True
        lbl_fechaCierre_ff_busA.Visible = True
        fec_fechaCierre_ff_bus.Visible = True

        lbl_fechaLimite_fh_busDesde.Text = Resources.res_controles.desde
        lbl_fechaLimite_fh_busA.Text = Resources.res_controles.a
        lbl_fechaLimite_fh_busDesde.Visible = True
        lbl_fechaLimite_fh_busA.Visible = True
        fec_fechaLimite_fh_bus.Visible = True

        fec_fechaCierre_ff.a_bol_deshabilitar = False
        fec_fechaLimite_fh.a_bol_deshabilitar = False

        ' Prefijo and documento_numero stay non-editable in search mode. The prefix is blocked
        ' with a raw readonly HTML attribute, and the number with the ReadOnly property. The
        ' attribute is separate from TextBox.ReadOnly, so setting txt_prefijo.ReadOnly = False
        ' later does not remove it.
        txt_prefijo.Attributes.Add("readonly", "readonly")
        txt_documento_numero.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Oculta los campos de busqueda de fechas y numerico de los campos 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_ocultarControlesBusqueda()


        ' Reverses s_mostrarControlesBusqueda field by field: every range label pair and _bus
        ' input is hidden, except the documento_numero labels, whose text is emptied because they
        ' were never made visible in code.
        txt_documento_numero_bus.Visible = False
        lbl_documento_numero_busDesde.Text = ""
        lbl_documento_numero_busA.Text = ""


        lbl_subtotal_busDesde.Visible = False
        lbl_subtotal_busA.Visible = False
        txt_subtotal_bus.Visible = False

        lbl_descuento_busDesde.Visible = False
        lbl_descuento_busA.Visible = False
        txt_descuento_bus.Visible = False

        lbl_iva_busDesde.Visible = False
        lbl_iva_busA.Visible = False
        txt_iva_bus.Visible = False

        lbl_total_busDesde.Visible = False
        lbl_total_busA.Visible = False
        txt_total_bus.Visible = False

        lbl_costo_busDesde.Visible = False
        lbl_costo_busA.Visible = False
        txt_costo_bus.Visible = False

        lbl_rentabilidad_busDesde.Visible = False
        lbl_rentabilidad_busA.Visible = False
        txt_rentabilidad_bus.Visible = False

        lbl_trm_busDesde.Visible = False
        lbl_trm_busA.Visible = False
        txt_trm_bus.Visible = False

        lbl_fecha_fh_busDesde.Visible = False
        lbl_fecha_fh_busA.Visible = False
        fec_fecha_fh_bus.Visible = False

        lbl_fechaSugerida_fh_busDesde.Visible = False
        lbl_fechaSugerida_fh_busA.Visible = False
        fec_fechaSugerida_fh_bus.Visible = False

        lbl_fechaCierre_ff_busDesde.Visible = False
        lbl_fechaCierre_ff_busA.Visible = False
        fec_fechaCierre_ff_bus.Visible = False

        lbl_fechaLimite_fh_busDesde.Visible = False
        lbl_fechaLimite_fh_busA.Visible = False
        fec_fechaLimite_fh_bus.Visible = False


        ' The same raw readonly attribute is added here as in search mode, so the prefix box
        ' carries it whichever of the two methods runs.
        txt_prefijo.Attributes.Add("readonly", "readonly")

        ' Outside search mode, the closing and limit date pickers are disabled again, and the
        ' document number is kept read-only.
        fec_fechaCierre_ff.a_bol_deshabilitar = True
        fec_fechaLimite_fh.a_bol_deshabilitar = True
        txt_documento_numero.ReadOnly = True


    End Sub

    ''' <summary>
    ''' Quita las propiedades de edicion que se usan unicamente cuando existe un documento que se esta editando 
    ''' </summary>
    Private Sub s_quitarPropiedadesEdicion()
        ' Restricts the subtype lookup to subtypes of the incoming-document type, via
        ' f_str_obtenerFiltroDocumento. The filter is assigned before s_enlazar so the binding
        ' uses it. Postback is enabled so bus_subtipoDocumento_seleccionar runs on every
        ' selection.
        DirectCast(bus_subtipoDocumento, samm_controles.busquedaAvanzada).a_str_filtros = f_str_obtenerFiltroDocumento(enu_tipoDocumento.DocumentoEntrada)
        bus_subtipoDocumento.s_enlazar()
        bus_subtipoDocumento.a_bol_postBack = True

        ' Unlike s_controlesEdicion, the priority lookup gets no type filter here and its postback
        ' is switched off.
        bus_prioridadDocumento.a_bol_postBack = False

        ' The related-document lookup is enabled only in this mode; s_controlesEdicion disables
        ' it.
        bus_documento.a_bol_deshabilitar = False

        ' Currency defaults to value 1 only when no record is selected (id 0), so a loaded record
        ' keeps its stored currency.
        If a_int_idRegistroSeleccionado = 0 Then
            bus_moneda.ValorSeleccionado = 1
        End If
        ' Client postback stays on in both modes so bus_tercero_cliente_seleccionar can re-filter
        ' branches and contacts.
        bus_tercero_cliente.a_bol_postBack = True
        'Asignacion de permisos 
        Dim objSeguridad As New Seguridad
        ' Permissions are loaded for the current role before the check. The receiving-user lookup
        ' is editable only with the asignarUsuario permission on doc_documento_entrada, and
        ' otherwise disabled explicitly. s_controlesEdicion repeats the same block.
        objSeguridad.s_setPermisos(web.f_str_rolActual)
        If objSeguridad.f_bln_tienePermiso("doc_documento_entrada", "asignarUsuario") Then
            bus_usuario_recibe.a_bol_deshabilitar = False
        Else
            bus_usuario_recibe.a_bol_deshabilitar = True
        End If
        'Se queita las validaciones
        bus_subtipoDocumento.a_bln_obligatorio = False
        ' The subtype and the three date pickers stop being required here. s_controlesEdicion
        ' makes them required again under the validation group "form".
        fec_fecha_fh.a_bln_obligatorio = False
        fec_fechaSugerida_fh.a_bln_obligatorio = False
        fec_fechaLimite_fh.a_bln_obligatorio = False

        fec_fecha_fh.a_bln_obligatorio = False
        'Se habilitan los controles para su edicion
        txt_prefijo.ReadOnly = False
        txt_documento_numero.ReadOnly = False

        txt_subtotal.ReadOnly = False
        txt_total.ReadOnly = False
        txt_descuento.ReadOnly = False
        txt_iva.ReadOnly = False
        txt_costo.ReadOnly = False


        'limpiar la ayuda  del prefijo y la hora limite
        bus_subtipoDocumento.a_str_clientIDTxtPrefijo = ""
        ' Empties the client IDs that link the subtype lookup to the prefix box and the priority
        ' lookup to the hour-limit box. s_controlesEdicion sets back only the prefix link.
        bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = ""
    End Sub
    ''' <summary>
    ''' Habilita los controles que no se pueden editar una vez el documento ya ha sido creado
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_controlesEdicion()

        ' Uses the same subtype filter as s_quitarPropiedadesEdicion. The priority lookup is also
        ' limited to rows whose id_tipoDocumento equals the integer value of
        ' enu_tipoDocumento.DocumentoEntrada; the filter text is "id_tipoDocumento=" followed by
        ' that number.
        DirectCast(bus_subtipoDocumento, samm_controles.busquedaAvanzada).a_str_filtros = f_str_obtenerFiltroDocumento(enu_tipoDocumento.DocumentoEntrada)
        bus_subtipoDocumento.s_enlazar()
        bus_subtipoDocumento.a_bol_postBack = True
        DirectCast(bus_prioridadDocumento, samm_controles.busquedaAvanzada).a_str_filtros = "id_tipoDocumento=" & CInt(enu_tipoDocumento.DocumentoEntrada)
        bus_prioridadDocumento.a_bol_postBack = True

        ' Once this mode is active, the related-document lookup cannot be changed.
        bus_documento.a_bol_deshabilitar = True
        bus_tercero_cliente.a_bol_postBack = True
        'Asignacion de permisos 
        Dim objSeguridad As New Seguridad
        objSeguridad.s_setPermisos(web.f_str_rolActual)
        If objSeguridad.f_bln_tienePermiso("doc_documento_entrada", "asignarUsuario") Then
            bus_usuario_recibe.a_bol_deshabilitar = False
        Else
            bus_usuario_recibe.a_bol_deshabilitar = True
        End If


        'Se desabilita los controles que no deben ser editables
        txt_prefijo.ReadOnly = True
        txt_documento_numero.ReadOnly = True

        txt_subtotal.ReadOnly = True
        txt_total.ReadOnly = True
        txt_descuento.ReadOnly = True
        txt_iva.ReadOnly = True
        txt_costo.ReadOnly = True
        ' New-record path (id 0): the receiving user defaults to the current user, and
        ' txt_solicitante gets that user's name from a seg_usuario built with the current user's
        ' id in both arguments.
        If a_int_idRegistroSeleccionado = 0 Then
            bus_usuario_recibe.ValorSeleccionado = web.f_int_usuarioActual
            txt_solicitante.Text = New samm_datos.seg_usuario(web.f_int_usuarioActual, web.f_int_usuarioActual).a_str_nombre

            ' The subtype's temporary filter is cleared so only the permanent incoming-document
            ' filter applies while the default subtype is chosen.
            DirectCast(bus_subtipoDocumento, busquedaAvanzada).a_str_filtroTemporal = ""
            fec_fecha_fh.a_bol_deshabilitar = False
            ' A selected subtype whose display text contains "#Modif#" is reset to 0. The check
            ' runs before the default is applied and again after it on the non-src path.
            If bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then
                bus_subtipoDocumento.ValorSeleccionado = 0
            End If

            ' Request.QueryString returns Nothing for a missing "src" key, and VB's <> treats
            ' Nothing as equal to "". So both a missing and an empty src take the Else path, and
            ' only a non-empty value calls s_precargarInfo.
            If Request.QueryString("src") <> "" Then

                s_precargarInfo()

            Else

                ' The hosting page must be a FormularioDocumento, or the DirectCast throws
                ' InvalidCastException. Any default subtype of 0 or below is normalised to 0, so
                ' for example -1 becomes 0 and no subtype is selected.
                bus_subtipoDocumento.ValorSeleccionado = DirectCast(Page, FormularioDocumento).f_int_subtipoPredeterminado(enu_tipoDocumento.DocumentoEntrada)
                If bus_subtipoDocumento.ValorSeleccionado <= 0 Then
                    bus_subtipoDocumento.ValorSeleccionado = 0
                    If bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then
                        bus_subtipoDocumento.ValorSeleccionado = 0
                    End If
                Else
                    If bus_subtipoDocumento.TextoSeleccionado.Contains("#Modif#") Then
                        bus_subtipoDocumento.ValorSeleccionado = 0
                    End If
                End If

            End If

            ' The currency default (1) and the date from web.f_dta_fechaConfigurada apply on both
            ' the src and default paths. s_setPrefijo then assigns the prefix for the chosen
            ' subtype; its last argument is True here but False in
            ' bus_subtipoDocumento_seleccionar.
            bus_moneda.ValorSeleccionado = 1
            DirectCast(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada = web.f_dta_fechaConfigurada()
            '' Codigo para autoasignacion de prefijo y numero de Documento
            DirectCast(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, False, True)

        Else

            ' For an existing record, the date picker is disabled when the form state is nuevo and
            ' enabled when it is duplicar. Any other state leaves it unchanged.
            If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then

                fec_fecha_fh.a_bol_deshabilitar = True

            ElseIf a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

                fec_fecha_fh.a_bol_deshabilitar = False

            End If
        End If

        ' On every path, the subtype and the fecha, fechaSugerida and fechaLimite pickers become
        ' required in validation group "form". The subtype is rebound after its filter and
        ' selection may have changed above.
        DirectCast(bus_subtipoDocumento, busquedaAvanzada).a_str_grupoValidacion = "form"
        bus_subtipoDocumento.a_bln_obligatorio = True
        bus_subtipoDocumento.s_enlazar()
        fec_fecha_fh.a_str_grupoValidacion = "form"
        fec_fecha_fh.a_bln_obligatorio = True

        fec_fechaSugerida_fh.a_str_grupoValidacion = "form"
        fec_fechaSugerida_fh.a_bln_obligatorio = True

        fec_fechaLimite_fh.a_str_grupoValidacion = "form"
        fec_fechaLimite_fh.a_bln_obligatorio = True

        ' The priority lookup is bound after its type filter (set at the start of the method) and
        ' before s_habilitarCalculoFechaLimite, which runs last.
        bus_prioridadDocumento.s_enlazar()

        ' Links the subtype lookup to the prefix box by client ID. This undoes the clearing done
        ' in s_quitarPropiedadesEdicion.
        bus_subtipoDocumento.a_str_clientIDTxtPrefijo = txt_prefijo.ClientID
        s_habilitarCalculoFechaLimite()

    End Sub


    ''' <summary>
    ''' The prefix is recalculated first for any selection, including 0. Only a positive subtype
    ''' then reads its linked priorities from doc_prioridadSubtipoDocumento, scoped to the current
    ''' company. For example, linked ids joined as 3,7 give the filter " id in (3,7 )", so the
    ''' priority lookup offers only those two. With subtype 0, the priority filter keeps whatever
    ''' value it had.
    ''' </summary>
    Protected Sub bus_subtipoDocumento_seleccionar(ByVal sender As Object, ByVal e As EventArgs) Handles bus_subtipoDocumento.seleccionar
        'Se Obtiene el Prefijo
        DirectCast(Page, FormularioDocumento).s_setPrefijo(bus_subtipoDocumento, txt_prefijo, False, False)

        If bus_subtipoDocumento.ValorSeleccionado > 0 Then
            Dim dt As DataTable = samm_datos.doc_prioridadSubtipoDocumento.f_dttdoc_prioridadSubtipoDocumentos("id_subtipoDocumento = " & bus_subtipoDocumento.ValorSeleccionado, "", "", web.f_str_empresaActual)

            ' If the subtype has no linked priorities, the temporary filter is cleared and the
            ' list is rebound without it.
            If dt.Rows.Count > 0 Then
                CType(bus_prioridadDocumento, busquedaAvanzada).a_str_filtroTemporal = " id in (" & Miscelanea.f_str_campoToComas(dt, "id_prioridadDocumento", ",") & " )"
            Else
                CType(bus_prioridadDocumento, busquedaAvanzada).a_str_filtroTemporal = ""
            End If
            bus_prioridadDocumento.s_enlazar()

        End If

    End Sub

    ''' <summary>
    ''' Passes True only when no record is selected, so client data is copied into the form only for
    ''' a record being started. s_bus_tercero also requires the nuevo state.
    ''' </summary>
    Protected Sub bus_tercero_cliente_seleccionar(ByVal sender As Object, ByVal e As EventArgs) Handles bus_tercero_cliente.seleccionar
        s_bus_tercero(a_int_idRegistroSeleccionado = 0)

    End Sub

    ''' <summary>
    ''' Rebuilds the branch and contact lookups for the currently selected client. When
    ''' p_bol_llenarControles is True and the form is nuevo, it also fills the form from that
    ''' client. The client is loaded as ter_tercero with the selected id and -1, and its a_int_id
    ''' decides between the filtered and unfiltered paths below.
    ''' </summary>
    Public Sub s_bus_tercero(ByVal p_bol_llenarControles As Boolean)
        Dim terceroAutenticado As Integer = Perfil.f_int_terceroAutenticado(web.f_int_usuarioActual, web.f_str_empresaActual)
        'Filtrado de busqueda de contactos por tercero 
        Dim objTercero As New samm_datos.ter_tercero(bus_tercero_cliente.ValorSeleccionado, -1)
        'Se carga las sucursales activas
        If bus_sucursal.ValorSeleccionado > 0 Then
            busContactos.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado & "&suc=" & bus_sucursal.ValorSeleccionado
            bus_sucursal.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado
        Else
            bus_sucursal.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado
            busContactos.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado
        End If
        ' When the loaded client has a positive id, branches are limited to id_tercero equal to
        ' the selected client. Contacts get the same limit unless Aplicacion.f_bol_usuarioHijo is
        ' True for the current user, in which case s_filtroContacto receives an empty filter.
        If objTercero.a_int_id > 0 Then
            DirectCast(bus_sucursal, busquedaAvanzada).a_str_filtroTemporal = "id_tercero=" & bus_tercero_cliente.ValorSeleccionado
            bus_sucursal.s_enlazar()
            Dim esUsuarioHijo As Boolean = Aplicacion.f_bol_usuarioHijo(web.f_int_usuarioActual)
            If esUsuarioHijo Then
                s_filtroContacto("")
            Else
                s_filtroContacto("id_tercero=" & bus_tercero_cliente.ValorSeleccionado)
            End If
            busContactos.s_enlazar()
            ' Branches are queried again, ordered by id, using the company that
            ' web.f_str_empresaActual returns for ter_tercero. Exactly one branch is selected
            ' automatically; zero or several leave the branch selection as it was.
            Dim dtSucursales As DataTable = samm_datos.ter_sucursal.f_dttter_sucursales("id_tercero=" & bus_tercero_cliente.ValorSeleccionado, "", "id", web.f_str_empresaActual("ter_tercero"))
            If dtSucursales.Rows.Count = 1 Then
                bus_sucursal.ValorSeleccionado = dtSucursales.Rows(0).Item("id")
            End If
        Else
            ' With no valid client, the branch filter is emptied and all branches are rebound. For
            ' non-hijo users, the contact filter is emptied directly instead of going through
            ' s_filtroContacto.
            DirectCast(bus_sucursal, busquedaAvanzada).a_str_filtroTemporal = ""
            '' carga todas las sucursales y los contactos
            bus_sucursal.s_enlazar()

            Dim esUsuarioHijo As Boolean = Aplicacion.f_bol_usuarioHijo(web.f_int_usuarioActual)
            If esUsuarioHijo Then
                s_filtroContacto("")
            Else
                DirectCast(busContactos, busquedaAvanzada).a_str_filtroTemporal = ""
            End If
            busContactos.s_enlazar()
        End If
        ' Form filling needs both the caller's flag and the nuevo state, so a duplicated or loaded
        ' record is never overwritten from the client here.
        If p_bol_llenarControles And a_enu_estadoFormulario = enu_estadoFormulario.nuevo Then
            s_llenarcontroles(objTercero)

        End If

    End Sub


End Class
