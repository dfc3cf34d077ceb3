<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Test.aspx.vb" Inherits="JalveZo.WebForm1" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Web Form1</title></head>
<body>
<form id="form1" runat="server">
  <div>Text Box1 <asp:TextBox ID="TextBox1" runat="server" /></div>
  <div><rad:RadAjaxPanel ID="Radajaxpanel3" runat="server" /></div>
  <div><rad:RadAjaxTimer ID="ajtmRefresh" runat="server" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
  <asp:DataList ID="DataList1" runat="server">
    <ItemTemplate>
      <asp:Label runat="server" />
    </ItemTemplate>
  </asp:DataList>
</form>
</body>
</html>

