<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_tax_nivelTax" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_nivelTax" runat="server" AssociatedControlID="txt_nivelTax" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_nivelTax" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_nivelTax" runat="server" ControlToValidate="txt_nivelTax" Display="Dynamic" Text="*" ErrorMessage="Nivel" /></td></tr>
    <tr><td><asp:Label ID="lbl_nivelTax_codigo" runat="server" AssociatedControlID="txt_nivelTax_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_nivelTax_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_nivelTax" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_nivelTax" runat="server" tabla="tax_nivelTax" campoTexto="nivelTax" /></td></tr>
    <tr><td><asp:Label ID="lbl_tabla" runat="server" AssociatedControlID="txt_tabla" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_tabla" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_tabla" runat="server" ControlToValidate="txt_tabla" Display="Dynamic" Text="*" ErrorMessage="Tabla" /></td></tr>
    <tr><td><asp:Label ID="lbl_filtro" runat="server" AssociatedControlID="txt_filtro" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_filtro" runat="server" CssClass="txt_formulario" MaxLength="2000" />
            <asp:RequiredFieldValidator ID="rfv_filtro" runat="server" ControlToValidate="txt_filtro" Display="Dynamic" Text="*" ErrorMessage="Filtro" /></td></tr>
    <tr><td><asp:Label ID="lbl_columnaPrincipal" runat="server" AssociatedControlID="txt_columnaPrincipal" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_columnaPrincipal" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_columnaPrincipal" runat="server" ControlToValidate="txt_columnaPrincipal" Display="Dynamic" Text="*" ErrorMessage="Columna principal" /></td></tr>
    <tr><td><asp:Label ID="lbl_esEquipo" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esEquipo" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Text="Sí" Value="1" />
              <asp:ListItem Text="No" Value="0" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esEquipo" runat="server" ControlToValidate="rbl_esEquipo" Display="Dynamic" Text="*" ErrorMessage="Es equipo" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
