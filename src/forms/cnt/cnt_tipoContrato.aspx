<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Tipos de contrato" %>
<%@ Register Src="~/seg_cnt_tipoContrato.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Tipos de contrato</h2>
  <uc:formulario ID="frm" runat="server" vista="view_cnt_tipoContrato" tabla="cnt_tipoContrato" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
