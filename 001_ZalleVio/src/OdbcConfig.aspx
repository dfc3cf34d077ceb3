<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="OdbcConfig.aspx.vb" Inherits="ZalleVio.OdbcConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>OdbcConfig</title></head>
<body>
<form id="Form1" runat="server">
  Query <jn:ZENMERELDropDown ID="ddQueryTypes" runat="server" />
  <asp:Button ID="btnViewQuery" runat="server" Text="View" />
  <asp:Panel ID="pnlQueryConfig" runat="server" Visible="false">
    <p><asp:Label ID="lblNotes" runat="server" /></p>
    Data source (DSN) <jn:ZENMERELTextBox ID="tbDSN" runat="server" />
    User <jn:ZENMERELTextBox ID="tbUserName" runat="server" />
    Password <jn:ZENMERELTextBox ID="tbPassword" runat="server" />
    <jn:ZENMERELCheckbox ID="cbIsActive" runat="server" Text="Active" />
    <asp:Button ID="btnTestConnection" runat="server" Text="Test connection" />
    <asp:Button ID="btnUpdate" runat="server" Text="Save" />
    <asp:Button ID="btnCancel" runat="server" Text="Cancel" />
    <asp:Label ID="lblResults" runat="server" />
  </asp:Panel>
</form>
</body>
</html>
