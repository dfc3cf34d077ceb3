<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AutoTypeTextBoxViolation.aspx.vb" Inherits="JalveZo.AutoTypeTextBoxViolation" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Statute - Violations</title></head>
<body>
<script type="text/javascript" src="../Javascript/RadWindow.js"></script>
<form id="form1" runat="server">
  <asp:Repeater ID="rptViolation" runat="server">
    <ItemTemplate><div><a href="#" onclick="CloseDialog(['<%# Eval("pk_Statute") %>', this.textContent]); return false;"><%# Eval("Statute") %> <%# Eval("Description") %></a></div></ItemTemplate>
  </asp:Repeater>
</form>
</body>
</html>
