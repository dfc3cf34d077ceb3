<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupUser.aspx.vb" Inherits="ZalleVio.GroupUser" %>
<%@ Register Src="GroupMenu.ascx" TagName="GroupMenu" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Roles of a member</title></head>
<body>
<form id="Form1" runat="server">
  <zv:GroupMenu ID="GroupMenu1" runat="server" />
  <asp:Panel ID="PagePanel" runat="server">
    <h3><asp:Label ID="WelcomeLabel" runat="server" /></h3>
    <asp:LinkButton ID="btnRemoveUser" runat="server" Text="Remove from group" />
    <asp:Panel ID="AssignedRolesStatusPanel" runat="server">
      <asp:Label ID="lblRolesAssignedToUser" runat="server" Text="Roles of this member:" />
      <asp:Label ID="lblNoRulesAssignedToUser" runat="server" Text="No roles are assigned to this member." />
      <asp:Panel ID="AssignedRolesPanel" runat="server">
        <asp:Repeater ID="AssignedRolesRepeater" runat="server" OnItemCommand="AssignedRolesRepeater_ItemCommand">
          <ItemTemplate><div><asp:LinkButton ID="lnkRemove" runat="server" CommandArgument='<%# Eval("pk_GroupMemberRole") %>' Text='<%# "Remove " & Eval("Role") %>' /></div></ItemTemplate>
        </asp:Repeater>
      </asp:Panel>
    </asp:Panel>
    <asp:Panel ID="RolesListStatusPanel" runat="server">
      <asp:Label ID="lblRolesAvailableToAssign" runat="server" Text="Roles to assign:" />
      <asp:Label ID="lblNoRolesAvailableToAssign" runat="server" Text="No roles left to assign." />
      <asp:Panel ID="RolesListPanel" runat="server">
        <asp:Repeater ID="RolesListRepeater" runat="server" OnItemCommand="RolesListRepeater_ItemCommand">
          <ItemTemplate><div><asp:LinkButton ID="lnkAdd" runat="server" CommandArgument='<%# Eval("pk_Role") %>' Text='<%# "Add " & Eval("Role") %>' /></div></ItemTemplate>
        </asp:Repeater>
      </asp:Panel>
    </asp:Panel>
  </asp:Panel>
  <asp:Panel ID="BannerPanel" runat="server" /><asp:Panel ID="Panel1" runat="server" />
</form>
</body>
</html>
