<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ScheduleReportHeader.ascx.vb" Inherits="JalveZo.ScheduleReportHeader" %>
<%@ Register TagPrefix="uc" TagName="DayTypesLegend" Src="~/DayTypesLegend.ascx" %>
<div><asp:Label ID="lblGroup" runat="server" Text="Group" /></div>
<div><asp:Label ID="lblGroupName" runat="server" /></div>
<div><asp:Label ID="lblUser" runat="server" Text="User" /></div>
<div><asp:Label ID="lblUserName" runat="server" /></div>
<div><uc:DayTypesLegend ID="ctlDayTypesLegend" runat="server" /></div>

