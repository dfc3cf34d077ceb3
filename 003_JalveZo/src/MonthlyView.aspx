<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MonthlyView.aspx.vb" Inherits="JalveZo.MonthlyView" MasterPageFile="~/MasterPageSchedule.Master" Title="Monthly View" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ComponentArt" %>
<%@ Register TagPrefix="uc" TagName="ScheduleReportHeader" Src="~/ScheduleReportHeader.ascx" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <script type="text/javascript">
  // The overtime calendar's requests: "refresh" (OTDetails after a request) and "AddOT$date$name" (RadMenuOT).
  function GetClientSelectedDateValueOT(arg) { window['<%= RadAjaxPanel1.ClientID %>'].AjaxRequest(arg); }
  function AddOTEvent(item) {
    var day = prompt('Date of the overtime event (M/d/yyyy)', ''); if (!day) return;
    var name = prompt('Overtime event', ''); if (!name) return;
    GetClientSelectedDateValueOT('AddOT$' + day + '$' + name);
  }
  </script>
  <div><asp:HiddenField ID="hdnGetSetCurrentDate" runat="server" /></div>
  <div><uc:ScheduleReportHeader ID="ctlReportHeader" runat="server" /></div>
  <div><ComponentArt:TabStrip ID="Tabstrip1" runat="server" AutoPostBackOnSelect="true"><Tabs><ComponentArt:TabStripTab Text="Officers" /><ComponentArt:TabStripTab Text="Department" /><ComponentArt:TabStripTab Text="Overtime" /></Tabs></ComponentArt:TabStrip></div>
  <table><tr><td id="tdHeader" runat="server"></td></tr></table>
  <table><tr id="trMonthlyView" runat="server"><td></td></tr></table>
  <div><asp:Label ID="lblOfficerListLabel" runat="server" Text="Officer List Label" /> <zen:ZENMERELDropDown ID="ddlOfficer" runat="server" AutoPostBack="true" /></div>
  <div><rad:RadCalendar ID="RadCalendarOfficer" runat="server" /></div>
  <div>Rdbtnlst Monthly <asp:RadioButtonList ID="rdbtnlstMonthly" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="0" Selected="True">Schedule</asp:ListItem><asp:ListItem Value="1">Officer date type</asp:ListItem><asp:ListItem Value="2">Department date type</asp:ListItem><asp:ListItem Value="3">Clear officers</asp:ListItem><asp:ListItem Value="4">Overtime</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:RadioButton ID="rdoQuickDate" runat="server" Text="Rdo Quick Date" /></div>
  <table><tr><td id="tdDefaultDate" runat="server"></td></tr></table>
  <div><asp:RadioButton ID="rdoCustomRange" runat="server" Text="Rdo Custom Range" /></div>
  <table><tr><td id="tdCustomRange" runat="server"></td></tr></table>
  <div>Date Range <zen:ZENMERELQuickDateRange ID="qdrDateRange" runat="server" /></div>
  <div>Officer Set Date Type <zen:ZENMERELDropDown ID="ddlOfficerSetDateType" runat="server" /></div>
  <div>Date Type Officer <zen:ZENMERELDropDown ID="ddlDateTypeOfficer" runat="server" /></div>
  <table><tr id="trDateTypeDepartment1" runat="server"><td></td></tr></table>
  <div><asp:Label ID="Label4" runat="server" /></div>
  <div>Date Type Department <zen:ZENMERELDropDown ID="ddlDateTypeDepartment" runat="server" /></div>
  <table><tr id="trDateTypeDepartment2" runat="server"><td></td></tr></table>
  <div><asp:Button ID="btnDateTypeDep" runat="server" Text="Date Type Dep" /></div>
  <table><tr id="trClearOfficers1" runat="server"><td></td></tr></table>
  <div><asp:Label ID="Label5" runat="server" /></div>
  <div>Clear Officers <zen:ZENMERELDropDown ID="ddlClearOfficers" runat="server" /></div>
  <table><tr id="trClearOfficers2" runat="server"><td></td></tr></table>
  <div><asp:Label ID="Label6" runat="server" /></div>
  <div>Rdbtnlst Delete Shifts <asp:RadioButtonList ID="rdbtnlstDeleteShifts" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="0" Selected="True">Delete all shifts</asp:ListItem><asp:ListItem Value="1">Delete future shifts</asp:ListItem></asp:RadioButtonList></div>
  <table><tr id="trClearOfficers3" runat="server"><td></td></tr></table>
  <div><asp:Button ID="btnClearOfficers" runat="server" Text="Clear Officers" /></div>
  <table><tr id="trOTMonthView" runat="server"><td></td></tr></table>
  <div><rad:RadWindowManager ID="RadWindowManager1" runat="server" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
  <table><tr id="trOTOfficer" runat="server"><td></td></tr></table>
  <table><tr><td id="td2" runat="server"></td></tr></table>
  <div>Officer <zen:ZENMERELDropDown ID="ddOfficer" runat="server" AutoPostBack="true" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel2" runat="server" /></div>
  <div><asp:Image ID="Image1" runat="server" /></div>
  <div><rad:RadCalendar ID="RadCalendarOT" runat="server" /></div>
  <div><iframe name="OTDetails" style="width:100%;height:320px;border:0"></iframe></div>
  <div><rad:RadMenu ID="RadMenuOT" runat="server" OnClientItemClicked="AddOTEvent"><Items><rad:RadMenuItem Text="Add overtime event" Value="AddOT" /></Items></rad:RadMenu></div>
</asp:Content>

