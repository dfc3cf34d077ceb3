<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="PropertySingleOffline.aspx.vb" Inherits="JalveZo.PropertySingleOffline" MasterPageFile="~/MasterPageOflineReport.master" Title="Property Single Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><asp:Label ID="lblEnteredBy" runat="server" Text="Entered By" /></div>
  <div><asp:Label ID="lbl_Recorder" runat="server" Text="Recorder" /></div>
  <div><input type="hidden" id="PropertyChange" runat="server" /></div>
  <div><asp:Label ID="lblRecordDate" runat="server" Text="Record Date" /></div>
  <div><asp:Label ID="lbl_RecordDate" runat="server" Text="Record Date" /></div>
  <div><asp:Label ID="lblProperty" runat="server" Text="Property" /></div>
  <div><asp:Panel ID="Panel1" runat="server" /></div>
  <div><asp:Label ID="lblPropertyReferenceNumber" runat="server" Text="Property Reference Number" /> <zen:ZENMERELTextBox ID="tbPropertyReferenceNo" runat="server" /></div>
  <div><asp:Label ID="lblPropertyDescription" runat="server" Text="Property Description" /></div>
  <div><asp:Label ID="lblPropertyCategory" runat="server" Text="Property Category" /></div>
  <div><asp:Label ID="lblUcrCode" runat="server" Text="Ucr Code" /></div>
  <div>Property Description <zen:ZENMERELTextBox ID="tbPropertyDescription" runat="server" /></div>
  <div>Property Category <zen:ZENMERELDropDownOffline ID="ddPropertyCategory" runat="server" TableName="PropertyCategory" /></div>
  <div>UCRCode <zen:ZENMERELDropDownOffline ID="ddUCRCode" runat="server" TableName="UCRPropertyCode" /></div>
  <div><asp:Label ID="lblPropertyDisposition" runat="server" Text="Property Disposition" /></div>
  <div><asp:Label ID="lblPropertyType" runat="server" Text="Property Type" /></div>
  <div><asp:Label ID="lblSerialNumber" runat="server" Text="Serial Number" /></div>
  <div>Property Disposition <zen:ZENMERELDropDownOffline ID="ddPropertyDisposition" runat="server" /></div>
  <div>Property Type <zen:ZENMERELDropDownOffline ID="ddPropertyType" runat="server" TableName="PropertyType" /></div>
  <div>Serial Number <zen:ZENMERELTextBox ID="tbSerialNumber" runat="server" /></div>
  <div><asp:Label ID="lblBrand" runat="server" Text="Brand" /></div>
  <div><asp:Label ID="lblModel" runat="server" Text="Model" /></div>
  <div><asp:Label ID="lblBarcodeNumber" runat="server" Text="Barcode Number" /></div>
  <div>Brand <zen:ZENMERELTextBox ID="tbBrand" runat="server" /></div>
  <div>Model <zen:ZENMERELTextBox ID="tbModel" runat="server" /></div>
  <div>Barcode Number <zen:ZENMERELTextBox ID="tbBarcodeNumber" runat="server" /></div>
  <div><asp:Label ID="lblRecoveredValue" runat="server" Text="Recovered Value" /></div>
  <div><asp:Label ID="lblRecoveredDate" runat="server" Text="Recovered Date" /></div>
  <div><asp:Label ID="lblTurnedInBy" runat="server" Text="Turned In By" /></div>
  <div>Recovered Value <zen:ZENMERELTextBox ID="tbRecoveredValue" runat="server" /></div>
  <div>Recovered Date <zen:ZENMERELDatePicker ID="dpRecoveredDate" runat="server" /></div>
  <div>Recovered By <zen:ZENMERELDropDownOffline ID="ddRecoveredBy" runat="server" /></div>
  <div><asp:Label ID="lblApproximateSize" runat="server" Text="Approximate Size" /></div>
  <div><asp:Label ID="lblApproximateValue" runat="server" Text="Approximate Value" /></div>
  <div><asp:Label ID="lblQuantity" runat="server" Text="Quantity" /></div>
  <div>Approximate Size <zen:ZENMERELTextBox ID="tbApproximateSize" runat="server" /></div>
  <div>Approximate Value <zen:ZENMERELTextBox ID="tbApproximateValue" runat="server" /></div>
  <div>Quantity <zen:ZENMERELTextBox ID="tbQuantity" runat="server" /></div>
  <div><asp:Label ID="lblTotal" runat="server" Text="Total" /></div>
  <div><asp:Label ID="tbTotalValue" runat="server" Text="Total Value" /></div>
  <div><asp:Label ID="lblOwner" runat="server" Text="Owner" /> <zen:ZENMERELDropDownOffline ID="ddOwner" runat="server" /></div>
  <div><asp:Label ID="lblNote" runat="server" Text="Note" /> <zen:ZENMERELTextBox ID="tbNote" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIsPropertyOnHand" runat="server" Text="Is Property On Hand" /></div>
  <div><asp:Panel ID="PropertyLocationPanel" runat="server" /></div>
  <div><asp:Label ID="Label1" runat="server" /></div>
  <div>Property Location <zen:ZENMERELDropDownOffline ID="ddPropertyLocation" runat="server" /></div>
  <div><asp:Label ID="lblReleased" runat="server" Text="Released" /></div>
  <div><asp:Panel ID="pnlReleased" runat="server" /></div>
  <div><asp:Label ID="lblDisposition" runat="server" Text="Disposition" /></div>
  <div><asp:Label ID="lblReleaseMethod" runat="server" Text="Release Method" /></div>
  <div><asp:Label ID="lbl_ReleasedBy" runat="server" Text="Released By" /></div>
  <div><asp:Label ID="lblReleasedBy" runat="server" Text="Released By" /></div>
  <div><asp:Label ID="lblReleasedDate" runat="server" Text="Released Date" /></div>
  <div><asp:Label ID="lblReleaseDate" runat="server" Text="Release Date" /></div>
  <div><asp:CheckBox ID="cbSpecificDamage" runat="server" Text="Specific Damage" /></div>
  <div><asp:Panel ID="pnlSpecificDamage" runat="server" /></div>
  <div><asp:Label ID="lblSpecificDamage" runat="server" Text="Specific Damage" /> <zen:ZENMERELTextBox ID="tbSpecificDamage" runat="server" /></div>
  <div><asp:Button ID="btnPrintRecovered" runat="server" Text="Print Recovered" /></div>
</asp:Content>

