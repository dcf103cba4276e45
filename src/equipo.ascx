<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_cat_catalogo_equipo" %>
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
    <tr><td><asp:Label ID="lbl_catalogo_equipo" runat="server" AssociatedControlID="txt_catalogo_equipo" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_catalogo_equipo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_catalogo_equipo" runat="server" ControlToValidate="txt_catalogo_equipo" Display="Dynamic" Text="*" ErrorMessage="Equipo" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_codigoInventario" runat="server" AssociatedControlID="txt_codigoInventario" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_codigoInventario" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_codigoInventario" runat="server" ControlToValidate="txt_codigoInventario" Display="Dynamic" Text="*" ErrorMessage="Código de inventario" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_catalogo_codigo" runat="server" AssociatedControlID="txt_catalogo_codigo" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_catalogo_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_catalogo_codigo" runat="server" ControlToValidate="txt_catalogo_codigo" Display="Dynamic" Text="*" ErrorMessage="Código" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_marca" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_marca" runat="server" tabla="cat_marca" campoTexto="marca" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_familia" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_familia" runat="server" tabla="gen_familia" campoTexto="familia" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_subTipoCatalogo" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_subTipoCatalogo" runat="server" tabla="cat_subTipoCatalogo" campoTexto="subTipoCatalogo" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_impuesto" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_impuesto" runat="server" tabla="gen_impuesto" campoTexto="impuesto" /></td></tr>
    <tr><td><asp:Label ID="lbl_precioVenta" runat="server" AssociatedControlID="txt_precioVenta" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_precioVenta_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_precioVenta" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_precioVenta" runat="server" TargetControlID="txt_precioVenta" FilterType="Numbers, Custom" />
            <asp:Label ID="lbl_precioVenta_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_precioVenta_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_precioVenta_bus" runat="server" TargetControlID="txt_precioVenta_bus" FilterType="Numbers, Custom" /></td></tr>
    <tr><td><asp:Label ID="lbl_garantiaDias" runat="server" AssociatedControlID="txt_garantiaDias" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_garantiaDias_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_garantiaDias" runat="server" CssClass="txt_entero" MaxLength="9" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_garantiaDias" runat="server" TargetControlID="txt_garantiaDias" FilterType="Numbers" />
            <asp:Label ID="lbl_garantiaDias_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_garantiaDias_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_garantiaDias_bus" runat="server" TargetControlID="txt_garantiaDias_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_garantiaHoras" runat="server" AssociatedControlID="txt_garantiaHoras" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_garantiaHoras_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_garantiaHoras" runat="server" CssClass="txt_entero" MaxLength="9" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_garantiaHoras" runat="server" TargetControlID="txt_garantiaHoras" FilterType="Numbers" />
            <asp:Label ID="lbl_garantiaHoras_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_garantiaHoras_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_garantiaHoras_bus" runat="server" TargetControlID="txt_garantiaHoras_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_tiempoConsecucion" runat="server" AssociatedControlID="txt_tiempoConsecucion" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_tiempoConsecucion_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_tiempoConsecucion" runat="server" CssClass="txt_entero" MaxLength="9" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_tiempoConsecucion" runat="server" TargetControlID="txt_tiempoConsecucion" FilterType="Numbers" />
            <asp:Label ID="lbl_tiempoConsecucion_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_tiempoConsecucion_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_tiempoConsecucion_bus" runat="server" TargetControlID="txt_tiempoConsecucion_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_esNacional" runat="server" AssociatedControlID="rbl_esNacional" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esNacional" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esNacional" runat="server" ControlToValidate="rbl_esNacional" Display="Dynamic" Text="*" ErrorMessage="Es nacional" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_manejaHorometro" runat="server" AssociatedControlID="rbl_manejaHorometro" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_manejaHorometro" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList></td></tr>
    <tr><td><asp:Label ID="lbl_descripcion" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_descripcion" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_bloquearCostear" runat="server" AssociatedControlID="rbl_bloquearCostear" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_bloquearCostear" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" /></asp:RadioButtonList></td></tr>
  </table>
</asp:Panel>
<asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" />
<asp:ValidationSummary ID="vlsFormulario" runat="server" ValidationGroup="form" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" ValidationGroup="form" />
