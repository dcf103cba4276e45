<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_doc_formaPago" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_formaPago" runat="server" AssociatedControlID="txt_formaPago" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_formaPago" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_formaPago" runat="server" ControlToValidate="txt_formaPago" Display="Dynamic" Text="*" ErrorMessage="Forma de pago" /></td></tr>
    <tr><td><asp:Label ID="lbl_formaPago_codigo" runat="server" AssociatedControlID="txt_formaPago_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_formaPago_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_diasPago" runat="server" AssociatedControlID="txt_diasPago" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_diasPago" runat="server" CssClass="txt_entero" MaxLength="9" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
