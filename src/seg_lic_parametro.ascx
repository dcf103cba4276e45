<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_lic_parametro" %>
<%@ Register Src="~/controles/textoAvanzado.ascx" TagName="textoAvanzado" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_parametro" runat="server" AssociatedControlID="txt_parametro" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_parametro" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_parametro" runat="server" ControlToValidate="txt_parametro" Display="Dynamic" Text="*" ErrorMessage="Parametro" /></td></tr>
    <tr><td><asp:Label ID="lbl_parametro_codigo" runat="server" AssociatedControlID="txt_parametro_codigo" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_parametro_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txt_parametro_codigo" Display="Dynamic" Text="*" ErrorMessage="Codigo" /></td></tr>
    <tr><td><asp:Label ID="lbl_descripcion" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_descripcion" runat="server" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
