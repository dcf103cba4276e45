<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_taxonomia" %>
<asp:Repeater ID="rpt_niveles" runat="server">
  <ItemTemplate>
    <div class="taxonomia_nivel">
      <asp:HiddenField ID="hdd_nivel" runat="server" />
      <asp:Label ID="lbl_nivel" runat="server" CssClass="lbl" />
      <asp:DropDownList ID="drp_registro" runat="server" CssClass="drp" />
      <asp:RequiredFieldValidator ID="rfv_registro" runat="server" ControlToValidate="drp_registro" InitialValue="" Display="Dynamic" Text="*" Enabled="false" />
    </div>
  </ItemTemplate>
</asp:Repeater>
