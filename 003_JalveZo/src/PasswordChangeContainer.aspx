<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PasswordChangeContainer.aspx.vb" Inherits="JalveZo.PasswordChangeContainer" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Change Password</title></head>
<body>
<form id="mainForm" runat="server">
  <asp:HiddenField ID="hdRedirectUrl" runat="server" />
  <rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server">
    <div id="divNotValid" runat="server">You are not logged on. <a href="logon.aspx">Log on</a></div>
    <div id="divRadWin" runat="server">
      <p>Your password has to be changed before you go on.</p>
      <rad:RadWindowManager ID="Singleton" runat="server">
        <Windows><rad:RadWindow ID="RadWindow1" runat="server" NavigateUrl="PasswordChange.aspx" VisibleOnPageLoad="true" Title="Change Password" /></Windows>
      </rad:RadWindowManager>
      <input type="button" value="Continue" onclick="RadAjaxPanel1.AjaxRequest('true');" />
      <input type="button" value="Log out" onclick="RadAjaxPanel1.AjaxRequest('');" />
    </div>
  </rad:RadAjaxPanel>
</form>
</body>
</html>
