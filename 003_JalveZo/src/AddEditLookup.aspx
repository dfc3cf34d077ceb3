<%@ Page Language="vb" MasterPageFile="~/MasterPageBlank.Master" AutoEventWireup="false" CodeBehind="AddEditLookup.aspx.vb" Inherits="JalveZo.AddEditLookup" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="cc1" %>
<asp:Content ContentPlaceHolderID="ContentHead" runat="server">
  <script type="text/javascript">
    function showColorPicker(button, textBoxId) {
      var box = document.getElementById(textBoxId);
      var color = prompt('Color code (for example #ff0000)', box.value);
      if (color !== null) box.value = color;
    }
  </script>
</asp:Content>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <p><asp:Label ID="lblNewItemName" runat="server" Text="Name" /> <cc1:ZENMERELTextBox ID="tbNewItemName" runat="server" MaxLength="50" />
     <asp:Label ID="lblNewItemAbbreviation" runat="server" Text="Abbreviation" /> <cc1:ZENMERELTextBox ID="tbNewItemAbbreviation" runat="server" MaxLength="10" />
     <asp:Label ID="lblColorCode" runat="server" Text="Color" /> <cc1:ZENMERELTextBox ID="tbColorCode" runat="server" MaxLength="50" />
     <asp:ImageButton ID="btnColorPicker" runat="server" AlternateText="Pick" />
     <asp:Button ID="btnSubmitNewItem" runat="server" Text="Add" /></p>
  <asp:DataList ID="DataList1" runat="server">
    <HeaderTemplate><b>Name</b> / <b>Abbreviation</b> / <b>Inactive</b></HeaderTemplate>
    <ItemTemplate>
      <%# Server.HtmlEncode(Convert.ToString(Eval("Item"))) %> / <%# Server.HtmlEncode(Convert.ToString(Eval("Abbreviation"))) %> /
      <asp:Label ID="lbl" runat="server" /> <asp:Label ID="lblColorCode" runat="server" Visible="false" />
      <asp:LinkButton ID="btnEdit" runat="server" CommandName="Edit" Text="Edit" />
    </ItemTemplate>
    <EditItemTemplate>
      <cc1:ZENMERELTextBox ID="tbName" runat="server" MaxLength="50" Text='<%# Eval("Item") %>' />
      <cc1:ZENMERELTextBox ID="tbAbbreviation" runat="server" MaxLength="10" Text='<%# Eval("Abbreviation") %>' />
      <cc1:ZENMERELTextBox ID="tbColorCode" runat="server" MaxLength="50" Visible="false" Text='<%# Eval("ColorCode") %>' />
      <asp:ImageButton ID="btnColorPicker" runat="server" AlternateText="Pick" Visible="false" />
      Inactive <asp:CheckBox ID="cbIsInActive" runat="server" Checked='<%# Eval("IsInActive") %>' />
      <asp:LinkButton ID="btnUpdate" runat="server" CommandName="Update" CommandArgument='<%# Eval("pk_Item") %>' Text="Save" />
      <asp:LinkButton ID="btnCancel" runat="server" CommandName="Cancel" Text="Cancel" />
    </EditItemTemplate>
  </asp:DataList>
</asp:Content>
