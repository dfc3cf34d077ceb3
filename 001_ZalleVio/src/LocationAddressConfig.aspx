<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="LocationAddressConfig.aspx.vb" Inherits="ZalleVio.LocationAddressConfig" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="jn" %>
<%@ Register Src="ZENMERELTree.ascx" TagName="ZENMERELTree" TagPrefix="zv" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>LocationAddressConfig</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel ID="pnlLocationSelection" runat="server">
    Location <zv:ZENMERELTree ID="ddtLocation" runat="server" IsRequired="false" />
    <asp:Button ID="btnGo" runat="server" Text="Go" />
  </asp:Panel>
  <asp:Panel ID="pnlLocationInput" runat="server">
    <h4><asp:Label ID="lblCurrentLocation" runat="server" /></h4>
    <asp:Panel ID="Panel1" runat="server">
      Number <jn:ZENMERELTextBox ID="tbStreetNumber" runat="server" />
      Direction <jn:ZENMERELDropDown ID="ddDirection" runat="server" TableName="SQL:SELECT pk_Direction, Direction FROM _Direction ORDER BY Direction" />
      Street <jn:ZENMERELTextBox ID="tbStreetName" runat="server" />
      Type <jn:ZENMERELDropDown ID="ddStreetType" runat="server" TableName="SQL:SELECT pk_StreetType, StreetType FROM _StreetType ORDER BY StreetType" />
      Apartment <jn:ZENMERELTextBox ID="tbAppartment" runat="server" /><br />
      City <jn:ZENMERELTextBox ID="tbCity" runat="server" />
      State <jn:ZENMERELTextBox ID="tbState" runat="server" />
      Zip <jn:ZENMERELTextBox ID="tbZip" runat="server" />
    </asp:Panel>
    <asp:Panel ID="Panel2" runat="server">
      Phone <jn:ZENMERELTextBox ID="tbPhone" runat="server" />
      Fax <jn:ZENMERELTextBox ID="tbFax" runat="server" />
      E-mail <jn:ZENMERELTextBox ID="tbEmail" runat="server" /><br />
      <asp:CheckBox ID="chkDispatchCalls" runat="server" Text="Dispatch calls" />
      <asp:CheckBox ID="chkEmailCaseReports" runat="server" Text="E-mail case reports" />
    </asp:Panel>
    <asp:Button ID="btnUpdate" runat="server" Text="Save" />
    <asp:Button ID="Button1" runat="server" Text="Delete" CausesValidation="false" />
    <asp:Button ID="btnCancel" runat="server" Text="Cancel" CausesValidation="false" />
    <asp:Panel ID="DigitalMediaPanel" runat="server">
      <iframe id="frameFloorPlan" runat="server" title="Floor plan"></iframe>
      <iframe id="frameEmergencyContactInfo" runat="server" title="Emergency contacts"></iframe>
      <iframe id="frameHazmat" runat="server" title="Hazardous materials"></iframe>
    </asp:Panel>
  </asp:Panel>
</form>
</body>
</html>
