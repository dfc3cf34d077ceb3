<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MenuItemsConfig.aspx.vb" Inherits="ZalleVio.MenuItemsConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>MenuItemsConfig</title></head>
<body>
<form id="Form1" runat="server">
  <jn:ZENMERELDropDown ID="ddlModule" runat="server" CausesPostBack="True" />
  <asp:Panel ID="PagePanel" runat="server">
    <asp:DataList ID="dlMenuItems" runat="server">
      <ItemTemplate>
        <jn:ZENMERELCheckbox ID="cbIsVisible" runat="server" />
        <asp:Label ID="lblMenuItem" runat="server" />
        <asp:Button ID="btnEdit" runat="server" Text="Edit" />
      </ItemTemplate>
      <EditItemTemplate>
        <asp:Label ID="lblName" runat="server" />
        <jn:ZENMERELTextBox ID="tbCustomName" runat="server" />
        <asp:Button ID="btnUpdateName" runat="server" />
        <asp:Button ID="btnCancelEdit" runat="server" Text="Cancel" />
      </EditItemTemplate>
    </asp:DataList>
    <asp:Button ID="btnUpdate" runat="server" Text="Save" />
    <asp:Button ID="btnReset" runat="server" Text="Reset" />
  </asp:Panel>
</form>
</body>
</html>
