<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Tipos de documento" %>
<%@ Register Src="~/doc_tipoDocumento.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Tipos de documento</h2>
  <uc:formulario ID="frm" runat="server" vista="view_doc_tipoDocumento" tabla="doc_tipoDocumento" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
