<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_seg_sesion" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_sesion" runat="server" AssociatedControlID="txt_sesion" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_sesion" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_sesion" runat="server" ControlToValidate="txt_sesion" Display="Dynamic" Text="*" ErrorMessage="Sesion" /></td></tr>
    <tr><td><asp:Label ID="lbl_sesion_codigo" runat="server" AssociatedControlID="txt_sesion_codigo" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_sesion_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_sesion_codigo" runat="server" ControlToValidate="txt_sesion_codigo" Display="Dynamic" Text="*" ErrorMessage="Codigo" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
