<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Investigation.aspx.vb" Inherits="JalveZo.Investigation" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Investigation</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:Label ID="Label3" runat="server" /></div>
  <div><asp:Label ID="lblUserText" runat="server" Text="User Text" /></div>
  <div><asp:Label ID="lblMakeLead" runat="server" Text="Make Lead" /></div>
  <div>Avail Investigators <asp:ListBox ID="lbAvailInvestigators" runat="server" /></div>
  <div><asp:Button ID="BtnToInvestigation" runat="server" Text="Btn To Investigation" /></div>
  <div><asp:Button ID="btnRemoveInvestigators" runat="server" Text="Remove Investigators" /></div>
  <asp:DataList ID="dlInvestigators" runat="server">
    <ItemTemplate><div></div></ItemTemplate>
  </asp:DataList>
  <div>Rbl Lead <asp:RadioButtonList ID="RblLead" runat="server" /></div>
  <div><asp:Panel ID="pnlInvestigationEvent" runat="server" /></div>
  <div><asp:HiddenField ID="hdnAddEvent" runat="server" /></div>
  <div><asp:Label ID="Label5" runat="server" /></div>
  <div><asp:Button ID="btnAddEvents" runat="server" Text="Add Events" /></div>
  <div><rad:RadGrid ID="grdInvestigationEvents" runat="server" /></div>
  <div><asp:Label ID="lblTotalTimespent" runat="server" Text="Total Timespent" /></div>
  <div><asp:Button ID="btnPrintEvent" runat="server" Text="Print Event" /></div>
  <div><asp:Panel ID="pnlInvestigationEventAdd" runat="server" /></div>
  <div><asp:Label ID="Label6" runat="server" /></div>
  <div>EST <zen:ZENMERELDatePicker ID="dtEST" runat="server" /></div>
  <div><asp:Label ID="lblAtEST" runat="server" Text="At EST" /> <zen:ZENMERELNewTimePicker ID="tmEST" runat="server" /></div>
  <div><asp:Label ID="Label8" runat="server" /></div>
  <div>EET <zen:ZENMERELDatePicker ID="dtEET" runat="server" /></div>
  <div><asp:Label ID="lblAtEET" runat="server" Text="At EET" /> <zen:ZENMERELNewTimePicker ID="tmEET" runat="server" /></div>
  <div><asp:Label ID="Label15" runat="server" /></div>
  <div>Event <zen:ZENMERELDropDown ID="ddEvent" runat="server" TableName="Event" /></div>
  <div><asp:Label ID="Label11" runat="server" /></div>
  <div>Notes <zen:ZENMERELTextBox ID="txtNotes" runat="server" /></div>
  <div><asp:Button ID="btnOkEvents" runat="server" Text="Ok Events" /></div>
  <div><asp:Button ID="btnCancelEvents" runat="server" Text="Cancel Events" /></div>
  <div><asp:Panel ID="PnlCaseReports" runat="server" /></div>
  <div><asp:Label ID="lblReportAssociated" runat="server" Text="Report Associated" /></div>
  <div><rad:RadGrid ID="grdInvestigationReports1" runat="server" /></div>
  <div><asp:DataGrid ID="grdInvestigationReports" runat="server" /></div>
  <div><asp:Button ID="btnAddCase" runat="server" Text="Add Case" /></div>
  <div><asp:Button ID="BtnRemoveCases" runat="server" Text="Btn Remove Cases" /></div>
  <div><asp:Panel ID="pnlSearchCase" runat="server" /></div>
  <div><asp:Label ID="lblSearchReport" runat="server" Text="Search Report" /> <zen:ZENMERELTextBox ID="tbSearchReport" runat="server" /></div>
  <div><asp:Button ID="btnSearch" runat="server" Text="Search" /></div>
  <div><asp:Panel ID="pnlSearchResults" runat="server" /></div>
  <div><rad:RadGrid ID="grdCaseSearch" runat="server" /></div>
  <div><asp:DataGrid ID="grdIntMatches" runat="server" /></div>
  <div><asp:Label ID="lblReportAddMessage" runat="server" Text="Report Add Message" /></div>
  <div><asp:Panel ID="pnlTasks" runat="server" /></div>
  <div><asp:Panel ID="PnlNewTask" runat="server" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
  <div><asp:Panel ID="pnlSelectUser" runat="server" /></div>
  <div><asp:Label ID="lblSearchUser" runat="server" Text="Search User" /> <zen:ZENMERELTextBox ID="tbSearchUser" runat="server" /></div>
  <div><asp:Button ID="BtnSearchUser" runat="server" Text="Btn Search User" /></div>
  <div><asp:Button ID="btnViewTasks" runat="server" Text="View Tasks" /></div>
  <div><asp:Panel ID="pnlResults" runat="server" /></div>
  <div><asp:Label ID="lblSearchResult" runat="server" Text="Search Result" /></div>
  <div>Task Users <asp:ListBox ID="lbTaskUsers" runat="server" /></div>
  <div><asp:Panel ID="pnlTaskInfo" runat="server" /></div>
  <div><asp:Label ID="lblTaskDueDate" runat="server" Text="Task Due Date" /> <zen:ZENMERELDatePicker ID="dpDueDate" runat="server" /></div>
</form>
</body>
</html>

