<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="TreeOffline.aspx.vb" Inherits="JalveZo.TreeOffline" %>
<%@ Register TagPrefix="uc" TagName="ZENMERELTreeOffline" Src="~/ZENMERELTreeOffline.ascx" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>TreeOffline</title>
</head>
<body>
<form id="Form1" runat="server">
  <uc:ZENMERELTreeOffline ID="treeOffline" runat="server" />
</form>
</body>
</html>
