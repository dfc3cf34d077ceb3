<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupRoles.aspx.vb" Inherits="ZalleVio.GroupRoles" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GroupRoles</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
  <asp:Label ID="lblAvailableModules" runat="server" />
  <asp:Label ID="lblNoAvailableModules" runat="server" />
  <asp:Panel ID="AvailableModulesStatusPanel" runat="server" />
  <asp:Repeater ID="AvailableModulesRepeater" runat="server" />
  <asp:Panel ID="AvailableModulesPanel" runat="server" />
  <asp:Label ID="lblModulesInThisGroup" runat="server" />
  <asp:Label ID="lblNoModulesInThisGroup" runat="server" />
  <asp:Panel ID="ModulesInThisGroupStatusPanel" runat="server" />
  <asp:Repeater ID="ModulesInThisGroupRepeater" runat="server" />
  <asp:Panel ID="ModulesInThisGroupPanel" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
