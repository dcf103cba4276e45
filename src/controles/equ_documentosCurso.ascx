<%@ Control Language="C#" AutoEventWireup="false" Inherits="controles_equ_equ_documentosCurso" %>
<div class="documentosCurso">
  <asp:Literal ID="lit_infoEquipo" runat="server" Visible="false" />
  <asp:GridView ID="gdv_documentos" runat="server" AutoGenerateColumns="true" CssClass="grilla" />
</div>
