<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PrintOLRComplaints.aspx.vb" Inherits="JalveZo.PrintOLRComplaints" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Print OLRComplaints</title></head>
<body>
<form id="form1" runat="server">

</form>
</body>
</html>

