<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PrintCrystalReport.aspx.vb" Inherits="JalveZo.PrintCrystalReport" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Print Crystal Report</title></head>
<body>
<form id="form1" runat="server">

</form>
</body>
</html>

