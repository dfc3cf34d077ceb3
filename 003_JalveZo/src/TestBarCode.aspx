<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="TestBarCode.aspx.vb" Inherits="JalveZo.TestBarCode" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Test Bar Code</title></head>
<body>
<form id="form1" runat="server">
  <div>Text Box1 <asp:TextBox ID="TextBox1" runat="server" /></div>
  <div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
  <div><asp:Image ID="Image1" runat="server" /></div>
  <div>Text Box2 <asp:TextBox ID="TextBox2" runat="server" /></div>
  <div><asp:Button ID="Button2" runat="server" Text="Button2" /></div>
  <div><asp:Image ID="Image2" runat="server" /></div>
</form>
</body>
</html>

