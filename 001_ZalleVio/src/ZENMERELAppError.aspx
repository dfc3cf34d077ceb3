<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELAppError.aspx.vb" Inherits="ZalleVio.ZENMERELAppErr" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>ZENMERELAppError</title></head>
<body>
<form id="Form1" runat="server">
  <jn:ZENMERELBanner ID="ZENMERELBanner1" runat="server" />
  <asp:Panel ID="Panel2" runat="server" />
  <div id="lblMessage" runat="server"></div>
  <asp:Label ID="Label4" runat="server" />
  <asp:TextBox ID="TextBox1" runat="server" />
  <asp:Button ID="Button1" runat="server" />
  <asp:Panel ID="Panel3" runat="server" />
  <asp:Label ID="Label3" runat="server" />
  <div id="Label1" runat="server"></div>
  <asp:TextBox ID="tbErrorMessage" runat="server" />
</form>
</body>
</html>
