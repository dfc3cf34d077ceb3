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
    <HeaderTemplate><table></HeaderTemplate>
    <ItemTemplate><tr><td id="td1" runat="server"></td><td id="td3" runat="server"></td><td><asp:HyperLink ID="Hyperlink2" runat="server" /></td></tr></ItemTemplate>
    <AlternatingItemTemplate><tr><td id="td2" runat="server"></td><td id="td4" runat="server"></td><td><asp:HyperLink ID="Hyperlink1" runat="server" /></td></tr></AlternatingItemTemplate>
    <FooterTemplate></table></FooterTemplate>
  </asp:Repeater>
  <div><asp:Button ID="btnClose" runat="server" Text="Close" /></div>
</form>
</body>
</html>

