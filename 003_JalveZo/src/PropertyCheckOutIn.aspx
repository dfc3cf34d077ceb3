<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PropertyCheckOutIn.aspx.vb" Inherits="JalveZo.PropertyCheckOutIn" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Property Check Out In</title></head>
<body>
<script type="text/javascript" src="Javascript/RadWindow.js"></script>
<form id="form1" runat="server">
  <div><asp:MultiView ID="MCheckOutView" runat="server"><asp:View ID="chkOutPanel" runat="server"></asp:View><asp:View ID="chkinPanel" runat="server"></asp:View></asp:MultiView></div>
  <div><asp:Label ID="lblLastCheckInDate" runat="server" /></div>
  <div><asp:Label ID="lblCheckOutDate" runat="server" Text="Check Out Date" /> <zen:ZENMERELDatePicker ID="dtChkOutDate" runat="server" /></div>
  <div><asp:HiddenField ID="hdClientDateTime" runat="server" /></div>
  <div><asp:Label ID="lblChkOutAt" runat="server" Text="Chk Out At" /> <zen:ZENMERELNewTimePicker ID="tmChkOutTime" runat="server" xDateTextBoxControlID="dtChkOutDate" /></div>
  <div><asp:Label ID="lblWhereBeingBrought" runat="server" Text="Where Being Brought" /> <asp:TextBox ID="txtWhereBeingBrought" runat="server" /></div>
  <div><asp:Label ID="lblExpDateTimereturn" runat="server" Text="Exp Date Timereturn" /> <zen:ZENMERELDatePicker ID="dtChkOutExpDate" runat="server" /></div>
  <div><asp:Label ID="LblChkOutExpAt" runat="server" Text="Lbl Chk Out Exp At" /> <zen:ZENMERELNewTimePicker ID="tmChkOutExpDate" runat="server" xDateTextBoxControlID="dtChkOutExpDate" /></div>
  <div><asp:Label ID="lblOfficerChkingOut" runat="server" Text="Officer Chking Out" /> <zen:ZENMERELDropDown ID="ddlChkOutOfficers" runat="server" /></div>
  <div><asp:Label ID="lblOfficerReleasingLabel" runat="server" Text="Officer Releasing Label" /></div>
  <div><asp:Label ID="lblOfficerReleasing" runat="server" /></div>
  <div><asp:Label ID="lblNotes" runat="server" Text="Notes" /> <asp:TextBox ID="txtChkOutNotes" runat="server" /></div>
  <div><asp:Label ID="lblChkoutPurpose" runat="server" Text="Chkout Purpose" /> <zen:ZENMERELDropDown ID="ddlChkOutPurpose" runat="server" /></div>
  <div><asp:Label ID="Label5" runat="server" /></div>
  <div><asp:Label ID="lblLastChkOutDate" runat="server" /></div>
  <div><asp:Label ID="lblChkInDateTime" runat="server" Text="Chk In Date Time" /> <zen:ZENMERELDatePicker ID="dtChkInDate" runat="server" /></div>
  <div><asp:Label ID="lblChkInDateTimeAt" runat="server" Text="Chk In Date Time At" /> <zen:ZENMERELNewTimePicker ID="tmChkInDate" runat="server" xDateTextBoxControlID="dtChkInDate" /></div>
  <div><asp:Label ID="lblPropLocation" runat="server" Text="Prop Location" /> <zen:ZENMERELDropDown ID="ddPropertyLocation" runat="server" /></div>
  <div><asp:Label ID="lblOfficerRetProp" runat="server" Text="Officer Ret Prop" /> <zen:ZENMERELDropDown ID="ddlRetPropOfficers" runat="server" /></div>
  <div><asp:Label ID="lblChkInNotes" runat="server" Text="Chk In Notes" /> <asp:TextBox ID="txtChkInNotes" runat="server" /></div>
  <div><asp:Label ID="lblOfficerChkInLabel" runat="server" Text="Officer Chk In Label" /></div>
  <div><asp:Label ID="lblOfficerChkIn" runat="server" /></div>
  <div><asp:Button ID="btnSave" runat="server" Text="Save" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</form>
</body>
</html>

