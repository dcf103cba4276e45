<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_cat_detalleTempario" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_detalleTempario" runat="server" AssociatedControlID="txt_detalleTempario" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_detalleTempario" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_detalleTempario" runat="server" ControlToValidate="txt_detalleTempario" Display="Dynamic" Text="*" ErrorMessage="Tempario" /></td></tr>
    <tr><td><asp:Label ID="lbl_detalleTempario_codigo" runat="server" AssociatedControlID="txt_detalleTempario_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_detalleTempario_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_catalogo" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_catalogo" runat="server" tabla="cat_catalogo" campoTexto="catalogo_codigo" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_catalogo_tempario" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_catalogo_tempario" runat="server" tabla="cat_catalogo" campoTexto="catalogo_codigo" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_pruebaCheckList" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_pruebaCheckList" runat="server" tabla="cat_pruebaCheckList" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_Sistema" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_Sistema" runat="server" tabla="cat_sistema" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_detalleTempario_padre" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_detalleTempario_padre" runat="server" tabla="cat_detalleTempario" /></td></tr>
    <tr><td><asp:Label ID="lbl_cantidadEstandar" runat="server" AssociatedControlID="txt_cantidadEstandar" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_cantidadEstandar_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_cantidadEstandar" runat="server" CssClass="txt_numero" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_cantidadEstandar" runat="server" TargetControlID="txt_cantidadEstandar" FilterType="Numbers, Custom" />
            <asp:RequiredFieldValidator ID="rfv_cantidadEstandar" runat="server" ControlToValidate="txt_cantidadEstandar" Display="Dynamic" Text="*" ErrorMessage="Cantidad estandar" />
            <asp:Label ID="lbl_cantidadEstandar_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_cantidadEstandar_bus" runat="server" CssClass="txt_numero_bus" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_cantidadEstandar_bus" runat="server" TargetControlID="txt_cantidadEstandar_bus" FilterType="Numbers, Custom" /></td></tr>
    <tr><td><asp:Label ID="lbl_orden" runat="server" AssociatedControlID="txt_orden" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_orden_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_orden" runat="server" CssClass="txt_entero" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_orden" runat="server" TargetControlID="txt_orden" FilterType="Numbers" />
            <asp:RequiredFieldValidator ID="rfv_orden" runat="server" ControlToValidate="txt_orden" Display="Dynamic" Text="*" ErrorMessage="Orden" />
            <asp:Label ID="lbl_orden_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_orden_bus" runat="server" CssClass="txt_entero_bus" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_orden_bus" runat="server" TargetControlID="txt_orden_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_cantidadTropicalizada" runat="server" AssociatedControlID="txt_cantidadTropicalizada" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_cantidadTropicalizada_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_cantidadTropicalizada" runat="server" CssClass="txt_numero" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_cantidadTropicalizada" runat="server" TargetControlID="txt_cantidadTropicalizada" FilterType="Numbers, Custom" />
            <asp:RequiredFieldValidator ID="rfv_cantidadTropicalizada" runat="server" ControlToValidate="txt_cantidadTropicalizada" Display="Dynamic" Text="*" ErrorMessage="Cantidad tropicalizada" />
            <asp:Label ID="lbl_cantidadTropicalizada_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_cantidadTropicalizada_bus" runat="server" CssClass="txt_numero_bus" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_cantidadTropicalizada_bus" runat="server" TargetControlID="txt_cantidadTropicalizada_bus" FilterType="Numbers, Custom" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
