<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Repuestos" %>
<%@ Register Src="~/cat_detalleRepuesto.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Repuestos</h2>
  <uc:formulario ID="frm" runat="server" vista="view_cat_detalleRepuesto" tabla="cat_detalleRepuesto" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
