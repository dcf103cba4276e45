<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_ort_departamentoSolicitud" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_departamentoSolicitud" runat="server" AssociatedControlID="txt_departamentoSolicitud" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_departamentoSolicitud" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_departamentoSolicitud" runat="server" ControlToValidate="txt_departamentoSolicitud" Display="Dynamic" Text="*" ErrorMessage="Departamento" /></td></tr>
    <tr><td><asp:Label ID="lbl_departamentoSolicitud_codigo" runat="server" AssociatedControlID="txt_departamentoSolicitud_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_departamentoSolicitud_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_recibeSolicitudes" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:RadioButtonList ID="rbl_recibeSolicitudes" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Text="Sí" Value="1" />
              <asp:ListItem Text="No" Value="0" />
            </asp:RadioButtonList>
            <asp:RequiredFieldValidator ID="rfv_recibeSolicitudes" runat="server" ControlToValidate="rbl_recibeSolicitudes" Display="Dynamic" Text="*" ErrorMessage="Recibe solicitudes" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
