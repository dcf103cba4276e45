<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_busquedaAvanzada" %>
<asp:DropDownList ID="drpListado" runat="server" CssClass="drp" />
<asp:Label ID="lbl_texto" runat="server" CssClass="lbl_busqueda" Visible="false" />
<asp:RequiredFieldValidator ID="rfvListado" runat="server" ControlToValidate="drpListado" InitialValue="" Display="Dynamic" Text="*" Enabled="false" />
<asp:RequiredFieldValidator ID="rfv_buscado" runat="server" ControlToValidate="drpListado" InitialValue="" Display="None" Enabled="false" />
