<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AddEditNode.aspx.vb" Inherits="ZalleVio.AddEditNode" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Tree item</title>
<script type="text/javascript">
// Finish (0) and Finish and add another (1): the node is saved; the page that opened this window shows it once
// reloaded. Add another opens an empty form under the same parent.
function CloseDialogWindow(another) {
  if (window.opener && !window.opener.closed) window.opener.location.reload();
  if (another == 1) {
    location.href = 'AddEditNode.aspx?addroot=' + encodeURIComponent(document.getElementById('tbAddRoot_Textbox1').value) + '&value=';
  } else {
    window.close();
  }
}
function CancelDialogWindow() { window.close(); }
// The names are kept in capitals.
function ZENMERELTextBoxToUpper(e) {
  var box = e.target || e.srcElement;
  setTimeout(function () { box.value = box.value.toUpperCase(); }, 0);
}
// Characters that the tree's paths and quick codes cannot hold are refused.
function BlockKeys(e) {
  var c = String.fromCharCode(e.which || e.keyCode);
  if ('<>"\'&|\\'.indexOf(c) >= 0) { if (e.preventDefault) e.preventDefault(); e.returnValue = false; }
}
</script>
</head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="Label1" runat="server" Text="Name" /> <jn:ZENMERELTextBox ID="tbNode" runat="server" /><br />
  <asp:Label ID="Label2" runat="server" Text="Abbreviation" /> <jn:ZENMERELTextBox ID="tbAbr" runat="server" /><br />
  <asp:Label ID="lblFineAmount" runat="server" Text="Fine amount" /> <jn:ZENMERELTextBox ID="tbFineAmount" runat="server" />
  <asp:Label ID="lblDescription" runat="server" Text="Description" /> <jn:ZENMERELTextBox ID="tbDescription" runat="server" />
  <asp:Label ID="lblMsg" runat="server" ForeColor="Red" /><br />
  <asp:Button ID="btnFinish" runat="server" Text="Finish" />
  <asp:Button ID="btnFinishAdd" runat="server" Text="Finish and add another" Visible="false" />
  <asp:Button ID="btnCancel" runat="server" Text="Cancel" />
  <div style="display:none">
    <jn:ZENMERELTextBox ID="tbValue" runat="server" />
    <jn:ZENMERELTextBox ID="tbAddRoot" runat="server" />
    <jn:ZENMERELTextBox ID="tbAddAnother" runat="server" />
  </div>
  <asp:HiddenField ID="hdnOptions" runat="server" />
</form>
</body>
</html>
