<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="RunReport.aspx.vb" Inherits="JalveZo.RunReport" %>
<%@ Register Assembly="DataDynamics.ActiveReports" Namespace="DataDynamics.ActiveReports.Web" TagPrefix="ActiveReportsWeb" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Run Report</title></head>
<body>
<form id="Form1" runat="server">
  <div><ActiveReportsWeb:WebViewer ID="WebViewer1" runat="server" /></div>
</form>
</body>
</html>

