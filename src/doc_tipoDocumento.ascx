<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_doc_tipoDocumento" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_tipoDocumento" runat="server" AssociatedControlID="txt_tipoDocumento" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_tipoDocumento" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_tipoDocumento" runat="server" ControlToValidate="txt_tipoDocumento" Display="Dynamic" Text="*" ErrorMessage="tipoDocumento" /></td></tr>
    <tr><td><asp:Label ID="lbl_tipoDocumento_codigo" runat="server" AssociatedControlID="txt_tipoDocumento_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_tipoDocumento_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_esSalida" runat="server" AssociatedControlID="rbl_esSalida" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_esSalida" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <%-- The code keeps esSalida locked outside search and saves a new type without it: its validator never blocks a save. --%>
            <asp:RequiredFieldValidator ID="rfv_esSalida" runat="server" ControlToValidate="rbl_esSalida" Display="Dynamic" Text="*" ErrorMessage="esSalida" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_mostrarBodega" runat="server" AssociatedControlID="rbl_mostrarBodega" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_mostrarBodega" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv__mostrarBodega" runat="server" ControlToValidate="rbl_mostrarBodega" Display="Dynamic" Text="*" ErrorMessage="mostrarBodega" /></td></tr>
    <tr><td><asp:Label ID="lbl_mostrarCentroCosto" runat="server" AssociatedControlID="rbl_mostrarCentroCosto" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_mostrarCentroCosto" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_mostrarCentroCosto" runat="server" ControlToValidate="rbl_mostrarCentroCosto" Display="Dynamic" Text="*" ErrorMessage="mostrarCentroCosto" /></td></tr>
    <tr><td><asp:Label ID="lbl_mostrarInconterm" runat="server" AssociatedControlID="rbl_mostrarInconterm" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_mostrarInconterm" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_mostrarInconterm" runat="server" ControlToValidate="rbl_mostrarInconterm" Display="Dynamic" Text="*" ErrorMessage="mostrarInconterm" /></td></tr>
    <tr><td><asp:Label ID="lbl_puedeSerMayor" runat="server" AssociatedControlID="rbl_puedeSerMayor" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_puedeSerMayor" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_puedeSerMayor" runat="server" ControlToValidate="rbl_puedeSerMayor" Display="Dynamic" Text="*" ErrorMessage="puedeSerMayor" /></td></tr>
    <tr><td><asp:Label ID="lbl_puedeSerMenor" runat="server" AssociatedControlID="rbl_puedeSerMenor" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_puedeSerMenor" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_puedeSerMenor" runat="server" ControlToValidate="rbl_puedeSerMenor" Display="Dynamic" Text="*" ErrorMessage="puedeSerMenor" /></td></tr>
    <tr><td><asp:Label ID="lbl_esUrgente" runat="server" AssociatedControlID="rbl_esUrgente" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_esUrgente" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_esUrgente" runat="server" ControlToValidate="rbl_esUrgente" Display="Dynamic" Text="*" ErrorMessage="esUrgente" /></td></tr>
  </table>
  <asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" />
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
