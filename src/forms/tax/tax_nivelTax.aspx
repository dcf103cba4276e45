<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Niveles de taxonomia" %>
<%@ Register Src="~/seg_tax_nivelTax.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Niveles de taxonomia</h2>
  <uc:formulario ID="frm" runat="server" vista="view_tax_nivelTax" tabla="tax_nivelTax" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
