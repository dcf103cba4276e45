<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Parametros de licencia" %>
<%@ Register Src="~/seg_lic_parametro.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Parametros de licencia</h2>
  <uc:formulario ID="frm" runat="server" vista="view_lic_parametro" tabla="lic_parametro" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
