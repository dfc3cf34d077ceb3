<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PrintIntermediatePage.aspx.vb" Inherits="JalveZo.PrintIntermediatePage" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Print Intermediate Page</title></head>
<body>
<form id="form1" runat="server">

</form>
</body>
</html>

