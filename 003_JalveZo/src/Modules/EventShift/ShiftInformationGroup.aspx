<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ShiftInformationGroup.aspx.vb" Inherits="JalveZo.ShiftInformationGroup" MasterPageFile="~/ZENMEREL.Master" Title="Shift Information Group" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="RapidSpell.Web" Namespace="Com.Keyoti.RapidSpell" TagPrefix="RapidSpellWeb" %>
<%@ Register TagPrefix="uc" TagName="ModuleToolBar" Src="~/ModuleToolBarOffline.ascx" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><uc:ModuleToolBar ID="ModuleToolBar1" runat="server" /></div>
  <div><asp:Label ID="lblGroupName" runat="server" /></div>
  <div><asp:Label ID="lblShiftStartTime" runat="server" Text="Shift Start Time" /> <zen:ZENMERELDatePicker ID="dateShiftStartTime" runat="server" /></div>
  <div><asp:Label ID="lblAtShiftStartTime" runat="server" Text="At Shift Start Time" /> <zen:ZENMERELNewTimePicker ID="timeShiftStartTime" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dateShiftStartTime" /></div>
  <div><asp:Label ID="lblShiftEndTime" runat="server" Text="Shift End Time" /> <zen:ZENMERELDatePicker ID="dateShiftEndTime" runat="server" /></div>
  <div><asp:Label ID="lblAtShiftEndTime" runat="server" Text="At Shift End Time" /> <zen:ZENMERELNewTimePicker ID="timeShiftEndTime" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dateShiftEndTime" /></div>
  <div><asp:Label ID="lblNarrative" runat="server" Text="Narrative" /> <zen:ZENMERELTextBox ID="tbNarrative" runat="server" /></div>
  <div><RapidSpellWeb:RapidSpellWebLauncher ID="RapidSpellWebLauncher1" runat="server" TextComponentName="ctl00_ContentMain_tbNarrative_Textbox1" /></div>
</asp:Content>

