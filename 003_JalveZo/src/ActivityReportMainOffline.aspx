<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ActivityReportMainOffline.aspx.vb" Inherits="JalveZo.ActivityReportMainOffline" MasterPageFile="~/MasterPageOflineReport.master" Title="Activity Report Main Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextboxOffline" Src="~/AutoTypeTextboxOffline.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div>Case Number <zen:ZENMERELTextBox ID="tbCaseNumber" runat="server" /></div>
  <div><asp:Label ID="lblActivityOccurred" runat="server" Text="Activity Occurred" /></div>
  <div>Date Report <zen:ZENMERELDatePicker ID="dateReport" runat="server" /></div>
  <div>Time Report <zen:ZENMERELNewTimePicker ID="timeReport" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateReport" /></div>
  <div><asp:Label ID="lblReportDisposition" runat="server" Text="Report Disposition" /> <zen:ZENMERELDropDownOffline ID="ddDisposition" runat="server" /></div>
  <div><asp:Label ID="lblActivityType" runat="server" Text="Activity Type" /> <zen:ZENMERELDropDownOffline ID="ddActivityType" runat="server" TableName="ActivityType" /></div>
  <div><asp:Label ID="lblLocation" runat="server" Text="Location" /></div>
  <div><uc:AutoTypeTextboxOffline ID="Location1" runat="server" /></div>
  <div><asp:Label ID="lblSpecificLocation" runat="server" Text="Specific Location" /></div>
  <table id="AddressTable" runat="server"><tr><td></td></tr></table>
  <table><tr><td id="AH1" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetNumber" runat="server" Text="Street Number" /></div>
  <table><tr><td id="AH2" runat="server"></td></tr></table>
  <div><asp:Label ID="lblDirection" runat="server" Text="Direction" /></div>
  <table><tr><td id="AH3" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetName" runat="server" Text="Street Name" /></div>
  <table><tr><td id="AH4" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetType" runat="server" Text="Street Type" /></div>
  <table><tr><td id="AH5" runat="server"></td></tr></table>
  <div><asp:Label ID="lblApt" runat="server" Text="Apt" /></div>
  <table><tr><td id="H1" runat="server"></td></tr></table>
  <div>Street Number <zen:ZENMERELTextBox ID="tbStreetNumber" runat="server" /></div>
  <table><tr><td id="H2" runat="server"></td></tr></table>
  <div>Street Direction <zen:ZENMERELDropDownOffline ID="ddStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbStreetName" runat="server" /></div>
  <table><tr><td id="H3" runat="server"></td></tr></table>
  <div>Street Type <zen:ZENMERELDropDownOffline ID="ddStreetType" runat="server" TableName="StreetType" /></div>
  <table><tr><td id="H4" runat="server"></td></tr></table>
  <div>Apt Ste <zen:ZENMERELTextBox ID="tbAptSte" runat="server" /></div>
</asp:Content>

