<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_seg_perfil" %>
<%@ Register Src="~/controles/busquedaAvanzadaMultiple.ascx" TagName="busquedaAvanzadaMultiple" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_perfil" runat="server" AssociatedControlID="txt_perfil" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_perfil" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_perfil" runat="server" ControlToValidate="txt_perfil" Display="Dynamic" Text="*" ErrorMessage="Perfil" /></td></tr>
    <tr><td><asp:Label ID="lbl_perfil_codigo" runat="server" AssociatedControlID="txt_perfil_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_perfil_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_descripcion" runat="server" AssociatedControlID="txt_descripcion" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_descripcion" runat="server" CssClass="txt_formulario" MaxLength="2000" /></td></tr>
    <tr><td><asp:Label ID="lbl_subtipo" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzadaMultiple ID="busm_subtipoDocumento" runat="server" tabla="doc_subtipoDocumento" /></td></tr>
    <tr><td><asp:Label ID="lbl_mostrarBotones" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_mostrarBotones" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_mostrarBotones" runat="server" ControlToValidate="rbl_mostrarBotones" Display="Dynamic" Text="*" ErrorMessage="Mostrar botones" /></td></tr>
    <tr><td><asp:Label ID="lbl_paraCliente" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_paraCliente" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_paraCliente" runat="server" ControlToValidate="rbl_paraCliente" Display="Dynamic" Text="*" ErrorMessage="Para cliente" /></td></tr>
    <tr><td><asp:Label ID="lbl_paraProveedor" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_paraProveedor" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Si" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_paraProveedor" runat="server" ControlToValidate="rbl_paraProveedor" Display="Dynamic" Text="*" ErrorMessage="Para proveedor" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
