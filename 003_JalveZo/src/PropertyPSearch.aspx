<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PropertyPSearch.aspx.vb" Inherits="JalveZo.PropertyPSearch" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Property PSearch</title><link id="Style1" runat="server" rel="stylesheet" type="text/css" href="" /></head>
<body>
<form id="form1" runat="server">
  <div><asp:Label ID="lblTitle" runat="server" /></div>
  <div><asp:Panel ID="PagePanel" runat="server" /></div>
  <asp:DataGrid ID="grdIntMatches" runat="server" AutoGenerateColumns="false" DataKeyField="pk_Property">
    <Columns>
      <asp:ButtonColumn Text="Select" CommandName="Select" />
      <asp:BoundColumn DataField="ReferenceNumber" HeaderText="Reference" />
      <asp:BoundColumn DataField="Description" HeaderText="Description" />
      <asp:BoundColumn DataField="fk_PropertyCategory" HeaderText="Category" />
    </Columns>
  </asp:DataGrid>
  <div><asp:Label ID="lblExtError" runat="server" Text="Ext Error" /></div>
  <div><asp:Button ID="Button1" runat="server" Text="Button1" /></div>
</form>
</body>
</html>

