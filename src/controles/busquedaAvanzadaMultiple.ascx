<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_busquedaAvanzadaMultiple" %>
<asp:ListBox ID="lstListado" runat="server" SelectionMode="Multiple" Rows="4" CssClass="lst" />
<asp:RequiredFieldValidator ID="rfvListado" runat="server" ControlToValidate="lstListado" Display="Dynamic" Text="*" Enabled="false" />
<asp:RequiredFieldValidator ID="rfv_buscado" runat="server" ControlToValidate="lstListado" Display="None" Enabled="false" />
