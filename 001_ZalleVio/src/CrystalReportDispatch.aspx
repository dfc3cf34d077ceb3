<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CrystalReportDispatch.aspx.vb" Inherits="ZalleVio.CrystalReportDispatch" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>CrystalReportDispatch</title></head>
<body>
<form id="form1" runat="server">

</form>
</body>
</html>
