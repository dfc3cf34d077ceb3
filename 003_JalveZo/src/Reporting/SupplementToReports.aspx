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
        <ItemTemplate><div><%# Eval("ReferenceNumber") %> <%# Eval("ReportType") %></div></ItemTemplate>
      </asp:Repeater>
    </div>
  </asp:Panel>
  <div><asp:Button ID="btnClose" runat="server" Text="Close" /></div>
</form>
</body>
</html>
