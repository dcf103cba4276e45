<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_doc_documento_entrada" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/busquedaAvanzadaMultiple.ascx" TagName="busquedaAvanzadaMultiple" TagPrefix="uc" %>
<%@ Register Src="~/controles/fechaAvanzada.ascx" TagName="fechaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/textoAvanzado.ascx" TagName="textoAvanzado" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td>Número <asp:Label ID="lbl_documento_numero_busDesde" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_prefijo" runat="server" CssClass="lbl_docResaltado" MaxLength="20" Columns="6" />
            <asp:Label ID="lbl_separador" runat="server" CssClass="lbl_docResaltado" Text="-" />
            <asp:TextBox ID="txt_documento_numero" runat="server" CssClass="lbl_docResaltado" MaxLength="9" Columns="8" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_documento_numero" runat="server" TargetControlID="txt_documento_numero" FilterType="Numbers" />
            <asp:Label ID="lbl_documento_numero_busA" runat="server" />
            <asp:TextBox ID="txt_documento_numero_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_documento_numero_bus" runat="server" TargetControlID="txt_documento_numero_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_subtipoDocumento" runat="server" CssClass="lblobligatorio" Text="Subtipo de documento" /></td>
        <td><uc:busquedaAvanzada ID="bus_subtipoDocumento" runat="server" tabla="doc_subtipoDocumento" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_documento_codigo" runat="server" CssClass="lbl" Text="Código" /></td>
        <td><asp:TextBox ID="txt_documento_codigo" runat="server" CssClass="txt_formulario" MaxLength="50" /></td></tr>
    <tr><td><asp:Label ID="lbl_fecha_fh" runat="server" CssClass="lbl" Text="Fecha" /></td>
        <td><asp:Label ID="lbl_fecha_fh_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_fh" runat="server" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fecha_fh_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_fh_bus" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaSugerida_fh" runat="server" CssClass="lbl" Text="Fecha sugerida" /></td>
        <td><asp:Label ID="lbl_fechaSugerida_fh_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaSugerida_fh" runat="server" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaSugerida_fh_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaSugerida_fh_bus" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaCierre_ff" runat="server" CssClass="lbl" Text="Fecha de cierre" /></td>
        <td><asp:Label ID="lbl_fechaCierre_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCierre_ff" runat="server" mostrarHora="false" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaCierre_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCierre_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_prioridadDocumento" runat="server" CssClass="lbl" Text="Prioridad" /></td>
        <td><uc:busquedaAvanzada ID="bus_prioridadDocumento" runat="server" tabla="doc_prioridadDocumento" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaLimite_fh" runat="server" CssClass="lbl" Text="Fecha límite" /></td>
        <td><asp:Label ID="lbl_fechaLimite_fh_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaLimite_fh" runat="server" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaLimite_fh_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaLimite_fh_bus" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero_cliente" runat="server" CssClass="lbl" Text="Cliente" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero_cliente" runat="server" tabla="ter_tercero" campoTexto="tercero" a_str_filtros="(esCliente=1 or esProspecto=1)" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_sucursal" runat="server" CssClass="lbl" Text="Sucursal" /></td>
        <td><uc:busquedaAvanzada ID="bus_sucursal" runat="server" tabla="ter_sucursal" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="Label1" runat="server" CssClass="lbl" Text="Contactos" /></td>
        <td><uc:busquedaAvanzadaMultiple ID="busContactos" runat="server" tabla="ter_contacto" campoTexto="contacto" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_documento" runat="server" CssClass="lbl" Text="Documento origen" /></td>
        <td><uc:busquedaAvanzada ID="bus_documento" runat="server" tabla="doc_documento" campoTexto="documento_numero" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_telefonoEntrega" runat="server" CssClass="lbl" Text="Teléfono de entrega" /></td>
        <td><asp:TextBox ID="txt_telefonoEntrega" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_telefonoEntrega" runat="server" ControlToValidate="txt_telefonoEntrega" Display="Dynamic" Text="*" ErrorMessage="Teléfono de entrega" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_direccionEntrega" runat="server" CssClass="lbl" Text="Dirección de entrega" /></td>
        <td><uc:textoAvanzado ID="txt_direccionEntrega" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_documento_entrada" runat="server" CssClass="lbl" Text="Descripción" /></td>
        <td><asp:TextBox ID="txt_documento_entrada" runat="server" CssClass="txt_formulario" MaxLength="2000" />
            <asp:RequiredFieldValidator ID="rfv_documento_entrada" runat="server" ControlToValidate="txt_documento_entrada" Display="Dynamic" Text="*" ErrorMessage="Descripción" /></td></tr>
    <tr><td><asp:Label ID="lbl_asunto" runat="server" CssClass="lbl" Text="Asunto" /></td>
        <td><asp:TextBox ID="txt_asunto" runat="server" CssClass="txt_formulario" MaxLength="500" />
            <asp:RequiredFieldValidator ID="rfv_asunto" runat="server" ControlToValidate="txt_asunto" Display="Dynamic" Text="*" ErrorMessage="Asunto" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_solicitante" runat="server" CssClass="lbl" Text="Solicitante" /></td>
        <td><asp:TextBox ID="txt_solicitante" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_solicitante" runat="server" ControlToValidate="txt_solicitante" Display="Dynamic" Text="*" ErrorMessage="Solicitante" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_usuario_recibe" runat="server" CssClass="lbl" Text="Recibe" /></td>
        <td><uc:busquedaAvanzada ID="bus_usuario_recibe" runat="server" tabla="seg_usuario" campoTexto="nombre" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero_proveedor" runat="server" CssClass="lbl" Text="Proveedor" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero_proveedor" runat="server" tabla="ter_tercero" campoTexto="tercero" a_str_filtros="esProveedor=1" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero_transportador" runat="server" CssClass="lbl" Text="Transportador" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero_transportador" runat="server" tabla="ter_tercero" campoTexto="tercero" a_str_filtros="esTransportador=1" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_observaciones" runat="server" CssClass="lbl" Text="Observaciones" /></td>
        <td><uc:textoAvanzado ID="txt_observaciones" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_subtotal" runat="server" CssClass="lbl" Text="Subtotal" /></td>
        <td><asp:Label ID="lbl_subtotal_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_subtotal" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_subtotal" runat="server" TargetControlID="txt_subtotal" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:Label ID="lbl_subtotal_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_subtotal_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_subtotal_bus" runat="server" TargetControlID="txt_subtotal_bus" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:RequiredFieldValidator ID="rfv_subtotal" runat="server" ControlToValidate="txt_subtotal" Display="Dynamic" Text="*" ErrorMessage="Subtotal" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_descuento" runat="server" CssClass="lbl" Text="Descuento" /></td>
        <td><asp:Label ID="lbl_descuento_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_descuento" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_descuento" runat="server" TargetControlID="txt_descuento" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:Label ID="lbl_descuento_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_descuento_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_descuento_bus" runat="server" TargetControlID="txt_descuento_bus" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:RequiredFieldValidator ID="rfv_descuento" runat="server" ControlToValidate="txt_descuento" Display="Dynamic" Text="*" ErrorMessage="Descuento" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_iva" runat="server" CssClass="lbl" Text="IVA" /></td>
        <td><asp:Label ID="lbl_iva_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_iva" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_iva" runat="server" TargetControlID="txt_iva" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:Label ID="lbl_iva_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_iva_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_iva_bus" runat="server" TargetControlID="txt_iva_bus" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:RequiredFieldValidator ID="rfv_iva" runat="server" ControlToValidate="txt_iva" Display="Dynamic" Text="*" ErrorMessage="IVA" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_total" runat="server" CssClass="lbl" Text="Total" /></td>
        <td><asp:Label ID="lbl_total_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_total" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_total" runat="server" TargetControlID="txt_total" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:Label ID="lbl_total_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_total_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_total_bus" runat="server" TargetControlID="txt_total_bus" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:RequiredFieldValidator ID="rfv_total" runat="server" ControlToValidate="txt_total" Display="Dynamic" Text="*" ErrorMessage="Total" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_costo" runat="server" CssClass="lbl" Text="Costo" /></td>
        <td><asp:Label ID="lbl_costo_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_costo" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_costo" runat="server" TargetControlID="txt_costo" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:Label ID="lbl_costo_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_costo_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_costo_bus" runat="server" TargetControlID="txt_costo_bus" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:RequiredFieldValidator ID="rfv_costo" runat="server" ControlToValidate="txt_costo" Display="Dynamic" Text="*" ErrorMessage="Costo" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_rentabilidad" runat="server" CssClass="lbl" Text="Rentabilidad" /></td>
        <td><asp:Label ID="lbl_rentabilidad_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_rentabilidad" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_rentabilidad" runat="server" TargetControlID="txt_rentabilidad" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:Label ID="lbl_rentabilidad_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_rentabilidad_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_rentabilidad_bus" runat="server" TargetControlID="txt_rentabilidad_bus" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:RequiredFieldValidator ID="rfv_rentabilidad" runat="server" ControlToValidate="txt_rentabilidad" Display="Dynamic" Text="*" ErrorMessage="Rentabilidad" /></td></tr>
    <tr><td><asp:Label ID="lbl_trm" runat="server" CssClass="lbl" Text="TRM" /></td>
        <td><asp:Label ID="lbl_trm_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_trm" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_trm" runat="server" TargetControlID="txt_trm" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:Label ID="lbl_trm_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_trm_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_trm_bus" runat="server" TargetControlID="txt_trm_bus" FilterType="Numbers, Custom" ValidChars=",." />
            <asp:RequiredFieldValidator ID="rfv_trm" runat="server" ControlToValidate="txt_trm" Display="Dynamic" Text="*" ErrorMessage="TRM" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_moneda" runat="server" CssClass="lbl" Text="Moneda" /></td>
        <td><uc:busquedaAvanzada ID="bus_moneda" runat="server" tabla="gen_moneda" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_estadoTipoDocumento" runat="server" CssClass="lbl" Text="Estado" /></td>
        <td><uc:busquedaAvanzada ID="bus_estadoTipoDocumento" runat="server" tabla="doc_estadoTipoDocumento" a_str_filtros="id_tipoDocumento=5" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_motivoestado" runat="server" CssClass="lbl" Text="Motivo del estado" /></td>
        <td><uc:busquedaAvanzada ID="bus_motivoestado" runat="server" tabla="doc_motivoEstado" campoTexto="motivoEstado" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_esPorAjuste" runat="server" CssClass="lbl" Text="Por ajuste" /></td>
        <td><asp:RadioButtonList ID="rbl_esPorAjuste" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esPorAjuste" runat="server" ControlToValidate="rbl_esPorAjuste" Display="Dynamic" Text="*" ErrorMessage="Por ajuste" ValidationGroup="form" /></td></tr>
  </table>
  <div class="fec_fecha_fhCopiaOcultar"><uc:fechaAvanzada ID="fec_fecha_fhCopia" runat="server" /></div>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" ValidationGroup="form" />
<asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" ValidationGroup="form" />
