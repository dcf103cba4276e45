<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Opciones de reporte" %>
<%@ Register Src="~/seg_rep_opcionReporte.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Opciones de reporte</h2>
  <uc:formulario ID="frm" runat="server" vista="view_rep_opcionReporte" tabla="rep_opcionReporte" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
