<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="HierarchicalDictionaries.aspx.vb" Inherits="ZalleVio.HierarchicalDictionaries" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>HierarchicalDictionaries</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Label ID="lblAvailableModules" runat="server" />
  <asp:TextBox ID="TextBox1" runat="server" />
  <asp:TextBox ID="TextBox2" runat="server" />
  <asp:DataList ID="DataList1" runat="server" />
  <asp:Button ID="btnAddRoot" runat="server" />
  <asp:Label ID="lblCurrentTable" runat="server" />
  <jn:ZENMERELDropDown ID="ddTableSelect" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
