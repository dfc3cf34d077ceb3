<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupUser.aspx.vb" Inherits="ZalleVio.GroupUser" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GroupUser</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Panel ID="Panel1" runat="server" />
  <asp:Repeater ID="RolesListRepeater" runat="server" />
  <asp:Panel ID="RolesListPanel" runat="server" />
  <asp:Label ID="lblNoRolesAvailableToAssign" runat="server" />
  <asp:Label ID="lblRolesAvailableToAssign" runat="server" />
  <asp:Panel ID="RolesListStatusPanel" runat="server" />
  <asp:Repeater ID="AssignedRolesRepeater" runat="server" />
  <asp:Panel ID="AssignedRolesPanel" runat="server" />
  <asp:Label ID="lblRolesAssignedToUser" runat="server" />
  <asp:Label ID="lblNoRulesAssignedToUser" runat="server" />
  <asp:Panel ID="AssignedRolesStatusPanel" runat="server" />
  <asp:LinkButton ID="btnRemoveUser" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
