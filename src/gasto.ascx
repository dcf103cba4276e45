<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_gas_gasto" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/fechaAvanzada.ascx" TagName="fechaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/textoAvanzado.ascx" TagName="textoAvanzado" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<%-- The save button validates the group "form" (the group the code gives the date and the requester).
     Number, days, amount and "consignado" are saved as 0 or left unchanged when empty (the number is
     given after the insert): their validators stay outside that group. --%>
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_numero" runat="server" AssociatedControlID="txt_numero" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_numero_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_numero" runat="server" CssClass="txt_entero" MaxLength="9" />
            <asp:RequiredFieldValidator ID="rfv_numero" runat="server" ControlToValidate="txt_numero" Display="Dynamic" Text="*" ErrorMessage="Número" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_numero" runat="server" TargetControlID="txt_numero" FilterType="Numbers" />
            <asp:Label ID="lbl_numero_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_numero_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_numero_bus" runat="server" TargetControlID="txt_numero_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tipogasto" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_tipogasto" runat="server" tabla="gas_tipoGasto" /></td></tr>
    <tr><td><asp:Label ID="lbl_gasto" runat="server" AssociatedControlID="txt_gasto" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_gasto" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_gasto" runat="server" ControlToValidate="txt_gasto" Display="Dynamic" Text="*" ErrorMessage="Gasto" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_gasto_codigo" runat="server" AssociatedControlID="txt_gasto_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_gasto_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_fecha_ff" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_fecha_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_ff" runat="server" mostrarHora="false" />
            <asp:Label ID="lbl_fecha_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_valor" runat="server" AssociatedControlID="txt_valor" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_valor_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_valor" runat="server" CssClass="txt_numero" MaxLength="20" />
            <asp:RequiredFieldValidator ID="rfv_valor" runat="server" ControlToValidate="txt_valor" Display="Dynamic" Text="*" ErrorMessage="Valor" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_valor" runat="server" TargetControlID="txt_valor" FilterType="Numbers, Custom" />
            <asp:Label ID="lbl_valor_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_valor_bus" runat="server" CssClass="txt_numero_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_valor_bus" runat="server" TargetControlID="txt_valor_bus" FilterType="Numbers, Custom" /></td></tr>
    <tr><td><asp:Label ID="lbl_dias" runat="server" AssociatedControlID="txt_dias" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_dias_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_dias" runat="server" CssClass="txt_entero" MaxLength="9" />
            <asp:RequiredFieldValidator ID="rfv_dias" runat="server" ControlToValidate="txt_dias" Display="Dynamic" Text="*" ErrorMessage="Días" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_dias" runat="server" TargetControlID="txt_dias" FilterType="Numbers" />
            <asp:Label ID="lbl_dias_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_dias_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_dias_bus" runat="server" TargetControlID="txt_dias_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_consignado" runat="server" AssociatedControlID="rbl_consignado" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_consignado" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_consignado" runat="server" ControlToValidate="rbl_consignado" Display="Dynamic" Text="*" ErrorMessage="Consignado" /></td></tr>
    <tr><td><asp:Label ID="lbl_concepto" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_concepto" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_usuario_aprobo" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_usuario_aprobo" runat="server" tabla="seg_usuario" campoTexto="nombre" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_usuario_solicitante" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_usuario_solicitante" runat="server" tabla="seg_usuario" campoTexto="nombre" /></td></tr>
    <tr><td><asp:Label ID="lbl_estados" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_estados" runat="server" tabla="doc_estadoTipoDocumento" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" ValidationGroup="form" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" ValidationGroup="form" />
