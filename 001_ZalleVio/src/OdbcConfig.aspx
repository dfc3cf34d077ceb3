<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="OdbcConfig.aspx.vb" Inherits="ZalleVio.OdbcConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>OdbcConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="lblResults" runat="server" />
  <asp:Button ID="btnCancel" runat="server" />
  <asp:Button ID="btnUpdate" runat="server" />
  <asp:Button ID="btnTestConnection" runat="server" />
  <jn:ZENMERELTextBox ID="tbPassword" runat="server" />
  <jn:ZENMERELTextBox ID="tbUserName" runat="server" />
  <jn:ZENMERELTextBox ID="tbDSN" runat="server" />
  <jn:ZENMERELCheckbox ID="cbIsActive" runat="server" />
  <asp:Label ID="lblNotes" runat="server" />
  <asp:Panel ID="pnlQueryConfig" runat="server" />
  <asp:Button ID="btnViewQuery" runat="server" />
  
  <jn:ZENMERELDropDown ID="ddQueryTypes" runat="server" />
</form>
</body>
</html>
