<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="GroupPropertyLocationConfig.aspx.vb" Inherits="ZalleVio.GroupPropertyLocationConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>GroupPropertyLocationConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:DataList ID="rptrLocations" runat="server" />
  <asp:Label ID="lblCurrentLocationsForGroup" runat="server" />
  <asp:Panel ID="pnlLocations" runat="server" />
  <asp:Label ID="lblCurrentGroup" runat="server" />
  <jn:ZENMERELDropDown ID="ddGroupType" runat="server" />
  
  <jn:ZENMERELDropDown ID="ddPropertyLocations" runat="server" />
  <asp:Button ID="btnAddGo" runat="server" />
</form>
</body>
</html>
