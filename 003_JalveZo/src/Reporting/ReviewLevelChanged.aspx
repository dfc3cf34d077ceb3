<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReviewLevelChanged.aspx.vb" Inherits="JalveZo.ReviewLevelChanged" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Review Level Changed</title></head>
<body>
<form id="Form1" runat="server">
  <div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
</form>
</body>
</html>

