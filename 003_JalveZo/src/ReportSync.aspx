<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReportSync.aspx.vb" Inherits="JalveZo.ReportSync" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>Report Sync</title>
  <link id="Style1" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
  <asp:HiddenField ID="hdnFilesToDeleteList" runat="server" />
  <asp:HiddenField ID="hdnModuleFilesToDeleteList" runat="server" />
  <asp:Button ID="Button1" runat="server" Text="Submit" />
  <asp:Button ID="Button2" runat="server" Text="Delete" />
  <asp:Button ID="btnDeleteModule" runat="server" Text="Delete Module" />
  <asp:Button ID="btnModuleDelete" runat="server" Text="Module Delete" />
  <asp:Image ID="imgLoading" runat="server" Visible="false" />
</form>
</body>
</html>
