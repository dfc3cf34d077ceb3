<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ShowReportsOptions.aspx.vb" Inherits="JalveZo.ShowReportsOptions" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Show Reports Options</title>
<script type="text/javascript">
// Print: the daily event log that btnPrint ran for these officers and dates, kept in the session, from BlankReport.
function OpenReport(users, monthDate, fromDate, toDate, groupId, reportOption) {
  window.open('BlankReport.aspx?fromPage=ShiftInformation.aspx', 'ShiftDailyEventLog');
}
</script></head>
<body>
<form id="form1" runat="server">
  <div><asp:ValidationSummary ID="vsMaster" runat="server" /></div>
  <div><asp:Label ID="lblError" runat="server" /></div>
  <div>Rdl Report Options <asp:RadioButtonList ID="rdlReportOptions" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="1" Selected="True">Option 1</asp:ListItem><asp:ListItem Value="2">Option 2</asp:ListItem><asp:ListItem Value="3">Option 3</asp:ListItem></asp:RadioButtonList></div>
  <table><tr id="trOfficer" runat="server"><td></td></tr></table>
  <div><asp:Label ID="lblOfficer" runat="server" Text="Officer" /> <zen:ZENMERELDropDown ID="ddOfficer" runat="server" /></div>
  <div>Lstbox Officer List <asp:ListBox ID="lstboxOfficerList" runat="server" SelectionMode="Multiple" /></div>
  <table><tr id="trDate" runat="server"><td></td></tr></table>
  <div><rad:RadComboBox ID="ddMonths" runat="server"><Items><rad:RadComboBoxItem Text="January" Value="1" /><rad:RadComboBoxItem Text="February" Value="2" /><rad:RadComboBoxItem Text="March" Value="3" /><rad:RadComboBoxItem Text="April" Value="4" /><rad:RadComboBoxItem Text="May" Value="5" /><rad:RadComboBoxItem Text="June" Value="6" /><rad:RadComboBoxItem Text="July" Value="7" /><rad:RadComboBoxItem Text="August" Value="8" /><rad:RadComboBoxItem Text="September" Value="9" /><rad:RadComboBoxItem Text="October" Value="10" /><rad:RadComboBoxItem Text="November" Value="11" /><rad:RadComboBoxItem Text="December" Value="12" /></Items></rad:RadComboBox></div>
  <div><rad:RadComboBox ID="ddYears" runat="server" /></div>
  <table><tr id="trDateRange" runat="server"><td></td></tr></table>
  <div>Date Range <zen:ZENMERELQuickDateRange ID="qdDateRange" runat="server" /></div>
  <div>Date Range For Monthly Report <zen:ZENMERELQuickDateRange ID="qdDateRangeForMonthlyReport" runat="server" /></div>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</form>
</body>
</html>

