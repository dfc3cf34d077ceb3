<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="WeekSchedule.aspx.vb" Inherits="JalveZo.WeekSchedule" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register TagPrefix="uc" TagName="ScheduleReportHeader" Src="~/ScheduleReportHeader.ascx" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Week Schedule</title></head>
<body>
<form id="form1" runat="server">
  <div><uc:ScheduleReportHeader ID="ctlReportHeader" runat="server" /></div>
  <div><rad:RadDatePicker ID="dpCurrentDate" runat="server" /></div>
  <div><asp:Button ID="btnPrintReport" runat="server" Text="Print Report" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel1" runat="server" /></div>
  <div><asp:Image ID="Image1" runat="server" /></div>
  <div><rad:RadGrid ID="radgWeekScheduleList" runat="server" /></div>
</form>
</body>
</html>

