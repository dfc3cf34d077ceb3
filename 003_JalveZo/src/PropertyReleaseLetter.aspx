<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PropertyReleaseLetter.aspx.vb" Inherits="JalveZo.PropertyReleaseLetter" %>
<%@ Register Assembly="DataDynamics.ActiveReports" Namespace="DataDynamics.ActiveReports.Web" TagPrefix="ActiveReportsWeb" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Property Release Letter</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:Panel ID="inputpanel" runat="server" /></div>
  <div><asp:Label ID="lblMessage" runat="server" Text="Message" /> <asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="True" Selected="True">With letterhead</asp:ListItem><asp:ListItem Value="False">Without letterhead</asp:ListItem></asp:RadioButtonList></div>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><ActiveReportsWeb:WebViewer ID="WebViewer1" runat="server" /></div>
</form>
</body>
</html>

