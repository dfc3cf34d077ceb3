<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="UserDailyEventPrint.aspx.vb" Inherits="JalveZo.UserDailyEventPrint" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="DataDynamics.ActiveReports" Namespace="DataDynamics.ActiveReports.Web" TagPrefix="ActiveReportsWeb" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>User Daily Event Print</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:Label ID="lbl_UserName" runat="server" /></div>
  <div>Dateselection <asp:RadioButtonList ID="rbl_dateselection" runat="server" AutoPostBack="true" RepeatDirection="Horizontal"><asp:ListItem Value="today" Selected="True">Today</asp:ListItem><asp:ListItem Value="range">Date range</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Panel ID="pnl_dates" runat="server" /></div>
  <div><asp:Label ID="Label3" runat="server" /></div>
  <div>Dtp Fromdate <zen:ZENMERELDateTimePicker ID="dtp_Fromdate" runat="server" /></div>
  <div><asp:Label ID="Label4" runat="server" /></div>
  <div>Dtp To Date <zen:ZENMERELDateTimePicker ID="dtp_ToDate" runat="server" /></div>
  <div>Group Select <asp:RadioButtonList ID="rbl_GroupSelect" runat="server" AutoPostBack="true" RepeatDirection="Horizontal"><asp:ListItem Value="all" Selected="True">All my groups</asp:ListItem><asp:ListItem Value="select">Select a group</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Panel ID="pnl_Groups" runat="server" /></div>
  <div>Groups <zen:ZENMERELDropDown ID="ddGroups" runat="server" /></div>
  <div>Radio Button List1 <asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="pdf" Selected="True">PDF</asp:ListItem><asp:ListItem Value="html">HTML</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><ActiveReportsWeb:WebViewer ID="WebViewer1" runat="server" /></div>
</form>
</body>
</html>

