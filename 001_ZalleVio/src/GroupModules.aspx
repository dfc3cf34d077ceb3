<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupModules.aspx.vb" Inherits="ZalleVio.GroupModules" %>
<%@ Register Src="GroupMenu.ascx" TagName="GroupMenu" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Members of a role</title></head>
<body>
<form id="Form1" runat="server">
  <zv:GroupMenu ID="GroupMenu1" runat="server" />
  <asp:Panel ID="PagePanel" runat="server">
    <h3><asp:Label ID="WelcomeLabel" runat="server" /></h3>
    <asp:Panel ID="MembersinThisRoleStatusPanel" runat="server">
      <asp:Label ID="lblMembersInThisRole" runat="server" /> <asp:LinkButton ID="btnRemoveAll" runat="server" Text="Remove all" />
      <asp:Panel ID="MembersInThisRolePanel" runat="server">
        <asp:Repeater ID="MembersInThisRoleRepeater" runat="server" OnItemCommand="MembersInThisRoleRepeater_ItemCommand">
          <ItemTemplate><div><asp:LinkButton ID="lnkRemove" runat="server" CommandArgument='<%# Eval("pk_GroupMemberRole") %>' Text='<%# "Remove " & Eval("Member") %>' /></div></ItemTemplate>
        </asp:Repeater>
      </asp:Panel>
    </asp:Panel>
    <asp:Panel ID="ExistingMembersStatusPanel" runat="server">
      <asp:Label ID="lblMembersInThisGroup" runat="server" /> <asp:LinkButton ID="btnAddAll" runat="server" Text="Add all" />
      <asp:Panel ID="ExistingMembersPanel" runat="server">
        <asp:Repeater ID="ExistingMembersRepeater" runat="server" OnItemCommand="ExistingMembersRepeater_ItemCommand">
          <ItemTemplate><div><asp:LinkButton ID="lnkAdd" runat="server" CommandArgument='<%# Eval("pk_GroupMember") %>' Text='<%# "Add " & Eval("Member") %>' /></div></ItemTemplate>
        </asp:Repeater>
      </asp:Panel>
    </asp:Panel>
  </asp:Panel>
</form>
</body>
</html>
