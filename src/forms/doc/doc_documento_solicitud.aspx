<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="samm_web.FormularioDocumento" tipoDocumento="Solicitud" Title="Solicitudes de servicio" %>
<%@ Register Src="~/controles_seg_doc_documento_solicitud.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Solicitudes de servicio</h2>
  <uc:formulario ID="frm" runat="server" vista="view_doc_documento_solicitud" tabla="doc_documento.solicitud" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
