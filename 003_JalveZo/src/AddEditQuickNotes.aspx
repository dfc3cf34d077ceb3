<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AddEditQuickNotes.aspx.vb" Inherits="JalveZo.AddEditQuickNotes" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="cc1" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>Quick Notes</title>
  <link id="Style1" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="Form1" runat="server">
  <h3>Quick Notes: <%= Server.HtmlEncode(Convert.ToString(ViewState("table"))) %></h3>
  <p>New note: <cc1:ZENMERELTextBox ID="tbNewItemName" runat="server" MaxLength="100" />
     <asp:Button ID="btnSubmitNewItem" runat="server" Text="Add" /></p>
  <asp:DataList ID="DataList1" runat="server" DataKeyField="pk_QuickNote">
    <HeaderTemplate><b>Note</b> / <b>Inactive</b></HeaderTemplate>
    <ItemTemplate>
      <%# Server.HtmlEncode(Convert.ToString(Eval("Item"))) %> / <asp:Label ID="lbl" runat="server" />
      <asp:LinkButton ID="btnEdit" runat="server" CommandName="Edit" Text="Edit" />
    </ItemTemplate>
    <EditItemTemplate>
      <cc1:ZENMERELTextBox ID="tbName" runat="server" MaxLength="100" Text='<%# Eval("Item") %>' />
      Inactive <asp:CheckBox ID="cbIsInActive" runat="server" Checked='<%# Eval("IsInActive") %>' />
      <asp:LinkButton ID="btnUpdate" runat="server" CommandName="Update" CommandArgument='<%# Eval("pk_QuickNote") %>' Text="Save" />
      <asp:LinkButton ID="btnCancel" runat="server" CommandName="Cancel" Text="Cancel" />
    </EditItemTemplate>
  </asp:DataList>
</form>
</body>
</html>
