<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="WeeklyViewNotesPopup.aspx.vb" Inherits="JalveZo.WeeklyViewNotesPopup" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Weekly View Notes Popup</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:ValidationSummary ID="vsMaster" runat="server" /></div>
  <div><asp:Label ID="lblNotes" runat="server" Text="Notes" /> <zen:ZENMERELTextBox ID="txtAddNotes" runat="server" /></div>
  <div><asp:Button ID="btnOk" runat="server" Text="Ok" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</form>
</body>
</html>

