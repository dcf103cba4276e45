<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_seg_doc_documento_solicitud" %>
<%@ Register Src="~/controles/busquedaAvanzada.ascx" TagName="busquedaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/busquedaAvanzadaMultiple.ascx" TagName="busquedaAvanzadaMultiple" TagPrefix="uc" %>
<%@ Register Src="~/controles/fechaAvanzada.ascx" TagName="fechaAvanzada" TagPrefix="uc" %>
<%@ Register Src="~/controles/textoAvanzado.ascx" TagName="textoAvanzado" TagPrefix="uc" %>
<%@ Register Src="~/controles/taxonomia.ascx" TagName="taxonomia" TagPrefix="uc" %>
<%@ Register Src="~/controles/equ_documentosCurso.ascx" TagName="documentosCurso" TagPrefix="uc" %>
<%@ Register Src="~/controles/bocadillo.ascx" TagName="bocadillo" TagPrefix="uc" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:HiddenField ID="hddEstadoFormulario" runat="server" />
<asp:Label ID="lbl_estadoFormulario" runat="server" CssClass="lbl_estado" />
<asp:CheckBox ID="chb_ayudaCampo" runat="server" AutoPostBack="true" Text="Ayuda" />
<ajaxToolkit:ToggleButtonExtender ID="ToggleButtonExtender1" runat="server" TargetControlID="chb_ayudaCampo" />
<asp:Panel ID="pan_formulario" runat="server">
  <table class="formulario">
    <tr><td>Número <asp:Label ID="lbl_documento_numero_busDesde" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_prefijo" runat="server" CssClass="lbl_docResaltado" MaxLength="20" Columns="6" />
            <asp:Label ID="lbl_separador" runat="server" CssClass="lbl_docResaltado" Text="-" />
            <asp:TextBox ID="txt_documento_numero" runat="server" CssClass="lbl_docResaltado" MaxLength="9" Columns="8" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_documento_numero" runat="server" TargetControlID="txt_documento_numero" FilterType="Numbers" />
            <asp:Label ID="lbl_documento_numero_busA" runat="server" />
            <asp:TextBox ID="txt_documento_numero_bus" runat="server" CssClass="txt_entero_bus" MaxLength="9" Visible="false" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_documento_numero_bus" runat="server" TargetControlID="txt_documento_numero_bus" FilterType="Numbers" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_subtipoDocumento" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_subtipoDocumento" runat="server" tabla="doc_subtipoDocumento" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_estados" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_estados" runat="server" tabla="doc_estadoTipoDocumento" /></td></tr>
    <tr><td><asp:Label ID="lbl_documento_codigo" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_documento_codigo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_documento_codigo" runat="server" ControlToValidate="txt_documento_codigo" Display="Dynamic" Text="*" ErrorMessage="Código" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_fecha_fh" runat="server" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_fecha_fh_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_fh" runat="server" a_str_grupoValidacion="form" />
            <uc:fechaAvanzada ID="fec_fecha_fhCopia" runat="server" />
            <asp:Label ID="lbl_fecha_fh_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fecha_fh_bus" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_prioridadDocumento" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_prioridadDocumento" runat="server" tabla="doc_prioridadDocumento" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaLimite_fh" runat="server" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_fechaLimite_fh_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaLimite_fh" runat="server" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaLimite_fh_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaLimite_fh_bus" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechasugerida_ff" runat="server" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_fechasugerida_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechasugerida_ff" runat="server" mostrarHora="false" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechasugerida_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechasugerida_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_fechaCierre_ff" runat="server" CssClass="lbl" /></td>
        <td><asp:Label ID="lbl_fechaCierre_ff_busDesde" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCierre_ff" runat="server" mostrarHora="false" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_fechaCierre_ff_busA" runat="server" Visible="false" />
            <uc:fechaAvanzada ID="fec_fechaCierre_ff_bus" runat="server" mostrarHora="false" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero_cliente" runat="server" CssClass="lblobligatorio" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero_cliente" runat="server" tabla="ter_tercero" campoTexto="tercero" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_clienteBloqueado" runat="server" CssClass="lbl_mensaje" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_sucursal" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_sucursal" runat="server" tabla="ter_sucursal" campoTexto="sucursal" a_str_grupoValidacion="form" />
            <asp:Label ID="lbl_patch" runat="server" CssClass="lbl" />
            <asp:Label ID="lbl_sucursalBloqueado" runat="server" CssClass="lbl_mensaje" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_equipo" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_equipo" runat="server" tabla="equ_equipo" campoTexto="equipo" a_str_grupoValidacion="form" /></td></tr>
    <tr id="Tr1" runat="server"><td><asp:Label ID="lbl_horometro" runat="server" CssClass="lbl" Text="Horómetro" Visible="false" /></td>
        <td><asp:TextBox ID="txt_horometro" runat="server" CssClass="txt_formulario" MaxLength="20" Visible="false" /></td></tr>
    <tr id="tr_taxonomia" runat="server"><td><asp:Label ID="lbl_taxonomia" runat="server" CssClass="lbl" /></td>
        <td><uc:taxonomia ID="tax_taxonomia" runat="server" tabla="doc_documento.solicitud" /></td></tr>
    <tr><td colspan="2"><uc:documentosCurso ID="eqOts" runat="server" Visible="false" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_zona" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_zona" runat="server" tabla="gen_zona" campoTexto="zona" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_usuarioAsignado" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_UsuarioAsignado" runat="server" tabla="seg_usuario" campoTexto="nombre" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_contacto" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzadaMultiple ID="busContactos" runat="server" tabla="ter_contacto" campoTexto="contacto" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_solicitante" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_solicitante" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_solicitante" runat="server" ControlToValidate="txt_solicitante" Display="Dynamic" Text="*" ErrorMessage="Solicitante" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_cargo" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_cargo" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_cargo" runat="server" ControlToValidate="txt_cargo" Display="Dynamic" Text="*" ErrorMessage="Cargo" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_direccion" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_direccion" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_telefono" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_telefono" runat="server" CssClass="txt_formulario" MaxLength="50" />
            <asp:RequiredFieldValidator ID="rfv_telefono" runat="server" ControlToValidate="txt_telefono" Display="Dynamic" Text="*" ErrorMessage="Teléfono" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_fax" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_fax" runat="server" CssClass="txt_formulario" MaxLength="50" />
            <asp:RequiredFieldValidator ID="rfv_fax" runat="server" ControlToValidate="txt_fax" Display="Dynamic" Text="*" ErrorMessage="Fax" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_email" runat="server" CssClass="lbl" /></td>
        <td><asp:TextBox ID="txt_email" runat="server" CssClass="txt_formulario" MaxLength="255" />
            <asp:RequiredFieldValidator ID="rfv_email" runat="server" ControlToValidate="txt_email" Display="Dynamic" Text="*" ErrorMessage="Correo" ValidationGroup="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_departamentoSolicitud" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_departamentoSolicitud" runat="server" tabla="ort_departamentoSolicitud" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_medioSolicitud" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_medioSolicitud" runat="server" tabla="ort_medioSolicitud" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_notas" runat="server" CssClass="lbl" /></td>
        <td><uc:textoAvanzado ID="txt_notas" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_id_tercero_proveedor" runat="server" CssClass="lbl" /></td>
        <td><uc:busquedaAvanzada ID="bus_tercero_proveedor" runat="server" tabla="ter_tercero" campoTexto="tercero" a_str_grupoValidacion="form" /></td></tr>
    <tr><td><asp:Label ID="lbl_solucionTelefonica" runat="server" CssClass="lbl" /></td>
        <td><asp:RadioButtonList ID="rbl_solucionTelefonica" runat="server" CssClass="rbl" RepeatDirection="Horizontal" RepeatLayout="Flow">
              <asp:ListItem Value="1" Text="Sí" /><asp:ListItem Value="0" Text="No" />
            </asp:RadioButtonList></td></tr>
  </table>
</asp:Panel>
<asp:Label ID="lbl_mensaje" runat="server" CssClass="lbl_mensaje" EnableViewState="false" />
<asp:ValidationSummary ID="vlsFormulario" runat="server" ValidationGroup="form" />
<samm:BotonImagen ID="imbGuardar" runat="server" ImageUrl="~/css/guardar.svg" AlternateText="Guardar" ValidationGroup="form" />
