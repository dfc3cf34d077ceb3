<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="RoleSearch.aspx.vb" Inherits="ZalleVio.RoleSearch" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Roles</title></head>
<body>
<form id="Form1" runat="server">
  <b>Role search</b>
  <asp:Label ID="Label1" runat="server" Text="Role" /> <jn:ZENMERELDropDown ID="ddRoleSearch" runat="server" />
  <asp:CheckBox ID="cbSort" runat="server" Text="Sort by user" AutoPostBack="true" />
  <asp:Label ID="lblError" runat="server" />
  <asp:Label ID="lblNoResults" runat="server" Text="Nobody holds this role." />
  <asp:Panel ID="SearchResultsStatusPanel" runat="server">
    <asp:Repeater ID="SearchResultRepeater" runat="server">
      <ItemTemplate><div><asp:LinkButton ID="lnkUser" runat="server" CommandName="itemUser" CommandArgument='<%# Eval("pk_User") %>' Text='<%# Eval("UserName") %>' />
        in <a href='Group.aspx?groupid=<%# Eval("pk_Group") %>'><%# Eval("Group") %></a></div></ItemTemplate>
    </asp:Repeater>
  </asp:Panel>
</form>
</body>
</html>
