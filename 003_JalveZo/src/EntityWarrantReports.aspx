<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="EntityWarrantReports.aspx.vb" Inherits="JalveZo.EntityWarrantReports" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Entity Warrant Reports</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:Panel ID="ReportSupplementRepeater" runat="server" /></div>
  <div><asp:Label ID="lblSupplementsinReport" runat="server" /></div>
  <div id="supplementrepeaterdiv" runat="server"></div>
  <asp:Repeater ID="SupplementsRepeater" runat="server">
    <ItemTemplate><div><asp:Label ID="td1" runat="server" Text="1" /> <asp:Label ID="td2" runat="server" Text="2" /> <asp:Label ID="td3" runat="server" Text="3" /> <asp:Label ID="td4" runat="server" Text="4" /> <asp:HyperLink ID="Hyperlink1" runat="server" Text="Hyperlink1" /> <asp:HyperLink ID="Hyperlink2" runat="server" Text="Hyperlink2" /></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Button ID="btnClose" runat="server" Text="Close" /></div>
</form>
</body>
</html>

