<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Terceros" %>
<%@ Register Src="~/seg_ter_tercero.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Terceros</h2>
  <uc:formulario ID="frm" runat="server" vista="view_ter_tercero" tabla="ter_tercero" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
