<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ShowReportsOptions.aspx.vb" Inherits="JalveZo.ShowReportsOptions" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Show Reports Options</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:ValidationSummary ID="vsMaster" runat="server" /></div>
  <div><asp:Label ID="lblError" runat="server" /></div>
  <div>Rdl Report Options <asp:RadioButtonList ID="rdlReportOptions" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="1" Selected="True">Option 1</asp:ListItem><asp:ListItem Value="2">Option 2</asp:ListItem><asp:ListItem Value="3">Option 3</asp:ListItem></asp:RadioButtonList></div>
  <table><tr id="trOfficer" runat="server"><td></td></tr></table>
  <div><asp:Label ID="lblOfficer" runat="server" Text="Officer" /> <zen:ZENMERELDropDown ID="ddOfficer" runat="server" /></div>
  <div>Lstbox Officer List <asp:ListBox ID="lstboxOfficerList" runat="server" /></div>
  <table><tr id="trDate" runat="server"><td></td></tr></table>
  <div><rad:RadComboBox ID="ddMonths" runat="server" /></div>
  <div><rad:RadComboBox ID="ddYears" runat="server" /></div>
  <table><tr id="trDateRange" runat="server"><td></td></tr></table>
  <div>Date Range <zen:ZENMERELQuickDateRange ID="qdDateRange" runat="server" /></div>
  <div>Date Range For Monthly Report <zen:ZENMERELQuickDateRange ID="qdDateRangeForMonthlyReport" runat="server" /></div>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</form>
</body>
</html>

