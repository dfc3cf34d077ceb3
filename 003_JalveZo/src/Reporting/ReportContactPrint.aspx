<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="ReportContactPrint.aspx.vb" Inherits="JalveZo.ReportContactPrint" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Report Contact Print</title><link id="Link1" runat="server" rel="stylesheet" type="text/css" href="" /><link id="Style1" runat="server" rel="stylesheet" type="text/css" href="" /><link id="NavMenu1_Style1" runat="server" rel="stylesheet" type="text/css" href="" /></head>
<body>
<form id="form1" runat="server">
  <div><asp:Image ID="Image2" runat="server" /></div>
  <div><asp:Image ID="Image3" runat="server" /></div>
  <div><asp:Image ID="Image5" runat="server" /></div>
  <div><asp:Label ID="Label2" runat="server" /></div>
  <div><asp:Panel ID="pnlSupplement" runat="server" /></div>
  <asp:GridView ID="gvSupplements" runat="server" AutoGenerateColumns="false">
    <Columns>
      <asp:TemplateField><ItemTemplate><input type="checkbox" id="chk" runat="server" /></ItemTemplate></asp:TemplateField>
      <asp:TemplateField><ItemTemplate><asp:HiddenField ID="hdnPkid" runat="server" Value='<%# Eval("pk_Entity") %>' /></ItemTemplate></asp:TemplateField>
      <asp:TemplateField><ItemTemplate><asp:HiddenField ID="hdnEaidToPrint" runat="server" Value='<%# Eval("pk_EntityAddress") %>' /></ItemTemplate></asp:TemplateField>
      <asp:BoundField DataField="FirstName" HeaderText="First name" />
      <asp:BoundField DataField="LastName" HeaderText="Last name" />
      <asp:BoundField DataField="BusinessName" HeaderText="Business" />
    </Columns>
  </asp:GridView>
  <div><asp:CheckBox ID="chkAll" runat="server" Text="All" /></div>
  <script type="text/javascript">
    // The All box's click (ReportContactPrint.aspx.vb): every contact row takes the All box's tick; the click stands.
    function elmName() {
      var all = document.getElementById('chkAll');
      var boxes = document.querySelectorAll('#gvSupplements input[type=checkbox]');
      for (var i = 0; i < boxes.length; i++) boxes[i].checked = all.checked;
      return true;
    }
  </script>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <div><asp:Image ID="Image4" runat="server" /></div>
  <div><asp:Image ID="Image6" runat="server" /></div>
</form>
</body>
</html>

