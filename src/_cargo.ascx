<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_seg_cargo" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_cargo" runat="server" AssociatedControlID="txt_cargo" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_cargo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_cargo" runat="server" ControlToValidate="txt_cargo" Display="Dynamic" Text="*" ErrorMessage="Cargo" /></td></tr>
    <tr><td><asp:Label ID="lbl_cargo_codigo" runat="server" AssociatedControlID="txt_cargo_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_cargo_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_esTecnico" runat="server" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_esTecnico" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList></td></tr>
    <tr><td><asp:Label ID="lbl_esComercial" runat="server" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_esComercial" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList></td></tr>
    <tr><td><asp:Label ID="lbl_esCoordinador" runat="server" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_esCoordinador" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList></td></tr>
    <tr><td><asp:Label ID="lbl_esAdministrativo" runat="server" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_esAdministrativo" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList></td></tr>
    <tr><td><asp:Label ID="lbl_valorHora" runat="server" AssociatedControlID="txt_valorHora" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_valorHora_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_valorHora" runat="server" CssClass="txt_precio" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_valorHora" runat="server" TargetControlID="txt_valorHora" FilterType="Numbers, Custom" />
            <asp:Label ID="lbl_valorHora_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_valorHora_bus" runat="server" CssClass="txt_precio_bus" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_valorHora_bus" runat="server" TargetControlID="txt_valorHora_bus" FilterType="Numbers, Custom" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
