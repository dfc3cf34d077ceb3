<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AssignCitationReport.aspx.vb" Inherits="JalveZo.AssignCitationReport" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Assign Citation Report</title><link id="Style1" runat="server" rel="stylesheet" type="text/css" href="" /></head>
<body>
<form id="Form1" runat="server">
  <asp:GridView ID="GridView1" runat="server">
    <Columns><asp:TemplateField><ItemTemplate><asp:LinkButton ID="View" runat="server" Text="View" /> <asp:LinkButton ID="Select" runat="server" Text="Select" /> <asp:Label ID="lblFineAmount" runat="server" Text="Fine Amount" /></ItemTemplate></asp:TemplateField></Columns>
  </asp:GridView>
</form>
</body>
</html>

