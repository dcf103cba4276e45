<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_ter_tercero" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/busquedaAvanzadaMultiple.ascx" TagName="busquedaAvanzadaMultiple" TagPrefix="uc" %>
<%@ Register Src="~/controles/textoAvanzado.ascx" TagName="textoAvanzado" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_esProspecto" runat="server" AssociatedControlID="rbl_esProspecto" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esProspecto" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esProspecto" runat="server" ControlToValidate="rbl_esProspecto" Display="Dynamic" Text="*" ErrorMessage="Es prospecto" /></td></tr>
    <tr><td><asp:Label ID="lbl_tercero" runat="server" AssociatedControlID="txt_tercero" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_tercero" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_tercero" runat="server" ControlToValidate="txt_tercero" Display="Dynamic" Text="*" ErrorMessage="Tercero" /></td></tr>
    <tr><td><asp:Label ID="lbl_tercero_codigo" runat="server" AssociatedControlID="txt_tercero_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_tercero_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_tercero_nombreCorto" runat="server" AssociatedControlID="txt_tercero_nombreCorto" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_tercero_nombreCorto" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_tercero_nombreCorto" runat="server" ControlToValidate="txt_tercero_nombreCorto" Display="Dynamic" Text="*" ErrorMessage="Nombre corto" /></td></tr>
    <tr><td><asp:Label ID="lbl_tercero_nit" runat="server" AssociatedControlID="txt_tercero_nit" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_tercero_nit" runat="server" CssClass="txt_formulario" MaxLength="50" />
            <asp:RequiredFieldValidator ID="rfv_tercero_nit" runat="server" ControlToValidate="txt_tercero_nit" Display="Dynamic" Text="*" ErrorMessage="NIT" />
            <asp:RegularExpressionValidator ID="rev_nit" runat="server" ControlToValidate="txt_tercero_nit" Display="Dynamic" Text="*" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_zona" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_zona" runat="server" tabla="gen_zona" campoTexto="zona" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_estadoTercero" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_estadoTercero" runat="server" tabla="ter_estadoTercero" campoTexto="estadoTercero" /></td></tr>
    <tr><td><asp:Label ID="lbl_listaprecios" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzadaMultiple ID="bus_listaprecios" runat="server" tabla="ter_listaPrecio" campoTexto="listaPrecio" /></td></tr>
    <tr><td><asp:Label ID="lbl_formaPago" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_formaPago" runat="server" tabla="doc_formaPago" campoTexto="formaPago" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaEntrega" runat="server" AssociatedControlID="txt_fechaEntrega" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_fechaEntrega" runat="server" CssClass="txt_entero" MaxLength="9" />
            <asp:RequiredFieldValidator ID="rfv_subtotal" runat="server" ControlToValidate="txt_fechaEntrega" Display="Dynamic" Text="*" ErrorMessage="Fecha de entrega" Enabled="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_subtotal" runat="server" TargetControlID="txt_fechaEntrega" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_naturalezaTercero" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_naturalezaTercero" runat="server" tabla="ter_naturalezaTercero" campoTexto="naturalezaTercero" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_sector" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzadaMultiple ID="bus_sector" runat="server" tabla="ter_sector" campoTexto="sector" /></td></tr>
    <tr><td><asp:Label ID="lbl_esCliente" runat="server" AssociatedControlID="rbl_esCliente" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esCliente" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esCliente" runat="server" ControlToValidate="rbl_esCliente" Display="Dynamic" Text="*" ErrorMessage="Es cliente" /></td></tr>
    <tr><td><asp:Label ID="lbl_esProveedor" runat="server" AssociatedControlID="rbl_esProveedor" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esProveedor" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow" AutoPostBack="true"><asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esProveedor" runat="server" ControlToValidate="rbl_esProveedor" Display="Dynamic" Text="*" ErrorMessage="Es proveedor" /></td></tr>
    <tr><td><asp:Label ID="lbl_esTransportador" runat="server" AssociatedControlID="rbl_esTransportador" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esTransportador" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esTransportador" runat="server" ControlToValidate="rbl_esTransportador" Display="Dynamic" Text="*" ErrorMessage="Es transportador" /></td></tr>
    <tr><td><asp:Label ID="lbl_esFabricante" runat="server" AssociatedControlID="rbl_esFabricante" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esFabricante" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esFabricante" runat="server" ControlToValidate="rbl_esFabricante" Display="Dynamic" Text="*" ErrorMessage="Es fabricante" /></td></tr>
    <tr id="Tr1" runat="server"><td runat="server"><asp:Label ID="lbl_esEmpresaPropia" runat="server" AssociatedControlID="rbl_esEmpresaPropia" CssClass="lblobligatorio" /></td>
        <td runat="server"><asp:RadioButtonList ID="rbl_esEmpresaPropia" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esEmpresaPropia" runat="server" ControlToValidate="rbl_esEmpresaPropia" Display="Dynamic" Text="*" ErrorMessage="Es empresa propia" /></td></tr>
    <tr><td><asp:Label ID="lbl_direccion" runat="server" AssociatedControlID="txt_direccion" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_direccion" runat="server" CssClass="txt_formulario" MaxLength="500" />
            <asp:RequiredFieldValidator ID="rfv_direccion" runat="server" ControlToValidate="txt_direccion" Display="Dynamic" Text="*" ErrorMessage="Dirección" /></td></tr>
    <tr><td><asp:Label ID="lbl_contacto" runat="server" AssociatedControlID="txt_contacto" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_contacto" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_contacto" runat="server" ControlToValidate="txt_contacto" Display="Dynamic" Text="*" ErrorMessage="Contacto" Enabled="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_telefono" runat="server" AssociatedControlID="txt_telefono" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_telefono" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_telefono" runat="server" ControlToValidate="txt_telefono" Display="Dynamic" Text="*" ErrorMessage="Teléfono" /></td></tr>
    <tr><td><asp:Label ID="lbl_fax" runat="server" AssociatedControlID="txt_fax" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_fax" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_email" runat="server" AssociatedControlID="txt_email" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_email" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_website" runat="server" AssociatedControlID="txt_website" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_website" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_representante" runat="server" AssociatedControlID="txt_representante" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_representante" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_notas" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_notas" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_clasificacion" runat="server" AssociatedControlID="txt_clasificacion" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_clasificacion" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr id="tr_crearDocumento" runat="server"><td runat="server"><asp:Label ID="lbl_crearCotizacion" runat="server" CssClass="lbl" /></td>
        <td runat="server"><uc:busquedaAvanzada ID="bus_subtipoCotizacion" runat="server" tabla="doc_subtipoDocumento" campoTexto="subtipoDocumento" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
