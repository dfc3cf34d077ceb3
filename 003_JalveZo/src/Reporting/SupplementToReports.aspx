<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="SupplementToReports.ascx.vb" Inherits="JalveZo.SupplementToReports" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Supplement To Reports</title></head>
<body>
<form id="form1" runat="server">
  <asp:Panel ID="ReportSupplementRepeater" runat="server">
    <div><asp:Label ID="lblSupplementsinReport" runat="server" Text="This report is a supplement to:" /></div>
    <div id="supplementrepeaterdiv" runat="server">
      <asp:Repeater ID="SupplementsRepeater" runat="server">
        <HeaderTemplate><table></HeaderTemplate>
        <ItemTemplate><tr><td id="td1" runat="server"></td><td id="td3" runat="server"></td><td><asp:HyperLink ID="Hyperlink2" runat="server" /></td></tr></ItemTemplate>
        <AlternatingItemTemplate><tr><td id="td2" runat="server"></td><td id="td4" runat="server"></td><td><asp:HyperLink ID="Hyperlink1" runat="server" /></td></tr></AlternatingItemTemplate>
        <FooterTemplate></table></FooterTemplate>
      </asp:Repeater>
    </div>
  </asp:Panel>
  <div><asp:Button ID="btnClose" runat="server" Text="Close" /></div>
</form>
</body>
</html>
