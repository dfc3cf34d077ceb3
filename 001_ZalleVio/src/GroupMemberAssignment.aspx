<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupMemberAssignment.aspx.vb" Inherits="ZalleVio.GroupMemberAssignment" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GroupMemberAssignment</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" />
  <asp:Panel ID="AvailableMembersStatusPanel" runat="server" />
  <asp:Repeater ID="AvailableMembersRepeater" runat="server" />
  <asp:Panel ID="AvailableModulesPanel" runat="server" />
  <asp:Label ID="lblMembersInThisGroup" runat="server" />
  <asp:Panel ID="MembersInThisGroupStatusPanel" runat="server" />
  <asp:Repeater ID="MembersInThisGroupRepeater" runat="server" />
  <asp:Panel ID="MembersInThisGroupPanel" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
  <asp:Label ID="lblAvailableMembers" runat="server" />
  <asp:LinkButton ID="btnAddAll" runat="server" />
  <asp:LinkButton ID="btnRemoveAll" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
