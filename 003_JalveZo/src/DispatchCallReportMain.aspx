<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="DispatchCallReportMain.aspx.vb" Inherits="JalveZo.DispatchCallReportMain" MasterPageFile="~/MasterPageReport.Master" Title="Dispatch Call Report Main" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register TagPrefix="uc" TagName="ZENMERELTree" Src="~/Admin/ZENMERELTree.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><asp:Label ID="lbl_Recorder" runat="server" /></div>
  <div><asp:Label ID="lbl_RecordDate" runat="server" /></div>
  <div><asp:Label ID="lbl_InternalTracking" runat="server" /></div>
  <div><asp:Label ID="lblReportedDate" runat="server" Text="Reported Date" /> <zen:ZENMERELDatePicker ID="dtReported" runat="server" /></div>
  <div>Tm Reported <zen:ZENMERELNewTimePicker ID="tmReported" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtReported" /></div>
  <div><asp:Label ID="lblLocation" runat="server" Text="Location" /></div>
  <div><uc:ZENMERELTree ID="Location1" runat="server" /></div>
</asp:Content>

