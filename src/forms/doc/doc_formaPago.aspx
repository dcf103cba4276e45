<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Formas de pago" %>
<%@ Register Src="~/seg_doc_formaPago.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Formas de pago</h2>
  <uc:formulario ID="frm" runat="server" vista="view_doc_formaPago" tabla="doc_formaPago" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
