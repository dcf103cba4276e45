<%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="samm_web.FormularioDocumento" tipoDocumento="Alquiler" Title="Alquileres" %>
<%@ Register Src="~/doc_documento_alquiler.ascx" TagName="formulario" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="cph_contenido" runat="server">
  <h2>Alquileres</h2>
  <uc:formulario ID="frm" runat="server" vista="view_doc_documento_alquiler" tabla="equ_alquiler" />
  <asp:GridView ID="grd" runat="server" AutoGenerateSelectButton="true" DataKeyNames="id" CssClass="grilla" />
</asp:Content>
