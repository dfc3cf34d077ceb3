<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="TimeSettings.aspx.vb" Inherits="ZalleVio.TimeSettings" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>TimeSettings</title></head>
<body>
<form id="Form1" runat="server">
  <asp:DropDownList ID="ddlTimeZone" runat="server" />
  <asp:CheckBox ID="cbDaylightSavings" runat="server" />
  <asp:RadioButton ID="rdoAMPM" runat="server" />
  <asp:RadioButton ID="rdoMilitary" runat="server" />
  <asp:Button ID="btnSave" runat="server" />
  <asp:Button ID="btnCancel" runat="server" />
  <asp:Label ID="lblCurrentTime" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
