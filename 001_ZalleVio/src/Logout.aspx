<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Logout.aspx.vb" Inherits="ZalleVio.Logout" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Logout</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="Label1" runat="server" />
  <jn:ZENMERELBanner ID="BannerPanel" runat="server" />
  <asp:HyperLink ID="HyperLink1" runat="server" />
  <jn:ZENMERELBanner ID="ZENMERELBanner1" runat="server" />
  <asp:Panel ID="Panel1" runat="server" />
</form>
</body>
</html>
