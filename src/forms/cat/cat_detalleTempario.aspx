<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Tempario" %>
<%@ Register Src="~/seg_cat_detalleTempario.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Tempario</h2>
  <uc:formulario ID="frm" runat="server" vista="view_cat_detalleTempario" tabla="cat_detalleTempario" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
