<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ZENMERELAppError.aspx.vb" Inherits="ZalleVio.ZENMERELAppErr" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>ZENMERELAppError</title></head>
<body>
<form id="Form1" runat="server" action="ZENMERELAppError.aspx">
  <jn:ZENMERELBanner ID="ZENMERELBanner1" runat="server" />
  <div id="lblMessage" runat="server">The application has met an error.</div>
  <asp:Panel ID="Panel2" runat="server">
    <div id="Label1" runat="server">Please tell us what you were doing when the error happened, then send the report.</div>
    <asp:Label ID="Label4" runat="server" Text="What you were doing:" /><br />
    <asp:TextBox ID="TextBox1" runat="server" TextMode="MultiLine" Rows="4" Columns="60" /><br />
    <asp:Button ID="Button1" runat="server" Text="Send error report" /><br />
    <asp:TextBox ID="tbErrorMessage" runat="server" TextMode="MultiLine" Rows="12" Columns="80" ReadOnly="true" />
  </asp:Panel>
  <asp:Panel ID="Panel3" runat="server">
    <asp:Label ID="Label3" runat="server" Text="Thank you. The error report has been sent." />
  </asp:Panel>
</form>
</body>
</html>
