<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupModules.aspx.vb" Inherits="ZalleVio.GroupModules" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GroupModules</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Repeater ID="ExistingMembersRepeater" runat="server" />
  <asp:Panel ID="ExistingMembersPanel" runat="server" />
  <asp:LinkButton ID="btnAddAll" runat="server" />
  <asp:Label ID="lblMembersInThisGroup" runat="server" />
  <asp:Panel ID="ExistingMembersStatusPanel" runat="server" />
  <asp:Repeater ID="MembersInThisRoleRepeater" runat="server" />
  <asp:Panel ID="MembersInThisRolePanel" runat="server" />
  <asp:LinkButton ID="btnRemoveAll" runat="server" />
  <asp:Label ID="lblMembersInThisRole" runat="server" />
  <asp:Panel ID="MembersinThisRoleStatusPanel" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
