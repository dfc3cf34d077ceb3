<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="User.aspx.vb" Inherits="ZalleVio.User" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Users</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server"><jn:ZENMERELBanner ID="ZENMERELBanner2" runat="server" /></asp:Panel>
  <asp:Panel ID="MenuPanel" runat="server"><asp:Label ID="WelcomeLabel" runat="server" /></asp:Panel>
  <asp:Label ID="lblWizardTitle" runat="server" Text="Users" Font-Bold="true" />
  <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
  <asp:Panel ID="SearchUserPanel" runat="server">
    User name <jn:ZENMERELTextBox ID="tbSearchUsername" runat="server" />
    <asp:Button ID="btnSearch" runat="server" Text="Search" CausesValidation="false" />
    <asp:Button ID="btnClearFields" runat="server" Text="Clear" CausesValidation="false" />
    <asp:Button ID="BtnAddUser" runat="server" Text="Add user" CausesValidation="false" />
    <a href="User.aspx?userid=0">New user</a>
  </asp:Panel>
  <asp:Panel ID="SearchResultsStatusPanel" runat="server">
    <asp:Label ID="lblSelectAUser" runat="server" Text="Select a user:" />
    <asp:Label ID="lblNoResults" runat="server" Text="No users found." />
    <asp:Repeater ID="SearchResultRepeater" runat="server">
      <ItemTemplate><div><asp:LinkButton ID="lnkUser" runat="server" CausesValidation="false" CommandName="select" CommandArgument='<%# Eval("pk_User") %>' Text='<%# Eval("User") %>' /> <%# Eval("FirstName") %> <%# Eval("LastName") %></div></ItemTemplate>
    </asp:Repeater>
  </asp:Panel>
  <asp:Panel ID="UserInputPanel" runat="server">
    <jn:CESIvistazo ID="CESIvistazo1" runat="server" />
    <table>
      <tr><td>First name</td><td><jn:ZENMERELTextBox ID="tbFirstName" runat="server" /></td></tr>
      <tr><td>Middle name</td><td><jn:ZENMERELTextBox ID="tbMiddleName" runat="server" /></td></tr>
      <tr><td>Last name</td><td><jn:ZENMERELTextBox ID="tbLastName" runat="server" /></td></tr>
      <tr><td>Citation name</td><td><jn:ZENMERELTextBox ID="tbCitationName" runat="server" /></td></tr>
      <tr><td>User name</td><td><jn:ZENMERELTextBox ID="tbUserName" runat="server" IsRequired="true" /></td></tr>
      <tr><td>Password</td><td><jn:ZENMERELTextBox ID="tbPassword" runat="server" TextMode="Password" /></td></tr>
      <tr><td>Employee ID</td><td><jn:ZENMERELTextBox ID="tbEmployeeID" runat="server" /></td></tr>
      <tr><td>Home phone</td><td><jn:ZENMERELTextBox ID="tbHomePhone" runat="server" /></td></tr>
      <tr><td>Cell phone</td><td><jn:ZENMERELTextBox ID="tbCellPhoneNumber" runat="server" /></td></tr>
      <tr><td>Emergency contact</td><td><jn:ZENMERELTextBox ID="tbEmergencyContactName" runat="server" /></td></tr>
      <tr><td>Emergency number</td><td><jn:ZENMERELTextBox ID="tbEmergencyNumber" runat="server" /></td></tr>
      <tr><td>Rank</td><td><jn:ZENMERELTextBox ID="tbRank" runat="server" /></td></tr>
      <tr><td>Note</td><td><jn:ZENMERELTextBox ID="tbNote" runat="server" /></td></tr>
      <tr><td>Company</td><td><jn:ZENMERELDropDown ID="ddCompany" runat="server" /></td></tr>
      <tr><td>Juvenile restricted</td><td><jn:ZENMERELCheckbox ID="cbJuvenileRestricted" runat="server" /></td></tr>
    </table>
  </asp:Panel>
</form>
</body>
</html>
