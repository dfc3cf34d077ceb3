<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Themes.aspx.vb" Inherits="JalveZo.Themes" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Themes</title></head>
<body>
<form id="form1" runat="server">
  <p>The theme is saved. <a href="frameleft.aspx" target="_top">Show it</a></p>
</form>
</body>
</html>
