<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ShiftInformationSingleOffline.aspx.vb" Inherits="JalveZo.ShiftInformationSingleOffline" MasterPageFile="~/MasterPageModuleOffline.Master" Title="Shift Information Single Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register TagPrefix="uc" TagName="ModuleToolBarOffline" Src="~/ModuleToolBarOffline.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><uc:ModuleToolBarOffline ID="ModuleToolBar1" runat="server" /></div>
  <div><asp:Label ID="lblGroupName" runat="server" /></div>
  <div><asp:Label ID="lblUserName" runat="server" /></div>
  <div><asp:Label ID="lblRecordDate" runat="server" /></div>
  <div><asp:Label ID="lblShiftDesc" runat="server" /></div>
  <div>Shift Selection <asp:DropDownList ID="ddlShiftSelection" runat="server" /></div>
  <div><asp:Label ID="lblShiftStartTime" runat="server" Text="Shift Start Time" /></div>
  <div>Shft St <zen:ZENMERELDatePicker ID="dtShftSt" runat="server" /></div>
  <div><asp:Label ID="lblAtShftSt" runat="server" Text="At Shft St" /> <zen:ZENMERELNewTimePicker ID="tmShftSt" runat="server" xDateTextBoxControlID="dtShftSt" /></div>
  <div><asp:Label ID="lblShiftEndTime" runat="server" Text="Shift End Time" /> <zen:ZENMERELDatePicker ID="dtShftEnd" runat="server" /></div>
  <div><asp:Label ID="lblAtShftEnd" runat="server" Text="At Shft End" /> <zen:ZENMERELNewTimePicker ID="tmShftEnd" runat="server" xDateTextBoxControlID="dtShftEnd" /></div>
  <div><asp:Label ID="lblStartingMiles" runat="server" Text="Starting Miles" /> <zen:ZENMERELTextBox ID="tbStartingMiles" runat="server" /></div>
  <div><asp:Label ID="lblEndingMiles" runat="server" Text="Ending Miles" /> <zen:ZENMERELTextBox ID="tbEndingMiles" runat="server" /></div>
  <div><asp:Label ID="lblNarrative" runat="server" Text="Narrative" /> <zen:ZENMERELTextBox ID="tbNarrative" runat="server" /></div>
  <div><asp:Label ID="lblAdditionalInfo" runat="server" Text="Additional Info" /></div>
  <asp:DataList ID="dlQuestions" runat="server">
    <ItemTemplate>
      <span runat="server"></span>
      <asp:PlaceHolder runat="server" />
    </ItemTemplate>
  </asp:DataList>
  <asp:Repeater ID="DailyEventRepeater" runat="server">
    <ItemTemplate><div></div></ItemTemplate>
  </asp:Repeater>
</asp:Content>

