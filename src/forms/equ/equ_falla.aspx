<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="System.Web.UI.Page" Title="Fallas" %>
<%@ Register Src="~/equ_falla.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Fallas y causas</h2>
  <uc:formulario ID="frm" runat="server" vista="view_equ_falla" tabla="equ_falla" filtro_f="id_tipoFalla=1" filtro_c="id_tipoFalla=2" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
