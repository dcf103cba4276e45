<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_gui_ayuda" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_ayuda" runat="server" AssociatedControlID="txt_ayuda" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_ayuda" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_ayuda" runat="server" ControlToValidate="txt_ayuda" Display="Dynamic" Text="*" ErrorMessage="Ayuda" /></td></tr>
    <tr><td><asp:Label ID="lbl_ayuda_codigo" runat="server" AssociatedControlID="txt_ayuda_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_ayuda_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_ayuda" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_ayuda" runat="server" tabla="gui_ayuda" campoTexto="ayuda" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
