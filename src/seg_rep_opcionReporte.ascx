<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_rep_opcionReporte" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_opcionReporte" runat="server" AssociatedControlID="txt_opcionReporte" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_opcionReporte" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_opcionReporte" runat="server" ControlToValidate="txt_opcionReporte" Display="Dynamic" Text="*" ErrorMessage="Opcion de reporte" /></td></tr>
    <tr><td><asp:Label ID="lbl_opcionReporte_codigo" runat="server" AssociatedControlID="txt_opcionReporte_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_opcionReporte_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
