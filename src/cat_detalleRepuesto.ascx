<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_cat_detalleRepuesto" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_detalleRepuesto" runat="server" AssociatedControlID="txt_detalleRepuesto" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_detalleRepuesto" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_detalleRepuesto" runat="server" ControlToValidate="txt_detalleRepuesto" Display="Dynamic" Text="*" ErrorMessage="Repuesto" /></td></tr>
    <tr><td><asp:Label ID="lbl_detalleRepuesto_codigo" runat="server" AssociatedControlID="txt_detalleRepuesto_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_detalleRepuesto_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_catalogo_repuesto" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_catalogo_repuesto" runat="server" tabla="cat_catalogo" campoTexto="catalogo_codigo" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_catalogo_repuesto_hijo" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_catalogo_repuesto_hijo" runat="server" tabla="cat_catalogo" campoTexto="catalogo_codigo" /></td></tr>
    <tr><td><asp:Label ID="lbl_cantidad" runat="server" AssociatedControlID="txt_cantidad" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_cantidad_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_cantidad" runat="server" CssClass="txt_numero" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_cantidad" runat="server" TargetControlID="txt_cantidad" FilterType="Numbers, Custom" />
            <asp:RequiredFieldValidator ID="rfv_cantidad" runat="server" ControlToValidate="txt_cantidad" Display="Dynamic" Text="*" ErrorMessage="Cantidad" />
            <asp:Label ID="lbl_cantidad_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_cantidad_bus" runat="server" CssClass="txt_numero_bus" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_cantidad_bus" runat="server" TargetControlID="txt_cantidad_bus" FilterType="Numbers, Custom" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
