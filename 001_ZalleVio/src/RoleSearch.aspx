<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="RoleSearch.aspx.vb" Inherits="ZalleVio.RoleSearch" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>RoleSearch</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="Label1" runat="server" />
  <jn:ZENMERELDropDown ID="ddRoleSearch" runat="server" />
  <asp:Label ID="lblNoResults" runat="server" />
  <asp:Label ID="lblError" runat="server" />
  <asp:Repeater ID="SearchResultRepeater" runat="server" />
  <asp:CheckBox ID="cbSort" runat="server" />
  <asp:Panel ID="SearchResultsStatusPanel" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
