<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="LicenseUsage.aspx.vb" Inherits="ZalleVio.LicenseUsage" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>LicenseUsage</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Button ID="btnCreateReport" runat="server" />
  <asp:Label ID="lblMessage" runat="server" />
  <jn:ZENMERELQuickDateRange ID="dtDateRange" runat="server" />
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
  <table><tr><td id="tdGraphLicenseUsage" runat="server"></td></tr></table>
</form>
</body>
</html>
