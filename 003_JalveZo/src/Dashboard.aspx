<%@ Page Language="vb" AutoEventWireup="false" Inherits="JalveZo.BasePage" %>
<%-- The start page inside frameleft.aspx. --%>
<% If Session("userguid") Is Nothing Then Response.Redirect("logon.aspx") %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Dashboard</title></head>
<body>
  <h2><%= Server.HtmlEncode(CStr(Session("companyname"))) %></h2>
  <p>Welcome, <%= Server.HtmlEncode(CStr(Session("userfirstname"))) %> <%= Server.HtmlEncode(CStr(Session("userlastname"))) %>.</p>
  <p>Theme: <%= Session("THEMENAME") %></p>
</body>
</html>
