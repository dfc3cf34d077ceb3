<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Group.aspx.vb" Inherits="ZalleVio.Group" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Group</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Button ID="btnCancelEdit" runat="server" />
  <asp:Button ID="btnUpdateGroup" runat="server" />
  <asp:TextBox ID="tbgroupdescription" runat="server" />
  <jn:ZENMERELDropDownTree ID="ddlGroupParentLocation" runat="server" />
  <asp:DropDownList ID="ddlGroupLogo" runat="server" />
  <asp:TextBox ID="tbGroupName" runat="server" />
  <asp:Repeater ID="GroupsMemberOfRepeater" runat="server" />
  <asp:Label ID="lblGroupsMemberOf" runat="server" />
  <asp:Repeater ID="MembersInThisGroupRepeater" runat="server" />
  <asp:LinkButton ID="btnGoMemberAssignment" runat="server" />
  <asp:Label ID="lblUsersInGroup" runat="server" />
  <asp:Repeater ID="ModulesInThisGroupRepeater" runat="server" />
  <asp:LinkButton ID="lblGoToModules" runat="server" />
  <asp:Label ID="lblModulesInGroup" runat="server" />
  <asp:LinkButton ID="btnEditGroup" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
