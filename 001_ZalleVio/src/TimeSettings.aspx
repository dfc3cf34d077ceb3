<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="TimeSettings.aspx.vb" Inherits="ZalleVio.TimeSettings" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Time settings</title></head>
<body>
<form id="Form1" runat="server">
  <b>Time settings</b>
  <table>
    <tr><td>Time zone</td><td><asp:DropDownList ID="ddlTimeZone" runat="server" /></td></tr>
    <tr><td>Daylight saving</td><td><asp:CheckBox ID="cbDaylightSavings" runat="server" /></td></tr>
    <tr><td>Time format</td><td><asp:RadioButton ID="rdoAMPM" runat="server" GroupName="TimeMode" Text="AM/PM" />
      <asp:RadioButton ID="rdoMilitary" runat="server" GroupName="TimeMode" Text="Military" /></td></tr>
  </table>
  <asp:Button ID="btnSave" runat="server" Text="Save" /> <asp:Button ID="btnCancel" runat="server" Text="Cancel" />
  <p><asp:Label ID="lblCurrentTime" runat="server" /></p>
</form>
</body>
</html>
