<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Catalogo de equipos" %>
<%@ Register Src="~/equipo.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Catalogo de equipos</h2>
  <uc:formulario ID="frm" runat="server" vista="view_cat_catalogo_equipo" tabla="cat_catalogo.equipo" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
