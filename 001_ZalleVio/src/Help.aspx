<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Help.aspx.vb" Inherits="ZalleVio.Help" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Help</title></head>
<body>
<form id="Form1" runat="server">

</form>
</body>
</html>
