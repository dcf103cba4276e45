<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_lic_licencia" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/fechaAvanzada.ascx" TagName="fechaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/textoAvanzado.ascx" TagName="textoAvanzado" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td><asp:Label ID="lbl_licencia" runat="server" AssociatedControlID="txt_licencia" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_licencia" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_licencia" runat="server" ControlToValidate="txt_licencia" Display="Dynamic" Text="*" ErrorMessage="Licencia" /></td></tr>
    <tr><td><asp:Label ID="lbl_licencia_codigo" runat="server" AssociatedControlID="txt_licencia_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_licencia_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_serial" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_serial" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_clave" runat="server" AssociatedControlID="txt_clave" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_clave" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaInicio_ff" runat="server" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_fechaInicio_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaInicio_ff" runat="server" mostrarHora="false" />
            <asp:Label ID="lbl_fechaInicio_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaInicio_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaFin_ff" runat="server" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_fechaFin_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaFin_ff" runat="server" mostrarHora="false" />
            <asp:Label ID="lbl_fechaFin_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaFin_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero" runat="server" tabla="ter_tercero" campoTexto="tercero" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_catalogo" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_catalogo" runat="server" tabla="cat_catalogo" campoTexto="catalogo_codigo" /></td></tr>
  </table>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" />
