<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ShowError.aspx.vb" Inherits="JalveZo.ShowError" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Error</title></head>
<body>
<form id="mainForm" runat="server">
  <rad:RadWindowManager ID="Singleton" runat="server">
    <Windows><rad:RadWindow ID="RadWindow1" runat="server" /></Windows>
  </rad:RadWindowManager>
  <rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server">
    <h3>An error occurred.</h3>
    <% Dim info As Hashtable = CType(Session("exception"), Hashtable)
       If info IsNot Nothing Then %>
    <p>Page: <%= Server.HtmlEncode(CStr(info("PageUrl"))) %></p>
    <pre><%= Server.HtmlEncode(CType(info("expObj"), Exception).GetBaseException().ToString()) %></pre>
    <% End If %>
    <p><a href="frameleft.aspx" target="_top">Back</a></p>
  </rad:RadAjaxPanel>
</form>
</body>
</html>
