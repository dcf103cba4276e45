<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_equ_prestamo" %>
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
    <tr><td><asp:Label ID="lbl_prestamo" runat="server" AssociatedControlID="txt_prestamo" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_prestamo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_prestamo" runat="server" ControlToValidate="txt_prestamo" Display="Dynamic" Text="*" ErrorMessage="Préstamo" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_prestamo_codigo" runat="server" AssociatedControlID="txt_prestamo_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_prestamo_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_usuario_entrego" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_usuario_entrego" runat="server" tabla="seg_usuario" campoTexto="nombre" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaPrestamo_ff" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_fechaPrestamo_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaPrestamo_ff" runat="server" mostrarHora="false" />
            <asp:Label ID="lbl_fechaPrestamo_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaPrestamo_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaCompromiso_ff" runat="server" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_fechaCompromiso_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCompromiso_ff" runat="server" mostrarHora="false" />
            <asp:Label ID="lbl_fechaCompromiso_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCompromiso_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_notas" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_notas" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_estados" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_estados" runat="server" tabla="equ_estadoPrestamo" /></td></tr>
  </table>
  <asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" />
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" ValidationGroup="form" />
<asp:ValidationSummary ID="ValidationSummary1" runat="server" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" ValidationGroup="form" />
