<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="User.aspx.vb" Inherits="ZalleVio.User" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>User</title></head>
<body>
<form id="Form1" runat="server">
  <jn:ZENMERELBanner ID="ZENMERELBanner2" runat="server" />
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Panel ID="MenuPanel" runat="server" />
  <asp:Label ID="WelcomeLabel" runat="server" />
  <jn:CESIvistazo ID="CESIvistazo1" runat="server" />
  <jn:ZENMERELTextBox ID="tbSearchUsername" runat="server" />
  <asp:Label ID="lblWizardTitle" runat="server" />
  <asp:Repeater ID="SearchResultRepeater" runat="server" />
  <asp:Label ID="lblNoResults" runat="server" />
  <asp:Label ID="lblSelectAUser" runat="server" />
  <asp:Panel ID="SearchResultsStatusPanel" runat="server" />
  <asp:Button ID="btnClearFields" runat="server" />
  <asp:Button ID="btnSearch" runat="server" />
  <asp:Panel ID="SearchUserPanel" runat="server" />
  <asp:Button ID="BtnAddUser" runat="server" />
  <asp:Panel ID="UserInputPanel" runat="server" />
  <jn:ZENMERELTextBox ID="tbFirstName" runat="server" />
  <jn:ZENMERELTextBox ID="tbMiddleName" runat="server" />
  <jn:ZENMERELTextBox ID="tbLastName" runat="server" />
  <jn:ZENMERELTextBox ID="tbCitationName" runat="server" />
  <jn:ZENMERELTextBox ID="tbUserName" runat="server" />
  <jn:ZENMERELTextBox ID="tbPassword" runat="server" />
  <jn:ZENMERELTextBox ID="tbEmployeeID" runat="server" />
  <jn:ZENMERELTextBox ID="tbHomePhone" runat="server" />
  <jn:ZENMERELTextBox ID="tbCellPhoneNumber" runat="server" />
  <jn:ZENMERELTextBox ID="tbEmergencyContactName" runat="server" />
  <jn:ZENMERELTextBox ID="tbEmergencyNumber" runat="server" />
  <jn:ZENMERELTextBox ID="tbRank" runat="server" />
  <jn:ZENMERELTextBox ID="tbNote" runat="server" />
  <jn:ZENMERELCheckbox ID="cbJuvenileRestricted" runat="server" />
  <jn:ZENMERELDropDown ID="ddCompany" runat="server" />
</form>
</body>
</html>
