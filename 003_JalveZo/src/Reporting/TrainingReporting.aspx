<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="TrainingReporting.aspx.vb" Inherits="JalveZo.TrainingReporting" MasterPageFile="~/ZENMEREL.Master" Title="Training Reporting" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div><asp:Label ID="lbl_UserName" runat="server" /></div>
  <div><asp:Label ID="lblMessage" runat="server" Text="Message" /></div>
  <div><asp:Label ID="lblError" runat="server" Text="Error" /></div>
  <div><asp:Label ID="lblQuickDates" runat="server" Text="Quick Dates" /></div>
  <div><asp:RadioButton ID="rdoQuickDate" runat="server" GroupName="DateChoice" Text="Rdo Quick Date" /></div>
  <div>Quick Date <zen:ZENMERELQuickDate ID="qdQuickDate" runat="server" /></div>
  <div><asp:RadioButton ID="rdoCustomRange" runat="server" GroupName="DateChoice" AutoPostBack="true" Text="Rdo Custom Range" /></div>
  <div>Date Range <zen:ZENMERELQuickDateRange ID="qdrDateRange" runat="server" /></div>
  <div><asp:Label ID="lblOfficer" runat="server" Text="Officer" /> <zen:ZENMERELDropDown ID="ddOfficerQuery" runat="server" TableName="OfficerQuery" /></div>
  <div>Group Select <asp:RadioButtonList ID="rbl_GroupSelect" runat="server" AutoPostBack="true" RepeatDirection="Horizontal"><asp:ListItem Value="all" Selected="True">All my groups</asp:ListItem><asp:ListItem Value="select">Select a group</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Panel ID="pnl_Groups" runat="server" /></div>
  <div><asp:Label ID="lblGroup" runat="server" Text="Group" /> <zen:ZENMERELDropDown ID="ddGroups" runat="server" /></div>
  <div><asp:Label ID="lblReportDescription" runat="server" Text="Report Description" /> <zen:ZENMERELTextBox ID="tbReportDescription" runat="server" /></div>
  <div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</asp:Content>

