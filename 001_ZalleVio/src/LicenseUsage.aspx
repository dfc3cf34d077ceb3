<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="LicenseUsage.aspx.vb" Inherits="ZalleVio.LicenseUsage" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="WebFormTemplate.ascx" TagName="WebFormTemplate" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Licence usage</title></head>
<body>
<form id="Form1" runat="server">
  <zv:WebFormTemplate ID="WebFormTemplate1" runat="server" />
  <h3>Licence usage</h3>
  <jn:ZENMERELQuickDateRange ID="dtDateRange" runat="server" />
  <asp:Button ID="btnCreateReport" runat="server" Text="Create report" />
  <asp:Label ID="lblMessage" runat="server" ForeColor="Red" />
  <table><tr><td id="tdGraphLicenseUsage" runat="server"></td></tr></table>
</form>
</body>
</html>
