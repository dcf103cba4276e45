<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_cnt_contrato" %>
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
    <tr><td><asp:Label ID="lbl_contrato" runat="server" AssociatedControlID="txt_contrato" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_contrato" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_contrato" runat="server" ControlToValidate="txt_contrato" Display="Dynamic" Text="*" ErrorMessage="Contrato" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_numero" runat="server" AssociatedControlID="txt_numero" CssClass="lblobligatorio" /></td>
        <td><asp:TextBox ID="txt_numero" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_numero" runat="server" ControlToValidate="txt_numero" Display="Dynamic" Text="*" ErrorMessage="Número" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_contrato_codigo" runat="server" AssociatedControlID="txt_contrato_codigo" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_contrato_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero" runat="server" tabla="ter_tercero" campoTexto="tercero" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tipoContrato" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_tipoContrato" runat="server" tabla="cnt_tipoContrato" campoTexto="tipoContrato" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_periodoContrato" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_periodoContrato" runat="server" tabla="cnt_periodoContrato" campoTexto="periodoContrato" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaInicio_ff" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_fechaInicio_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaInicio_ff" runat="server" mostrarHora="false" />
            <asp:Label ID="lbl_fechaInicio_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaInicio_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaFin_ff" runat="server" CssClass="lblobligatorio" /></td>
        <td><asp:Label ID="lbl_fechaFin_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaFin_ff" runat="server" mostrarHora="false" />
            <asp:Label ID="lbl_fechaFin_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaFin_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero_servicio" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero_servicio" runat="server" tabla="ter_tercero" campoTexto="tercero" /></td></tr>
    <tr><td><asp:Label ID="lbl_condiciones" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_condiciones" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_diasCumplimiento" runat="server" AssociatedControlID="txt_diasCumplimiento" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_diasCumplimiento_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_diasCumplimiento" runat="server" CssClass="txt_entero" MaxLength="9" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_diasCumplimiento" runat="server" TargetControlID="txt_diasCumplimiento" FilterType="Numbers" />
            <asp:Label ID="lbl_diasCumplimiento_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_diasCumplimiento_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_diasCumplimiento_bus" runat="server" TargetControlID="txt_diasCumplimiento_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_totalContrato" runat="server" AssociatedControlID="txt_totalContrato" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_totalContrato_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_totalContrato" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_totalContrato" runat="server" TargetControlID="txt_totalContrato" FilterType="Numbers, Custom" />
            <asp:Label ID="lbl_totalContrato_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_totalContrato_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_totalContrato_bus" runat="server" TargetControlID="txt_totalContrato_bus" FilterType="Numbers, Custom" /></td></tr>
    <tr><td><asp:Label ID="lbl_presupuesto" runat="server" AssociatedControlID="txt_presupuesto" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_presupuesto_busDesde" runat="server" Visible="false" />
            <asp:TextBox ID="txt_presupuesto" runat="server" CssClass="txt_precio" MaxLength="20" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_presupuesto" runat="server" TargetControlID="txt_presupuesto" FilterType="Numbers, Custom" />
            <asp:Label ID="lbl_presupuesto_busA" runat="server" Visible="false" />
            <asp:TextBox ID="txt_presupuesto_bus" runat="server" CssClass="txt_precio_bus" MaxLength="20" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_presupuesto_bus" runat="server" TargetControlID="txt_presupuesto_bus" FilterType="Numbers, Custom" /></td></tr>
  </table>
</asp:Panel>
<asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" />
<asp:ValidationSummary ID="vlsFormulario" runat="server" ValidationGroup="form" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" ValidationGroup="form" />
