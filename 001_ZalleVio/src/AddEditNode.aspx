<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AddEditNode.aspx.vb" Inherits="ZalleVio.AddEditNode" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>AddEditNode</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="lblMsg" runat="server" />
  <asp:Label ID="Label1" runat="server" />
  <asp:Label ID="Label2" runat="server" />
  <jn:ZENMERELTextBox ID="tbNode" runat="server" />
  <jn:ZENMERELTextBox ID="tbAbr" runat="server" />
  <asp:Button ID="btnCancel" runat="server" />
  <asp:Button ID="btnFinish" runat="server" />
  <jn:ZENMERELTextBox ID="tbValue" runat="server" />
  <asp:Button ID="btnFinishAdd" runat="server" />
  <jn:ZENMERELTextBox ID="tbAddRoot" runat="server" />
  <jn:ZENMERELTextBox ID="tbAddAnother" runat="server" />
  <jn:ZENMERELTextBox ID="tbFineAmount" runat="server" />
  <jn:ZENMERELTextBox ID="tbDescription" runat="server" />
  <asp:Label ID="lblFineAmount" runat="server" />
  <asp:Label ID="lblDescription" runat="server" />
  <asp:HiddenField ID="hdnOptions" runat="server" />
</form>
</body>
</html>
