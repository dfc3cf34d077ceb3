<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MenuItemsConfig.aspx.vb" Inherits="ZalleVio.MenuItemsConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>MenuItemsConfig</title></head>
<body>
<form id="Form1" runat="server">
  
  <jn:ZENMERELDropDown ID="ddlModule" runat="server" />
  <asp:Button ID="btnReset" runat="server" />
  <asp:Button ID="btnUpdate" runat="server" />
  <asp:DataList ID="dlMenuItems" runat="server" />
  <asp:Panel ID="PagePanel" runat="server" />
</form>
</body>
</html>
