<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="logon.aspx.vb" Inherits="JalveZo.logon" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Logon</title></head>
<body>
<form id="form1" runat="server" defaultbutton="btnLogon">
  <p>User name: <asp:TextBox ID="tbUserName" runat="server" MaxLength="20" /></p>
  <p>Password: <asp:TextBox ID="tbPassword" runat="server" TextMode="Password" /></p>
  <asp:HiddenField ID="tbClientDateTime" runat="server" />
  <asp:Button ID="btnLogon" runat="server" Text="Log on" OnClientClick="var d=new Date();document.getElementById('tbClientDateTime').value=(d.getMonth()+1)+'/'+d.getDate()+'/'+d.getFullYear()+' '+d.getHours()+':'+d.getMinutes()+':'+d.getSeconds();" />
  <p><asp:Label ID="lblMessage" runat="server" ForeColor="Red" /></p>
</form>
</body>
</html>
