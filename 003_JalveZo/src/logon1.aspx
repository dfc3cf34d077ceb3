<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="logon1.aspx.vb" Inherits="JalveZo.logon1" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>logon1</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
