<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_cat_marca" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_marca" runat="server" AssociatedControlID="txt_marca" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_marca" runat="server" CssClass="txt_formulario" MaxLength="100" />
            <asp:RequiredFieldValidator ID="rfv_marca" runat="server" ControlToValidate="txt_marca" Display="Dynamic" Text="*" ErrorMessage="Marca" /></td></tr>
    <tr><td><asp:Label ID="lbl_marca_codigo" runat="server" AssociatedControlID="txt_marca_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_marca_codigo" runat="server" CssClass="txt_formulario" MaxLength="50" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero_fabricante" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero_fabricante" runat="server" tabla="ter_tercero" campoTexto="tercero" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
