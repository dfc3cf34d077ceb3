<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReviewLevelSendToCreator.aspx.vb" Inherits="JalveZo.ReviewLevelSendToCreator" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Review Level Send To Creator</title><link id="Style1" runat="server" rel="stylesheet" type="text/css" href="" /></head>
<body>
<script type="text/javascript" src="Javascript/RadWindow.js"></script>
<form id="form1" runat="server">
  <div><asp:Label ID="lblReason" runat="server" Text="Reason" /> <asp:DropDownList ID="ddReason" runat="server" /></div>
  <div><asp:Label ID="Label3" runat="server" /></div>
  <div>Comments <asp:TextBox ID="txtComments" runat="server" /></div>
  <div><asp:Button ID="btnOK" runat="server" Text="OK" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</form>
</body>
</html>

