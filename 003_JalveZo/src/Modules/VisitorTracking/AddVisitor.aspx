<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AddVisitor.aspx.vb" Inherits="JalveZo.AddVisitor" MasterPageFile="~/ZENMEREL.Master" Title="Add Visitor" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register TagPrefix="uc" TagName="ZENMERELTree" Src="~/Admin/ZENMERELTree.ascx" %>
<asp:Content ContentPlaceHolderID="ContentMain" runat="server">
  <input type="hidden" id="editedPersonId" runat="server" />
  <input type="hidden" id="editedPersonExists" runat="server" />
  <input type="hidden" id="hdnMasterNameID" runat="server" />
  <input type="hidden" id="hdnCheckOutTime" runat="server" />
  <asp:HiddenField ID="hdnMasterName" runat="server" />
  <div><asp:Label ID="lblVisitingInfo" runat="server" /></div>
  <div>Visiting department <zen:ZENMERELDropDown ID="ddlVisitingWhoDepartment" runat="server" TableName="Department" />
    <img id="imgVisitingWhoDepartment" runat="server" alt="Add/Edit" src="" style="display:none" />
    Phone <zen:ZENMERELTextBox ID="tbVisitingWhoPhoneNo" runat="server" /></div>
  <div><asp:Label ID="lblEstDTArrival" runat="server" Text="Arrival" /> <zen:ZENMERELDatePicker ID="dtDateofArrival" runat="server" />
    <asp:Label ID="lblAtArrival" runat="server" Text="at" /> <zen:ZENMERELNewTimePicker ID="dtTimeofArrival" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dtDateofArrival" /></div>
  <div><asp:Label ID="lblEstDTDeparture" runat="server" Text="Departure" /> <zen:ZENMERELDatePicker ID="dtDateofDeparture" runat="server" />
    <asp:Label ID="lblAtDeparture" runat="server" Text="at" /> <zen:ZENMERELNewTimePicker ID="dtTimeofDeparture" runat="server" xDateTextBoxControlID="ctl00$ContentMain$dtDateofDeparture" /></div>
  <div><asp:Label ID="lblChkInLoc" runat="server" Text="Checked in at" /> <uc:ZENMERELTree ID="ddTreeCheckedInLocation" runat="server" TableName="location" /></div>
  <div><asp:Label ID="lbldestLoc" runat="server" Text="Destination" /> <uc:ZENMERELTree ID="ddTreeDestinationLocation" runat="server" TableName="location" />
    <asp:Button ID="btnPrintFloorPlan" runat="server" Text="Print Floor Plan" /></div>
  <div><asp:Label ID="lblReasonToVisit" runat="server" Text="Reason" /> <zen:ZENMERELTextBox ID="txtReasonToVisit" runat="server" /></div>
  <div>
    <rad:RadAjaxPanel ID="PersonImageAjaxPanel" runat="server" LoadingPanelID="PersonImageAjaxLoadingPanel">
      <asp:Image ID="Image1" runat="server" Visible="false" AlternateText="Visitor photo" />
      <asp:Image ID="imgID" runat="server" Visible="false" AlternateText="Scanned ID" />
    </rad:RadAjaxPanel>
    <rad:AjaxLoadingPanel ID="PersonImageAjaxLoadingPanel" runat="server" />
    <input type="hidden" id="hidCapturedImageID" runat="server" />
    <input type="hidden" id="hidScannedImageID" runat="server" />
    <asp:Button ID="btnCaptureImage" runat="server" Text="Capture Image" OnClientClick="document.getElementById('captureHost').style.display='';return false;" />
  </div>
  <%-- The photo capture: 006_TorlaDex's page (built as TorlaDex.xap) posts its snapshot to UploadUrl and
       calls FileUploadComplete or CamCancelClick below. --%>
  <div id="captureHost" style="display:none">
    <object data="data:application/x-silverlight-2," type="application/x-silverlight-2" width="400" height="340">
      <param name="source" value="<%= ResolveUrl("~/ClientBin/TorlaDex.xap") %>" />
      <param name="initParams" value="UrlForUpload=<%= UploadUrl %>" />
    </object>
  </div>
  <script type="text/javascript">
    function FileUploadComplete(newFileName, HiddenImageID, isTimer) {
      var hidden = document.getElementById(HiddenImageID || '<%= hidCapturedImageID.ClientID %>') || document.getElementById('<%= hidCapturedImageID.ClientID %>');
      hidden.value = newFileName;
      CamCancelClick();
    }
    function CamCancelClick() {
      document.getElementById('captureHost').style.display = 'none';
      window['<%= PersonImageAjaxPanel.ClientID %>'].AjaxRequest('');
    }
  </script>
  <rad:RadAjaxPanel ID="VehicleInfoPanel" runat="server" LoadingPanelID="VehicleInfoAjaxLoadingPanel">
    <asp:Image ID="imgVehicleInfoLoading" runat="server" Visible="false" />
    <div><asp:Label ID="lblVehInfo" runat="server" Text="Vehicle" />
      <asp:CheckBox ID="chkNeedParking" runat="server" Text="Needs parking" onclick="window['ctl00_ContentMain_VehicleInfoPanel'].AjaxRequest('parking');" /></div>
    <div id="VehiclePanel" runat="server">
      <asp:GridView ID="grid_VehicleInformation" runat="server" AutoGenerateColumns="false">
        <Columns>
          <asp:BoundField DataField="Plate" HeaderText="Plate" />
          <asp:BoundField DataField="State" HeaderText="State" />
          <asp:BoundField DataField="VehicleYear" HeaderText="Year" />
          <asp:BoundField DataField="Model" HeaderText="Model" />
          <asp:BoundField DataField="fk_VehicleMake" HeaderText="Make" />
          <asp:BoundField DataField="fk_VehicleColor" HeaderText="Color" />
        </Columns>
      </asp:GridView>
      <div><asp:Label ID="lblVehPlate" runat="server" Text="Plate" /> <zen:ZENMERELTextBox ID="txtVehiclePlate" runat="server" />
        <asp:Button ID="btnVehicleHistory" runat="server" Text="Vehicle History" /></div>
      <div><asp:Label ID="lblVehState" runat="server" Text="State" /> <zen:ZENMERELTextBox ID="txtVehicleState" runat="server" /></div>
      <div><asp:Label ID="lblVehYear" runat="server" Text="Year" /> <zen:ZENMERELTextBox ID="txtVehicleYear" runat="server" /></div>
      <div><asp:Label ID="lblVehModel" runat="server" Text="Model" /> <zen:ZENMERELTextBox ID="txtVehicleModel" runat="server" /></div>
      <div><asp:Label ID="lblVehColor" runat="server" Text="Color" />
        <rad:RadAjaxPanel ID="RadVehicleColor" runat="server" LoadingPanelID="AjaxLoadingPanel2">
          <zen:ZENMERELDropDown ID="ddVehicleColor" runat="server" TableName="VehicleColor" />
          <asp:Image ID="Image7" runat="server" Visible="false" />
          <img id="imgAddEditVehicleColor" runat="server" alt="Add/Edit" src="" onclick="window.open('../../AddEditLookup.aspx?TableName=VehicleColor');" />
        </rad:RadAjaxPanel>
        <rad:AjaxLoadingPanel ID="AjaxLoadingPanel2" runat="server" /></div>
      <div><asp:Label ID="lblVehMake" runat="server" Text="Make" />
        <rad:RadAjaxPanel ID="RadVehicleMake" runat="server" LoadingPanelID="AjaxLoadingPanel3">
          <zen:ZENMERELDropDown ID="ddVehicleMake" runat="server" TableName="VehicleMake" />
        </rad:RadAjaxPanel>
        <rad:AjaxLoadingPanel ID="AjaxLoadingPanel3" runat="server" /></div>
      <div><input type="button" value="Add Vehicle" onclick="window['ctl00_ContentMain_VehicleInfoPanel'].AjaxRequest('add');" /></div>
    </div>
  </rad:RadAjaxPanel>
  <rad:AjaxLoadingPanel ID="VehicleInfoAjaxLoadingPanel" runat="server" />
  <div><asp:Label ID="lblbtnCheckIn" runat="server" /></div>
  <div><asp:Button ID="btnCheckIn" runat="server" Text="Check In" /> <asp:Button ID="btnUndoCheckIn" runat="server" Text="Undo Check In" />
    <asp:Button ID="btnCheckOut" runat="server" Text="Check Out" /> <asp:Button ID="btnUndoCheckOut" runat="server" Text="Undo Check Out" /></div>
  <div><asp:Label ID="lblPersonalInfoSave" runat="server" /> <asp:Button ID="btnPersonalInfoSave" runat="server" Text="Save" />
    <asp:Button ID="btnPersonalInfoCancel" runat="server" Text="Cancel" /> <asp:Button ID="btnDone" runat="server" Text="Done" /></div>
</asp:Content>
