<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="BlankReport.aspx.vb" Inherits="JalveZo.BlankReport" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Blank Report</title></head>
<body>
<form id="form1" runat="server">

</form>
</body>
</html>

