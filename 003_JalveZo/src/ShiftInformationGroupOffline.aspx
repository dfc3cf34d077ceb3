<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ShiftInformationGroupOffline.aspx.vb" Inherits="JalveZo.ShiftInformationGroupOffline" MasterPageFile="~/MasterPageModuleOffline.Master" Title="Shift Information Group Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register TagPrefix="uc" TagName="ModuleToolBarOffline" Src="~/ModuleToolBarOffline.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><uc:ModuleToolBarOffline ID="ModuleToolBar1" runat="server" /></div>
  <div><asp:Label ID="lblGroupName" runat="server" /></div>
  <div><asp:Label ID="lblShiftStartTime" runat="server" Text="Shift Start Time" /> <zen:ZENMERELDatePicker ID="dateShiftStartTime" runat="server" /></div>
  <div><asp:Label ID="lblAtShiftStartTime" runat="server" Text="At Shift Start Time" /> <zen:ZENMERELNewTimePicker ID="timeShiftStartTime" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateShiftStartTime" /></div>
  <div><asp:Label ID="lblShiftEndTime" runat="server" Text="Shift End Time" /> <zen:ZENMERELDatePicker ID="dateShiftEndTime" runat="server" /></div>
  <div><asp:Label ID="lblAtShiftEndTime" runat="server" Text="At Shift End Time" /> <zen:ZENMERELNewTimePicker ID="timeShiftEndTime" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateShiftEndTime" /></div>
  <div><asp:Label ID="lblNarrative" runat="server" Text="Narrative" /> <zen:ZENMERELTextBox ID="tbNarrative" runat="server" /></div>
</asp:Content>

