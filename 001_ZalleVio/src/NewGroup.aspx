<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="NewGroup.aspx.vb" Inherits="ZalleVio.NewGroup" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>NewGroup</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="BannerPanel" runat="server" />
  <asp:Panel ID="MenuPanel" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
  <asp:Label ID="Label1" runat="server" />
  <asp:Panel ID="GroupInputPanel" runat="server" />
  <jn:ZENMERELTextBox ID="tbGroupName" runat="server" />
  <asp:DropDownList ID="DropDownList1" runat="server" />
  <jn:ZENMERELDropDownTree ID="ddtLocation" runat="server" />
  <asp:Button ID="btnAddNewGroup" runat="server" />
  <asp:Label ID="lblGroupNameAlreadyExists" runat="server" />
  <asp:Label ID="lblNewGroupInsertSuccess" runat="server" />
  <asp:Label ID="Title" runat="server" />
</form>
</body>
</html>
