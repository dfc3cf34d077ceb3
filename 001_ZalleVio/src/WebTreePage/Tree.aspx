<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Tree.aspx.vb" Inherits="ZalleVio.WebTreePage.Tree" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Select an item</title>
<script type="text/javascript">
function OnDropDownOpening(combo) { }
// The choice is saved for the group: the page that opened this window shows it once reloaded.
function CloseDialog(value) {
  if (window.opener && !window.opener.closed) window.opener.location.reload();
  window.close();
}
</script>
</head>
<body>
<form id="Form1" runat="server">
  <jn:ZENMERELDropDown ID="dd1" runat="server" CausesPostBack="True" />
  <asp:Button ID="Button1" runat="server" Text="No selection" />
  <rad:RadTreeView ID="RadTreeView1" runat="server" />
</form>
</body>
</html>
