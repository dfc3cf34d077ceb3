<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="exRptNotFound.aspx.vb" Inherits="JalveZo.UnauthorizedOLRModuleAccess" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Unauthorized OLRModule Access</title></head>
<body>
<form id="Form1" runat="server">
  <table id="ImageTitleBar" runat="server"><tr><td></td></tr></table>
  <div><img id="ImageTitle" runat="server" alt="" /></div>
  <div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
  <asp:DataList ID="dlOriginator" runat="server">
    <ItemTemplate><div></div></ItemTemplate>
  </asp:DataList>
</form>
</body>
</html>

