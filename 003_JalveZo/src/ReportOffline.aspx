<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReportOffline.aspx.vb" Inherits="JalveZo.ReportOffline" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>ReportOffline</title>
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
