<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="LogOut.vb" Inherits="JalveZo.LogOut" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Log out</title></head>
<body><form id="form1" runat="server"></form></body>
</html>
