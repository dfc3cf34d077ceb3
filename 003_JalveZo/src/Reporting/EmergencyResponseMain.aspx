<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="EmergencyResponseMain.aspx.vb" Inherits="JalveZo.EmergencyResponseMain" MasterPageFile="~/ZENMEREL.Master" Title="Emergency Response" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register Assembly="RapidSpell.Web" Namespace="Com.Keyoti.RapidSpell" TagPrefix="RapidSpellWeb" %>
<%@ Register TagPrefix="uc" TagName="ZENMERELTree" Src="~/Admin/ZENMERELTree.ascx" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <div>Synopsis <zen:ZENMERELTextBox ID="txtEmergencySynopsis" runat="server" TextMode="MultiLine" />
    <RapidSpellWeb:RapidSpellWebLauncher ID="Rapidspellweblauncher3" runat="server" TextComponentName="txtEmergencySynopsis" /></div>
  <div><asp:Label ID="lblNotes" runat="server" Text="Notes" /> <zen:ZENMERELTextBox ID="txtNotes" runat="server" TextMode="MultiLine" />
    <RapidSpellWeb:RapidSpellWebLauncher ID="Rapidspellweblauncher2" runat="server" TextComponentName="txtNotes" /></div>
  <div><asp:Label ID="lblResponseLevel" runat="server" Text="Response Level" />
    <rad:RadAjaxPanel ID="ResponseLevelPanel" runat="server" LoadingPanelID="ResponseLevelAjaxLoadingPanel">
      <zen:ZENMERELDropDown ID="ddlResponseLevel" runat="server" TableName="ResponseLevel" />
      <asp:Image ID="Image4" runat="server" Visible="false" />
      <input type="submit" id="btnAddEditResponseLevel" runat="server" value="Add/Edit" onclick="window.open('../AddEditLookup.aspx?TableName=ResponseLevel');window['ctl00_ContentMain_ResponseLevelPanel'].AjaxRequest('');return false;" />
    </rad:RadAjaxPanel>
    <rad:AjaxLoadingPanel ID="ResponseLevelAjaxLoadingPanel" runat="server" /></div>
  <rad:PageView ID="Pageview2" runat="server">
    <rad:RadAjaxPanel ID="RadAjaxPanel3" runat="server" LoadingPanelID="AjaxLoadingPanel3">
      <asp:Image ID="Image5" runat="server" Visible="false" />
      <asp:Button ID="btnSendGroupMail" runat="server" Text="Send Group Mail" Visible="false" />
    </rad:RadAjaxPanel>
    <rad:AjaxLoadingPanel ID="AjaxLoadingPanel3" runat="server" />
    <div><asp:Label ID="Label1" runat="server" Text="Notifications" /> <asp:Label ID="lblNotification" runat="server" /></div>
    <div><asp:ListBox ID="NotificationListBox" runat="server" Rows="5" /></div>
    <div><asp:Button ID="btnAddNewNotifications" runat="server" Text="Add New" />
      <asp:Button ID="btnDeleteNotification" runat="server" Text="Delete" />
      <asp:Button ID="btnSaveNotification" runat="server" Text="Save Notification" /></div>
    <div><asp:Label ID="lblDepartment" runat="server" Text="Department" /> <zen:ZENMERELTextBox ID="txtDepartment" runat="server" /></div>
    <div><asp:CheckBox ID="cbAgencyCanTransport" runat="server" /> <asp:Label ID="lblAgencyCanTransport" runat="server" Text="Agency can transport" /></div>
    <div><asp:Label ID="lblPhone" runat="server" Text="Phone" /> <zen:ZENMERELTextBox ID="txtPhone" runat="server" /></div>
    <div><asp:Label ID="lblContactInfo" runat="server" Text="Contact Info" /> <zen:ZENMERELTextBox ID="txtContactInfo" runat="server" /></div>
    <div><asp:Label ID="lblContactName" runat="server" Text="Contact Name" /> <zen:ZENMERELTextBox ID="txtContactName" runat="server" />
      <asp:Button ID="btnAddEditContactName" runat="server" Text="..." OnClientClick="return false;" />
      <input type="submit" id="btnRemoveContactName" runat="server" value="Remove" onclick="document.getElementById('ctl00_ContentMain_txtContactName_Textbox1').value='';return false;" />
      <input type="hidden" id="hdntxtContactName" runat="server" />
      <asp:Button ID="btnTemp" runat="server" Text="Temp" style="display:none" /></div>
    <div><asp:Label ID="lblEmail" runat="server" Text="E-mail" /> <zen:ZENMERELTextBox ID="txtEmail" runat="server" />
      <asp:Button ID="btnSendMail" runat="server" Text="Send Mail" /></div>
    <div><asp:Label ID="lblNotifiedDateTime" runat="server" Text="Notified" /> <zen:ZENMERELDatePicker ID="dtDateNotified" runat="server" />
      <asp:Label ID="lblNotifiedAt" runat="server" Text="at" /> <zen:ZENMERELNewTimePicker ID="dtTimeNotified" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dtDateNotified" /></div>
    <div><asp:Label ID="lblNotificationMethod" runat="server" Text="Notification Method" />
      <rad:RadAjaxPanel ID="NotificationMethodPanel" runat="server" LoadingPanelID="NotificationMethodPanelAjaxLoadingPanel">
        <zen:ZENMERELDropDown ID="ddlNotificationMethod" runat="server" TableName="EmergencyNotificationType" />
        <asp:Image ID="Image6" runat="server" Visible="false" />
        <input type="submit" id="btnAddEditEmergencyNotificationType" runat="server" value="Add/Edit" onclick="window.open('../AddEditLookup.aspx?TableName=EmergencyNotificationType');window['ctl00_ContentMain_NotificationMethodPanel'].AjaxRequest('');return false;" />
      </rad:RadAjaxPanel>
      <rad:AjaxLoadingPanel ID="NotificationMethodPanelAjaxLoadingPanel" runat="server" /></div>
    <div><asp:Label ID="lblRespondedDateTime" runat="server" Text="Responded" /> <zen:ZENMERELDatePicker ID="dtDateResponded" runat="server" />
      <asp:Label ID="lblRespondedAt" runat="server" Text="at" /> <zen:ZENMERELNewTimePicker ID="dtTimeResponded" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dtDateResponded" /></div>
    <div><asp:Label ID="lblLocationSentTo" runat="server" Text="Location Sent To" />
      <rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server" LoadingPanelID="Ajaxloadingpanel1">
        <uc:ZENMERELTree ID="ctrlLocationSentTo" runat="server" TableName="location" />
        <asp:Image ID="Image2" runat="server" Visible="false" />
      </rad:RadAjaxPanel>
      <rad:AjaxLoadingPanel ID="Ajaxloadingpanel1" runat="server" /></div>
    <div><asp:Label ID="lblArrivedDateTime" runat="server" Text="Arrived" /> <zen:ZENMERELDatePicker ID="dtDateArrived" runat="server" />
      <asp:Label ID="lblArrivedAt" runat="server" Text="at" /> <zen:ZENMERELNewTimePicker ID="dtTimeArrived" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dtDateArrived" /></div>
    <div><asp:Label ID="lblDepartedDateTime" runat="server" Text="Departed" /> <zen:ZENMERELDatePicker ID="dtDateDeparted" runat="server" />
      <asp:Label ID="lblDepartedAt" runat="server" Text="at" /> <zen:ZENMERELNewTimePicker ID="dtTimeDeparted" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dtDateDeparted" /></div>
    <RapidSpellWeb:RapidSpellWebLauncher ID="RapidSpellWebLauncher1" runat="server" TextComponentName="txtContactInfo" />
  </rad:PageView>
</asp:Content>
