<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AssignCitationReport.aspx.vb" Inherits="JalveZo.AssignCitationReport" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Assign Citation Report</title><link id="Style1" runat="server" rel="stylesheet" type="text/css" href="" /></head>
<body>
<form id="Form1" runat="server">
  <asp:GridView ID="GridView1" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20">
    <Columns>
      <asp:BoundField DataField="CitationNumber" HeaderText="Citation" />
      <asp:BoundField DataField="CitationDate" HeaderText="Date" />
      <asp:BoundField DataField="Name" HeaderText="Name" />
      <asp:BoundField DataField="Violation" HeaderText="Violation" />
      <asp:TemplateField HeaderText="Fine"><ItemTemplate><asp:Label ID="lblFineAmount" runat="server" /></ItemTemplate></asp:TemplateField>
      <asp:TemplateField><ItemTemplate><asp:LinkButton ID="View" runat="server" Text="View" OnClientClick="return false;" /></ItemTemplate></asp:TemplateField>
      <asp:TemplateField><ItemTemplate><asp:LinkButton ID="Select" runat="server" Text="Select" CommandName="SELECT" CommandArgument='<%# Eval("pk_Report") %>' /></ItemTemplate></asp:TemplateField>
    </Columns>
  </asp:GridView>
</form>
</body>
</html>

