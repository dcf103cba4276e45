<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="samm_web.FormularioDocumento" tipoDocumento="DocumentoEntrada" Title="Documentos de entrada" %>
<%@ Register Src="~/documento_entrada.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Documentos de entrada</h2>
  <uc:formulario ID="frm" runat="server" vista="view_doc_documento_entrada" tabla="doc_documento.entrada" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
