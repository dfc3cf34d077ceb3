<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CitationStatuteConfig.aspx.vb" Inherits="ZalleVio.CitationStatuteConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>CitationStatuteConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:DataList ID="rptrStatutes" runat="server" />
  <asp:Label ID="lblCurrentStatutes" runat="server" />
  <asp:Panel ID="pnlStatutes" runat="server" />
  <asp:CustomValidator ID="CustomValidator1" runat="server" />
  <asp:Button ID="btnAddStatute" runat="server" />
  <jn:ZENMERELTextBox ID="tbFineAmount" runat="server" />
  <jn:ZENMERELTextBox ID="tbStatuteDescription" runat="server" />
  <jn:ZENMERELTextBox ID="tbStatuteTitle" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
  <asp:Label ID="Title" runat="server" />
  <asp:Label ID="Label1" runat="server" />
</form>
</body>
</html>
