<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PersonalProperty.aspx.vb" Inherits="JalveZo.PersonalProperty" MasterPageFile="~/MasterPageReport.Master" Title="Personal Property" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <script type="text/javascript">function ContactChange(sender, item) { __doPostBack(sender.name, ''); }</script>
  <div><asp:Label ID="lblHeader" runat="server" Text="Header" /></div>
  <div><input type="hidden" id="gridPKID" runat="server" /></div>
  <div><asp:Label ID="lblContact" runat="server" Text="Contact" /> <zen:ZENMERELDropDown ID="ddContact" runat="server" /></div>
  <div><asp:Panel ID="pnlPersonalProperty" runat="server" /></div>
  <div><asp:Label ID="lblPropertyItem" runat="server" Text="Property Item" /> <zen:ZENMERELTextBox ID="txtPropertyItem" runat="server" /></div>
  <div><asp:Label ID="lblDescription" runat="server" Text="Description" /> <zen:ZENMERELTextBox ID="txtDescription" runat="server" /></div>
  <div><asp:Label ID="lblItemColor" runat="server" Text="Item Color" /> <zen:ZENMERELTextBox ID="txtItemColor" runat="server" /></div>
  <div><asp:Label ID="lblQuantity" runat="server" Text="Quantity" /> <zen:ZENMERELTextBox ID="txtQuantity" runat="server" /></div>
  <div><asp:Label ID="lblItemValue" runat="server" Text="Item Value" /> <zen:ZENMERELTextBox ID="txtItemValue" runat="server" /></div>
  <div><asp:Label ID="lblPropertyStored" runat="server" Text="Property Stored" /> <zen:ZENMERELTextBox ID="txtPropertyStored" runat="server" /></div>
  <div><asp:Label ID="lblEnteredBy" runat="server" Text="Entered By" /> <zen:ZENMERELDropDown ID="ddEnteredBy" runat="server" /></div>
  <div><asp:Button ID="btnSave" runat="server" Text="Save" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
  <div><asp:Button ID="btnPrint" runat="server" Text="Print" /></div>
  <asp:GridView ID="gvPropertyList" runat="server" DataKeyNames="pk_RecordID">
    <Columns><asp:BoundField DataField="pk_RecordID" /><asp:TemplateField><ItemTemplate><asp:ImageButton ID="btnEdit" runat="server" AlternateText="Edit" OnClick="btn_EditClick" /> <asp:ImageButton ID="btnDelete" runat="server" AlternateText="Delete" OnClick="btnDelete_Click" /></ItemTemplate></asp:TemplateField></Columns>
  </asp:GridView>
</asp:Content>

