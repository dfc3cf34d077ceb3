<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PasswordChange.aspx.vb" Inherits="JalveZo.PasswordChange" %>
<%-- Shown by PasswordChangeContainer (in its window) and by the module menu's password link. --%>
<!DOCTYPE html>
<html>
<head runat="server"><title>Change Password</title></head>
<body>
<form id="mainForm" runat="server">
  <table>
    <tr><td>Old password</td><td><asp:TextBox ID="tbOldPassword" runat="server" TextMode="Password" /></td></tr>
    <tr><td>New password</td><td><asp:TextBox ID="tbNewPassword" runat="server" TextMode="Password" /></td></tr>
    <tr><td>New password again</td><td><asp:TextBox ID="tbConfirmPassword" runat="server" TextMode="Password" /></td></tr>
  </table>
  <asp:Button ID="btnSave" runat="server" Text="Change Password" />
  <p><asp:Label ID="lblMessage" runat="server" /></p>
</form>
</body>
</html>
