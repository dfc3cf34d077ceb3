<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Main.aspx.vb" Inherits="JalveZo.Main" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Main</title></head>
<body><form id="form1" runat="server"><asp:Image ID="Image1" runat="server" /></form></body>
</html>
