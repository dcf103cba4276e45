<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_cnt_tipoContrato" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_tipoContrato" runat="server" AssociatedControlID="txt_tipoContrato" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_tipoContrato" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_tipoContrato" runat="server" ControlToValidate="txt_tipoContrato" Display="Dynamic" Text="*" ErrorMessage="Tipo de contrato" /></td></tr>
    <tr><td><asp:Label ID="lbl_tipoContrato_codigo" runat="server" AssociatedControlID="txt_tipoContrato_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_tipoContrato_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
