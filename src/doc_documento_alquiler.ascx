<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_doc_documento_alquiler" %>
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
    <tr><td>Número <asp:Label ID="lbl_alquiler_numero_busDesde" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_prefijo" runat="server" CssClass="lbl_docResaltado" MaxLength="20" Columns="6" />
            <asp:Label ID="lbl_separador" runat="server" CssClass="lbl_docResaltado" Text="-" />
            <asp:TextBox ID="txt_alquiler_numero" runat="server" CssClass="lbl_docResaltado" MaxLength="9" Columns="8" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_alquiler_numero" runat="server" TargetControlID="txt_alquiler_numero" FilterType="Numbers" />
            <asp:Label ID="lbl_alquiler_numero_busA" runat="server" />
            <asp:TextBox ID="txt_alquiler_numero_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_alquiler_numero_bus" runat="server" TargetControlID="txt_alquiler_numero_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_subtipoDocumento" runat="server" CssClass="lblobligatorio" Text="" /></td>
        <td><uc:busquedaAvanzada ID="bus_subtipoDocumento" runat="server" tabla="doc_subtipoDocumento" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_fecha_fh" runat="server" CssClass="lbl" Text="" /></td>
        <td><asp:Label ID="lbl_fecha_fh_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_fh" runat="server" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fecha_fh_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_fh_bus" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_prioridadDocumento" runat="server" CssClass="lbl" Text="" /></td>
        <td><uc:busquedaAvanzada ID="bus_prioridadDocumento" runat="server" tabla="doc_prioridadDocumento" a_str_filtros="id_tipoDocumento=9" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaLimite_fh" runat="server" CssClass="lbl" Text="" /></td>
        <td><asp:Label ID="lbl_fechaLimite_fh_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaLimite_fh" runat="server" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaLimite_fh_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaLimite_fh_bus" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_alquiler" runat="server" CssClass="lbl" Text="" /></td>
        <td><asp:TextBox ID="txt_alquiler" runat="server" CssClass="txt_formulario" MaxLength="2000" />
            <asp:RequiredFieldValidator ID="rfv_alquiler" runat="server" ControlToValidate="txt_alquiler" Display="Dynamic" Text="*" ErrorMessage="Alquiler" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_alquiler_codigo" runat="server" CssClass="lbl" Text="" /></td>
        <td><asp:TextBox ID="txt_alquiler_codigo" runat="server" CssClass="txt_formulario" MaxLength="50" />
            <asp:RequiredFieldValidator ID="rfv_alquiler_codigo" runat="server" ControlToValidate="txt_alquiler_codigo" Display="Dynamic" Text="*" ErrorMessage="Código" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero" runat="server" CssClass="lbl" Text="" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero" runat="server" tabla="ter_tercero" campoTexto="tercero" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaCompromiso_ff" runat="server" CssClass="lbl" Text="" /></td>
        <td><asp:Label ID="lbl_fechaCompromiso_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCompromiso_ff" runat="server" mostrarHora="false" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaCompromiso_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCompromiso_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaFin_ff" runat="server" CssClass="lbl" Text="" /></td>
        <td><asp:Label ID="lbl_fechaFin_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaFin_ff" runat="server" mostrarHora="false" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaFin_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaFin_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr id="tr_documento" runat="server"><td><asp:Label ID="lbl_id_documento" runat="server" CssClass="lbl" Text="" /></td>
        <td><uc:busquedaAvanzada ID="bus_documento" runat="server" tabla="doc_documento" campoTexto="documento_numero" a_str_filtros="id_tipoDocumento in (2,4)" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_mesVencido" runat="server" CssClass="lbl" Text="" /></td>
        <td><asp:DropDownList ID="drp_mesVencido" runat="server" CssClass="drp" />
            <asp:RequiredFieldValidator ID="rfv_mesVencido" runat="server" ControlToValidate="drp_mesVencido" Display="Dynamic" Text="*" ErrorMessage="Facturación" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_observaciones" runat="server" CssClass="lbl" Text="" /></td>
        <td><uc:textoAvanzado ID="txt_observaciones" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_estados" runat="server" CssClass="lbl" Text="" /></td>
        <td><uc:busquedaAvanzada ID="bus_estados" runat="server" tabla="doc_estadoTipoDocumento" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_usuarioAsignado" runat="server" CssClass="lbl" Text="" /></td>
        <td><uc:busquedaAvanzada ID="bus_usuarioAsignado" runat="server" tabla="seg_usuario" campoTexto="nombre" a_str_grupoValidacion="form" /></td></tr>
  </table>
  <div class="fec_fecha_fhCopiaOcultar"><uc:fechaAvanzada ID="fec_fecha_fhCopia" runat="server" /></div>
</asp:Panel>
<asp:ValidationSummary ID="vlsFormulario" runat="server" ValidationGroup="form" />
<asp:Label ID="lbl_men" runat="server" CssClass="lbl_mensaje" />
<asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" ValidationGroup="form" />
