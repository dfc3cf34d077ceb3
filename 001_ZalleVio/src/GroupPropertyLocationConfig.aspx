<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupPropertyLocationConfig.aspx.vb" Inherits="ZalleVio.GroupPropertyLocationConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GroupPropertyLocationConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Label ID="lblCurrentGroup" runat="server" Text="Group" />
  <jn:ZENMERELDropDown ID="ddGroupType" runat="server" />
  <asp:Panel ID="pnlLocations" runat="server">
    <asp:DataList ID="rptrLocations" runat="server">
      <ItemTemplate>
        <asp:Label ID="lblLocation" runat="server" />
        <asp:Button ID="btnRemove" runat="server" />
      </ItemTemplate>
    </asp:DataList>
    <asp:Label ID="lblCurrentLocationsForGroup" runat="server" />
    <jn:ZENMERELDropDown ID="ddPropertyLocations" runat="server" />
    <asp:Button ID="btnAddGo" runat="server" Text="Add location" />
  </asp:Panel>
</form>
</body>
</html>
