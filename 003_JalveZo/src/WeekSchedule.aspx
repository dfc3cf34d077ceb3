<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="WeekSchedule.aspx.vb" Inherits="JalveZo.WeekSchedule" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register TagPrefix="uc" TagName="ScheduleReportHeader" Src="~/ScheduleReportHeader.ascx" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Week Schedule</title></head>
<body>
<form id="form1" runat="server">
  <div><uc:ScheduleReportHeader ID="ctlReportHeader" runat="server" /></div>
  <div><rad:RadDatePicker ID="dpCurrentDate" runat="server" />
    <input type="button" value="Show week" onclick="window['<%= RadAjaxPanel1.ClientID %>'].AjaxRequest('week$$' + document.getElementById('<%= dpCurrentDate.ClientID %>').value);" /></div>
  <div><asp:Button ID="btnPrintReport" runat="server" Text="Print Report" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel1" runat="server" /></div>
  <div><asp:Image ID="Image1" runat="server" /></div>
  <div><rad:RadGrid ID="radgWeekScheduleList" runat="server" AutoGenerateColumns="false" ShowHeader="false">
    <MasterTableView DataKeyNames="ID,is_any_ot"><Columns>
      <rad:GridBoundColumn DataField="Day" HeaderText="Day" />
      <rad:GridBoundColumn DataField="date" HeaderText="Date" />
      <rad:GridBoundColumn DataField="Shift" HeaderText="Shift" />
      <rad:GridBoundColumn DataField="Officer" HeaderText="Officer" />
      <rad:GridBoundColumn DataField="day_type" HeaderText="Day type" />
      <rad:GridTemplateColumn HeaderText="Notes">
        <ItemTemplate><%# Eval("notes") %> <a href="#" onclick="window.open('WeeklyViewNotesPopup.aspx?id=<%# Eval("ID") %>', 'WeeklyViewNotes', 'width=400,height=300'); return false;">Notes</a></ItemTemplate>
        <EditItemTemplate><asp:TextBox ID="tbNotes" runat="server" Text='<%# Eval("notes") %>' /></EditItemTemplate>
      </rad:GridTemplateColumn>
      <rad:GridEditCommandColumn />
    </Columns></MasterTableView>
  </rad:RadGrid></div>
</form>
</body>
</html>

