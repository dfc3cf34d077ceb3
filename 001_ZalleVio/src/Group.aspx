<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Group.aspx.vb" Inherits="ZalleVio.Group" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="GroupMenu.ascx" TagName="GroupMenu" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Group</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <zv:GroupMenu ID="GroupMenu1" runat="server" />
  <b>Group: </b><asp:Label ID="WelcomeLabel" runat="server" Font-Bold="true" />
  <asp:LinkButton ID="btnEditGroup" runat="server" Text="Edit group" />
  <table>
    <tr><td>Name</td><td><asp:TextBox ID="tbGroupName" runat="server" /></td></tr>
    <tr><td>Description</td><td><asp:TextBox ID="tbgroupdescription" runat="server" /></td></tr>
    <tr><td>Logo</td><td><asp:DropDownList ID="ddlGroupLogo" runat="server"><asp:ListItem Value="00000000-0000-0000-0000-000000000000" Text="(no picture)" /></asp:DropDownList></td></tr>
    <tr><td>Parent location</td><td><jn:ZENMERELDropDownTree ID="ddlGroupParentLocation" runat="server" TableName="Location" /></td></tr>
  </table>
  <asp:Button ID="btnUpdateGroup" runat="server" Text="Update" /> <asp:Button ID="btnCancelEdit" runat="server" Text="Cancel" />
  <h4><asp:Label ID="lblUsersInGroup" runat="server" /></h4>
  <asp:Repeater ID="MembersInThisGroupRepeater" runat="server">
    <ItemTemplate><div><asp:LinkButton ID="lnkMember" runat="server" CommandArgument='<%# Eval("pk_GroupMember") %>' Text='<%# Eval("Member") %>' /></div></ItemTemplate>
  </asp:Repeater>
  <asp:LinkButton ID="btnGoMemberAssignment" runat="server" Text="Add/Remove members" />
  <h4><asp:Label ID="lblModulesInGroup" runat="server" /></h4>
  <asp:Repeater ID="ModulesInThisGroupRepeater" runat="server" OnItemCommand="ModulesInThisGroupRepeater_ItemCommand">
    <ItemTemplate><div><%# Eval("Module") %></div></ItemTemplate>
  </asp:Repeater>
  <asp:LinkButton ID="lblGoToModules" runat="server" Text="Group modules" />
  <h4><asp:Label ID="lblGroupsMemberOf" runat="server" /></h4>
  <asp:Repeater ID="GroupsMemberOfRepeater" runat="server" OnItemCommand="GroupsMemberOfRepeater_ItemCommand">
    <ItemTemplate><div><a href='Group.aspx?groupid=<%# Eval("pk_Group") %>'><%# Eval("Group") %></a></div></ItemTemplate>
  </asp:Repeater>
</form>
</body>
</html>
