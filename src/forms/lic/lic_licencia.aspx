<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Licencias" %>
<%@ Register Src="~/controles_seg_lic_licencia.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Licencias</h2>
  <uc:formulario ID="frm" runat="server" vista="view_lic_licencia" tabla="lic_licencia" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
