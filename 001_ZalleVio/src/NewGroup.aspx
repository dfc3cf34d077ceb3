<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="NewGroup.aspx.vb" Inherits="ZalleVio.NewGroup" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>New group</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Panel ID="MenuPanel" runat="server" />
  <asp:Panel ID="PagePanel" runat="server">
    <b>New group</b> <asp:Label ID="Label1" runat="server" />
    <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
    <asp:Panel ID="GroupInputPanel" runat="server">
      <table>
        <tr><td>Group name</td><td><jn:ZENMERELTextBox ID="tbGroupName" runat="server" IsRequired="true" /></td></tr>
        <tr><td>Logo</td><td><asp:DropDownList ID="DropDownList1" runat="server" /></td></tr>
        <tr><td>Parent location</td><td><jn:ZENMERELDropDownTree ID="ddtLocation" runat="server" TableName="Location" /></td></tr>
      </table>
      <asp:Button ID="btnAddNewGroup" runat="server" Text="Add group" />
    </asp:Panel>
    <asp:Label ID="lblGroupNameAlreadyExists" runat="server" ForeColor="Red" />
    <asp:Label ID="lblNewGroupInsertSuccess" runat="server" />
  </asp:Panel>
</form>
</body>
</html>
