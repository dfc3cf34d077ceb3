<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="LocationAddressConfig.aspx.vb" Inherits="ZalleVio.LocationAddressConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="ZENMERELTree.ascx" TagName="ZENMERELTree" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>LocationAddressConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Button ID="btnGo" runat="server" />
  <asp:Label ID="lblCurrentLocation" runat="server" />
  <asp:Panel ID="pnlLocationInput" runat="server" />
  <asp:Panel ID="pnlLocationSelection" runat="server" />
  
  <jn:ZENMERELTextBox ID="tbCity" runat="server" />
  <asp:Button ID="btnUpdate" runat="server" />
  <jn:ZENMERELTextBox ID="tbState" runat="server" />
  <asp:Button ID="Button1" runat="server" />
  <jn:ZENMERELTextBox ID="tbZip" runat="server" />
  <asp:Button ID="btnCancel" runat="server" />
  <jn:ZENMERELTextBox ID="tbPhone" runat="server" />
  <jn:ZENMERELTextBox ID="tbFax" runat="server" />
  <jn:ZENMERELTextBox ID="tbEmail" runat="server" />
  <div id="frameFloorPlan" runat="server"></div>
  <div id="frameEmergencyContactInfo" runat="server"></div>
  <div id="frameHazmat" runat="server"></div>
  <asp:Panel ID="DigitalMediaPanel" runat="server" />
  <asp:Panel ID="Panel1" runat="server" />
  <asp:Panel ID="Panel2" runat="server" />
  <jn:ZENMERELTextBox ID="tbStreetNumber" runat="server" />
  <jn:ZENMERELDropDown ID="ddDirection" runat="server" />
  <jn:ZENMERELTextBox ID="tbStreetName" runat="server" />
  <jn:ZENMERELDropDown ID="ddStreetType" runat="server" />
  <jn:ZENMERELTextBox ID="tbAppartment" runat="server" />
  <asp:CheckBox ID="chkDispatchCalls" runat="server" />
  <asp:CheckBox ID="chkEmailCaseReports" runat="server" />
  <zv:ZENMERELTree ID="ddtLocation" runat="server" />
</form>
</body>
</html>
