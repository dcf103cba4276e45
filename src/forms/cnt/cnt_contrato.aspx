<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Contratos" %>
<%@ Register Src="~/seg_cnt_contrato.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Contratos</h2>
  <uc:formulario ID="frm" runat="server" vista="view_cnt_contrato" tabla="cnt_contrato" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
