<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="TrainingReportPrint.aspx.vb" Inherits="JalveZo.TrainingReportPrint" %>
<%@ Register Assembly="DataDynamics.ActiveReports" Namespace="DataDynamics.ActiveReports.Web" TagPrefix="ActiveReportsWeb" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Training Report Print</title></head>
<body>
<form id="Form1" runat="server">
  <div><ActiveReportsWeb:WebViewer ID="WebViewer1" runat="server" /></div>
</form>
</body>
</html>

