<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Tree.aspx.vb" Inherits="ZalleVio.WebTreePage.Tree" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Select an item</title>
<script type="text/javascript">
function OnDropDownOpening(combo) { }
</script>
<script type="text/javascript" src="../../Javascript/RadWindow.js"></script>
</head>
<body>
<form id="Form1" runat="server">
  <jn:ZENMERELDropDown ID="dd1" runat="server" CausesPostBack="True" />
  <asp:Button ID="Button1" runat="server" Text="No selection" />
  <rad:RadTreeView ID="RadTreeView1" runat="server" />
</form>
</body>
</html>
