<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Departamentos de solicitud" %>
<%@ Register Src="~/seg_ort_departamentoSolicitud.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Departamentos de solicitud</h2>
  <uc:formulario ID="frm" runat="server" vista="view_ort_departamentoSolicitud" tabla="ort_departamentoSolicitud" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
