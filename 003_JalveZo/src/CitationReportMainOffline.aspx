<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CitationReportMainOffline.aspx.vb" Inherits="JalveZo.CitationReportMainOffline" MasterPageFile="~/MasterPageOflineReport.master" Title="Citation Report Main Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextboxOffline" Src="~/AutoTypeTextboxOffline.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><asp:Label ID="lblStatus" runat="server" Text="Status" /></div>
  <div>User List <zen:ZENMERELDropDownOffline ID="ddUserList" runat="server" /></div>
  <div>Date Date Of Citation <zen:ZENMERELDatePicker ID="dateDateOfCitation" runat="server" /></div>
  <div>Time Date Of Citation <zen:ZENMERELNewTimePicker ID="timeDateOfCitation" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateDateOfCitation" /></div>
  <div>Citation Number <zen:ZENMERELTextBox ID="tbCitationNumber" runat="server" /></div>
  <div>Date Over Due Date <zen:ZENMERELDatePicker ID="dateOverDueDate" runat="server" /></div>
  <div>Disposition <zen:ZENMERELDropDownOffline ID="ddDisposition" runat="server" /></div>
  <div><asp:Label ID="lblPaidDate" runat="server" Text="Paid Date" /> <zen:ZENMERELDatePicker ID="datePaidDate" runat="server" /></div>
  <div><uc:AutoTypeTextboxOffline ID="Location1" runat="server" /></div>
  <div><uc:AutoTypeTextboxOffline ID="attViolation" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIsWarning" runat="server" Text="Is Warning" /></div>
  <div><asp:Label ID="citationmoneylbl" runat="server" Text="Citationmoneylbl" /></div>
  <div>Permit <zen:ZENMERELTextBox ID="tbPermit" runat="server" /></div>
  <table id="AddressTable" runat="server"><tr><td></td></tr></table>
  <table><tr><td id="AH1" runat="server"></td></tr></table>
  <table><tr><td id="AH2" runat="server"></td></tr></table>
  <table><tr><td id="AH3" runat="server"></td></tr></table>
  <table><tr><td id="AH4" runat="server"></td></tr></table>
  <table><tr><td id="AH5" runat="server"></td></tr></table>
  <table><tr><td id="H1" runat="server"></td></tr></table>
  <div>Street Number <zen:ZENMERELTextBox ID="tbStreetNumber" runat="server" /></div>
  <table><tr><td id="H2" runat="server"></td></tr></table>
  <div>Street Direction <zen:ZENMERELDropDownOffline ID="ddStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbStreetName" runat="server" /></div>
  <table><tr><td id="H3" runat="server"></td></tr></table>
  <div>Street Type <zen:ZENMERELDropDownOffline ID="ddStreetType" runat="server" TableName="StreetType" /></div>
  <table><tr><td id="H4" runat="server"></td></tr></table>
  <div>Apt Suite <zen:ZENMERELTextBox ID="tbAptSuite" runat="server" /></div>
  <div><asp:Label ID="lblError" runat="server" Text="Error" /></div>
</asp:Content>

