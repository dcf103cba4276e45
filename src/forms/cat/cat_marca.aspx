<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Marcas" %>
<%@ Register Src="~/seg_cat_marca.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Marcas</h2>
  <uc:formulario ID="frm" runat="server" vista="view_cat_marca" tabla="cat_marca" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
