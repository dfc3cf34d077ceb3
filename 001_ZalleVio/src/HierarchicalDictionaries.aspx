<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="HierarchicalDictionaries.aspx.vb" Inherits="ZalleVio.HierarchicalDictionaries" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Lookup trees</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <b>Hierarchical dictionaries</b>
  <p>Dictionary: <jn:ZENMERELDropDown ID="ddTableSelect" runat="server" CausesPostBack="true" /></p>
  <p><asp:Label ID="lblCurrentTable" runat="server" /> <asp:Label ID="lblAvailableModules" runat="server" /></p>
  <asp:Button ID="btnAddRoot" runat="server" Text="Add root" />
  <a href="#" onclick="window.open('AddEditNode.aspx?addroot=1&amp;value=', 'node', 'width=450,height=250'); return false;">Add root in a window</a>
  <asp:DataList ID="DataList1" runat="server">
    <ItemTemplate>
      <%# Eval("FullString") %> <%# Eval("Abbreviation") %>
      <asp:LinkButton ID="btnSelectItem" runat="server" CommandName="Select" Text="Change" />
      <asp:LinkButton ID="btnEditItem" runat="server" CommandName="Edit" Text="Add child" />
      <a href="#" onclick='window.open(<%# HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode("AddEditNode.aspx?text=" & HttpUtility.UrlEncode(CStr(Eval("Name"))) & "&abr=" & HttpUtility.UrlEncode(Convert.ToString(Eval("Abbreviation"))) & "&value=" & CStr(Eval("ID")), True)) %>, "node", "width=450,height=250"); return false;'>Edit in a window</a>
    </ItemTemplate>
    <SelectedItemTemplate>
      <asp:Literal ID="LitItemIDSelected" runat="server" Text='<%# Eval("ID") %>' Visible="false" />
      Name <asp:TextBox ID="tbNameChange" runat="server" Text='<%# Eval("Name") %>' />
      Abbreviation <asp:TextBox ID="tbAbbreviationChange" runat="server" Text='<%# Eval("Abbreviation") %>' />
      <asp:Button ID="btnUpdateItem" runat="server" CommandName="update" Text="Save" />
      <asp:Button ID="btnDeleteItem" runat="server" CommandName="delete" Text="Remove" />
      <asp:Button ID="btnCancelItem" runat="server" CommandName="cancel" Text="Cancel" />
    </SelectedItemTemplate>
    <EditItemTemplate>
      <%# Eval("FullString") %>
      <asp:Literal ID="LitItemIDEdit" runat="server" Text='<%# Eval("ID") %>' Visible="false" />
      New child <asp:TextBox ID="tbChildName" runat="server" />
      Abbreviation <asp:TextBox ID="tbChildAbbreviation" runat="server" />
      <asp:Button ID="btnAddChildItem" runat="server" CommandName="AddChild" Text="Add" />
      <asp:Button ID="btnCancelChild" runat="server" CommandName="cancel" Text="Cancel" />
    </EditItemTemplate>
  </asp:DataList>
  <asp:TextBox ID="TextBox1" runat="server" Visible="false" /><asp:TextBox ID="TextBox2" runat="server" Visible="false" />
</form>
</body>
</html>
