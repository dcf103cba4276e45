<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_rep_reporte" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_reporte" runat="server" AssociatedControlID="txt_reporte" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_reporte" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_reporte" runat="server" ControlToValidate="txt_reporte" Display="Dynamic" Text="*" ErrorMessage="Reporte" /></td></tr>
    <tr><td><asp:Label ID="lbl_reporte_codigo" runat="server" AssociatedControlID="txt_reporte_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_reporte_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_funcionalidad" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_funcionalidad" runat="server" tabla="rep_funcionalidad" /></td></tr>
    <tr><td><asp:Label ID="lbl_orden" runat="server" AssociatedControlID="txt_orden" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_orden" runat="server" CssClass="txt_hora" MaxLength="9" /></td></tr>
    <tr><td><asp:Label ID="lbl_esFormato" runat="server" AssociatedControlID="rbl_esFormato" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esFormato" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esFormato" runat="server" ControlToValidate="rbl_esFormato" Display="Dynamic" Text="*" ErrorMessage="Es formato" /></td></tr>
    <tr><td><asp:Label ID="lbl_tieneGraficos" runat="server" AssociatedControlID="rbl_tieneGraficos" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_tieneGraficos" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_tieneGraficos" runat="server" ControlToValidate="rbl_tieneGraficos" Display="Dynamic" Text="*" ErrorMessage="Tiene gráficos" /></td></tr>
    <tr><td><asp:Label ID="lbl_basica" runat="server" AssociatedControlID="rbl_basica" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_basica" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="rbl_basica" Display="Dynamic" Text="*" ErrorMessage="Básica" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
