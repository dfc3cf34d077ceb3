<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="exRptNotFoundReport.aspx.vb" Inherits="JalveZo.UnauthorizedReportAccess" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Unauthorized Report Access</title></head>
<body>
<form id="Form1" runat="server">
  <table id="ImageTitleBar" runat="server"><tr><td></td></tr></table>
  <div><img id="ImageTitle" runat="server" alt="" /></div>
  <p>You are not authorized to open this report.</p>
  <div><asp:Button ID="Button1" runat="server" Text="Close" /></div>
  <asp:DataList ID="dlOriginator" runat="server">
    <ItemTemplate><div><table><tr><td id="CellName" runat="server"></td></tr></table> <table><tr><td id="CellGroup" runat="server"></td></tr></table> <table><tr><td id="CellReportType" runat="server"></td></tr></table> <table><tr><td id="CellReferenceNumber" runat="server"></td></tr></table> <table><tr><td id="CellStatus" runat="server"></td></tr></table></div></ItemTemplate>
  </asp:DataList>
</form>
</body>
</html>

