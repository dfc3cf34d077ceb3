<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupMemberAssignment.aspx.vb" Inherits="ZalleVio.GroupMemberAssignment" %>
<%@ Register Src="GroupMenu.ascx" TagName="GroupMenu" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Group members</title></head>
<body>
<form id="Form1" runat="server">
  <zv:GroupMenu ID="GroupMenu1" runat="server" />
  <h3><asp:Label ID="WelcomeLabel" runat="server" /></h3>
  <asp:Label ID="lblMembersInThisGroup" runat="server" /> <asp:LinkButton ID="btnRemoveAll" runat="server" Text="Remove all" />
  <asp:Repeater ID="MembersInThisGroupRepeater" runat="server" OnItemCommand="MembersInThisGroupRepeater_ItemCommand">
    <ItemTemplate><div><asp:LinkButton ID="lnkRemove" runat="server" /> <asp:LinkButton ID="lnkInfo" runat="server" /></div></ItemTemplate>
  </asp:Repeater>
  <asp:Label ID="lblAvailableMembers" runat="server" /> <asp:LinkButton ID="btnAddAll" runat="server" Text="Add all" />
  <asp:Repeater ID="AvailableMembersRepeater" runat="server" OnItemCommand="AvailableMembersRepeater_ItemCommand">
    <ItemTemplate><div><asp:LinkButton ID="lnkAdd" runat="server" /> <asp:LinkButton ID="lnkInfo" runat="server" /></div></ItemTemplate>
  </asp:Repeater>
</form>
</body>
</html>
