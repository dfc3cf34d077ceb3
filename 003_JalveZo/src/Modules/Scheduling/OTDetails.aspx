<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="OTDetails.aspx.vb" Inherits="JalveZo.OTDetails" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>OTDetails</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:Panel ID="pnlCreateOT" runat="server" /></div>
  <div><asp:Label ID="lblStartTime" runat="server" /></div>
  <div><asp:Label ID="lblEndTime" runat="server" /></div>
  <div><asp:Label ID="lblOTType" runat="server" /></div>
  <div><asp:Label ID="lblOfficersRequired" runat="server" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
  <div><asp:Label ID="lblLocation" runat="server" /></div>
  <div><asp:Label ID="lblNotes" runat="server" Text="Notes" /></div>
  <div><asp:Label ID="lblNotesValue" runat="server" /></div>
  <div><asp:Label ID="lblScheduledBy" runat="server" Text="Scheduled By" /></div>
  <div><asp:Label ID="lblScheduledByValue" runat="server" /></div>
  <div><asp:Label ID="Label2" runat="server" /></div>
  <div><asp:Label ID="lblRequestedBy" runat="server" /></div>
  <div><asp:Button ID="btnRequest" runat="server" Text="Request" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
</form>
</body>
</html>

