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
    <ItemTemplate><asp:CheckBox ID="chkInvestigator" runat="server" /><asp:HiddenField ID="hdnUserId" runat="server" /></ItemTemplate>
  </asp:DataList>
  <div>Rbl Lead <asp:RadioButtonList ID="RblLead" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="1">Yes</asp:ListItem><asp:ListItem Value="0" Selected="True">No</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Panel ID="pnlInvestigationEvent" runat="server" /></div>
  <div><asp:HiddenField ID="hdnAddEvent" runat="server" /></div>
  <div><asp:Label ID="Label5" runat="server" /></div>
  <div><asp:Button ID="btnAddEvents" runat="server" Text="Add Events" /></div>
  <div><rad:RadGrid ID="grdInvestigationEvents" runat="server"><MasterTableView><Columns>
    <rad:GridBoundColumn DataField="Event" HeaderText="Event" /><rad:GridBoundColumn DataField="EventStart" HeaderText="Start" />
    <rad:GridBoundColumn DataField="EventEnd" HeaderText="End" /><rad:GridBoundColumn DataField="Minutes" HeaderText="Minutes" />
    <rad:GridBoundColumn DataField="UserName" HeaderText="Investigator" /><rad:GridBoundColumn DataField="Notes" HeaderText="Notes" />
    <rad:GridTemplateColumn><ItemTemplate><asp:LinkButton ID="lnkDeleteEvent" runat="server" CommandName="Delete" Text="Delete" /></ItemTemplate></rad:GridTemplateColumn>
  </Columns></MasterTableView></rad:RadGrid></div>
  <div><asp:Label ID="lblTotalTimespent" runat="server" Text="Total Timespent" /></div>
  <div><asp:Button ID="btnPrintEvent" runat="server" Text="Print Event" /></div>
  <div><asp:Panel ID="pnlInvestigationEventAdd" runat="server" /></div>
  <div><asp:Label ID="Label6" runat="server" /></div>
  <div>EST <zen:ZENMERELDatePicker ID="dtEST" runat="server" /></div>
  <div><asp:Label ID="lblAtEST" runat="server" Text="At EST" /> <zen:ZENMERELNewTimePicker ID="tmEST" runat="server" xDateTextBoxControlID="dtEST" /></div>
  <div><asp:Label ID="Label8" runat="server" /></div>
  <div>EET <zen:ZENMERELDatePicker ID="dtEET" runat="server" /></div>
  <div><asp:Label ID="lblAtEET" runat="server" Text="At EET" /> <zen:ZENMERELNewTimePicker ID="tmEET" runat="server" xDateTextBoxControlID="dtEET" /></div>
  <div><asp:Label ID="Label15" runat="server" /></div>
  <div>Event <zen:ZENMERELDropDown ID="ddEvent" runat="server" TableName="Event" /></div>
  <div><asp:Label ID="Label11" runat="server" /></div>
  <div>Notes <zen:ZENMERELTextBox ID="txtNotes" runat="server" /></div>
  <div><asp:Button ID="btnOkEvents" runat="server" Text="Ok Events" /></div>
  <div><asp:Button ID="btnCancelEvents" runat="server" Text="Cancel Events" /></div>
  <div><asp:Panel ID="PnlCaseReports" runat="server" /></div>
  <div><asp:Label ID="lblReportAssociated" runat="server" Text="Report Associated" /></div>
  <div><rad:RadGrid ID="grdInvestigationReports1" runat="server"><MasterTableView><Columns>
    <rad:GridTemplateColumn HeaderText="Reference"><ItemTemplate><asp:HyperLink ID="hlnkReport1" runat="server" Text='<%# Eval("ReferenceNumber") %>' /></ItemTemplate></rad:GridTemplateColumn>
    <rad:GridBoundColumn DataField="ReportType" HeaderText="Type" /><rad:GridBoundColumn DataField="RecordDate" HeaderText="Date" />
    <rad:GridTemplateColumn><ItemTemplate><asp:LinkButton ID="lnkRemoveCase1" runat="server" CommandName="RemoveCase" Text="Remove" /></ItemTemplate></rad:GridTemplateColumn>
  </Columns></MasterTableView></rad:RadGrid></div>
  <div><asp:DataGrid ID="grdInvestigationReports" runat="server" AutoGenerateColumns="false"><Columns>
    <asp:TemplateColumn><ItemTemplate><asp:CheckBox ID="chkRemoveCase" runat="server" /><asp:HiddenField ID="hdnReportId" runat="server" /></ItemTemplate></asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Reference"><ItemTemplate><asp:HyperLink ID="hlnkReport" runat="server" Text='<%# Eval("ReferenceNumber") %>' /></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="ReportType" HeaderText="Type" /><asp:BoundColumn DataField="RecordDate" HeaderText="Date" />
    <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lnkRemoveCase" runat="server" CommandName="RemoveCase" Text="Remove" /></ItemTemplate></asp:TemplateColumn>
  </Columns></asp:DataGrid></div>
  <div><asp:Button ID="btnAddCase" runat="server" Text="Add Case" /></div>
  <div><asp:Button ID="BtnRemoveCases" runat="server" Text="Btn Remove Cases" /></div>
  <div><asp:Panel ID="pnlSearchCase" runat="server" /></div>
  <div><asp:Label ID="lblSearchReport" runat="server" Text="Search Report" /> <zen:ZENMERELTextBox ID="tbSearchReport" runat="server" /></div>
  <div><asp:Button ID="btnSearch" runat="server" Text="Search" /></div>
  <div><asp:Panel ID="pnlSearchResults" runat="server" /></div>
  <div><rad:RadGrid ID="grdCaseSearch" runat="server"><MasterTableView><Columns>
    <rad:GridBoundColumn DataField="ReferenceNumber" HeaderText="Reference" /><rad:GridBoundColumn DataField="ReportType" HeaderText="Type" />
    <rad:GridBoundColumn DataField="RecordDate" HeaderText="Date" />
    <rad:GridTemplateColumn><ItemTemplate><asp:LinkButton ID="lnkAddCase" runat="server" CommandName="AddCase" Text="Add" /></ItemTemplate></rad:GridTemplateColumn>
  </Columns></MasterTableView></rad:RadGrid></div>
  <div><asp:DataGrid ID="grdIntMatches" runat="server" AutoGenerateColumns="false"><Columns>
    <asp:BoundColumn DataField="ReferenceNumber" HeaderText="Reference in" />
    <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lnkOpenInvestigation" runat="server" CommandName="Open" /></ItemTemplate></asp:TemplateColumn>
  </Columns></asp:DataGrid></div>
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
  <div>Task Users <asp:ListBox ID="lbTaskUsers" runat="server" AutoPostBack="true" /></div>
  <div><asp:Panel ID="pnlTaskInfo" runat="server" /></div>
  <div><asp:Label ID="lblTaskDueDate" runat="server" Text="Task Due Date" /> <zen:ZENMERELDatePicker ID="dpDueDate" runat="server" /></div>
</form>
</body>
</html>

