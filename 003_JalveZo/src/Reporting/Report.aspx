<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Report.aspx.vb" Inherits="JalveZo.Report" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>Report</title>
</head>
<body>
<form id="form1" runat="server">
  <input type="hidden" id="hdnStopAutoWindowMaximize" runat="server" />
  <input type="hidden" id="hdnXML" runat="server" />
  <iframe id="iframeReport" runat="server" style="width:100%;height:90vh;border:0"></iframe>
  <asp:Image ID="imgLoading" runat="server" Visible="false" />
</form>
</body>
</html>
