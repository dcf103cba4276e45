<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Prestamos" %>
<%@ Register Src="~/controles_seg_equ_prestamo.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Préstamos</h2>
  <uc:formulario ID="frm" runat="server" vista="view_equ_prestamo" tabla="equ_prestamo" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
