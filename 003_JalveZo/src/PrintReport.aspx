<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PrintReport.aspx.vb" Inherits="JalveZo.PrintReport" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Print Report</title></head>
<body>
<form id="form1" runat="server">
  <h2><asp:Label ID="lblReportName" runat="server" /></h2>
  <div><asp:Label ID="lblMessage" runat="server" /></div>
  <asp:DataGrid ID="grdReport" runat="server" AutoGenerateColumns="true" />
</form>
</body>
</html>
