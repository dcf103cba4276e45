<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_equ_falla" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/textoAvanzado.ascx" TagName="textoAvanzado" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_falla" runat="server" AssociatedControlID="txt_falla" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_falla" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_falla" runat="server" ControlToValidate="txt_falla" Display="Dynamic" Text="*" ErrorMessage="Nombre" /></td></tr>
    <tr><td><asp:Label ID="lbl_falla_codigo" runat="server" AssociatedControlID="txt_falla_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_falla_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_fallaPadre" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_fallaPadre" runat="server" tabla="equ_falla" /></td></tr>
    <tr><td><asp:Label ID="lbl_procedimiento" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_procedimiento" runat="server" /></td></tr>
  </table>
  <asp:Label ID="lblMensaje" runat="server" CssClass="lbl_mensaje" />
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
