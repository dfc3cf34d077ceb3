<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupChoose.aspx.vb" Inherits="ZalleVio.GroupChoose" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GroupChoose</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="Title" runat="server" />
  <asp:DataList ID="dl_List" runat="server" />
</form>
</body>
</html>
