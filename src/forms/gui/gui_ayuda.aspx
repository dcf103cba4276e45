<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Ayuda" %>
<%@ Register Src="~/seg_gui_ayuda.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Ayuda</h2>
  <uc:formulario ID="frm" runat="server" vista="view_gui_ayuda" tabla="gui_ayuda" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
