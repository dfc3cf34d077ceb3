<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MiscellaneousConfigs.aspx.vb" Inherits="ZalleVio.MiscellaneousConfigs" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>MiscellaneousConfigs</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="Title" runat="server" />
  <jn:CESIvistazo ID="ZENMERELVistazo1" runat="server" />
  <asp:DataList ID="ReportResultRepeater" runat="server" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
</form>
</body>
</html>
