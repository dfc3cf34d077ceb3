<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="AnimalOffline.aspx.vb" Inherits="JalveZo.AnimalOffline" MasterPageFile="~/MasterPageOflineReport.master" Title="Animal Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><asp:Label ID="lbl_EntityName" runat="server" /></div>
  <div><asp:Label ID="lbl_Recorder" runat="server" /></div>
  <div><asp:Label ID="lblRecordDate" runat="server" Text="Record Date" /></div>
  <div><asp:Label ID="lblAnimalName" runat="server" Text="Animal Name" /> <zen:ZENMERELTextBox ID="txtAnimalName" runat="server" /></div>
  <div><asp:Label ID="lblTag" runat="server" Text="Tag" /> <zen:ZENMERELTextBox ID="txtTag" runat="server" /></div>
  <div><asp:Label ID="lblAnimalType" runat="server" Text="Animal Type" /> <zen:ZENMERELDropDownOffline ID="ddlAnimalType" runat="server" /></div>
  <div><asp:Label ID="lblBreed" runat="server" Text="Breed" /> <zen:ZENMERELDropDownOffline ID="ddlBreed" runat="server" /></div>
  <div><asp:Label ID="lblHairLength" runat="server" Text="Hair Length" /> <zen:ZENMERELDropDownOffline ID="ddlHairLength" runat="server" /></div>
  <div><asp:Label ID="lblHairColor" runat="server" Text="Hair Color" /> <zen:ZENMERELDropDownOffline ID="ddlHairColor" runat="server" /></div>
  <div><asp:Label ID="lblSex" runat="server" Text="Sex" /> <zen:ZENMERELDropDownOffline ID="ddlSex" runat="server" /></div>
  <div><asp:Label ID="lblAltered" runat="server" Text="Altered" /> <zen:ZENMERELDropDownOffline ID="ddlAltered" runat="server" /></div>
  <div><asp:Label ID="lblTattoo" runat="server" Text="Tattoo" /> <zen:ZENMERELTextBox ID="txtTattoo" runat="server" /></div>
  <div><asp:Label ID="lblHasChipProvider" runat="server" Text="Has Chip Provider" /> <zen:ZENMERELDropDownOffline ID="ddlHasChipProvider" runat="server" /></div>
  <div><asp:Panel ID="chipInfo" runat="server" /></div>
  <div><asp:Label ID="lblChipNumber" runat="server" Text="Chip Number" /> <zen:ZENMERELTextBox ID="txtChipNumber" runat="server" /></div>
  <div><asp:Label ID="lblChipProvider" runat="server" Text="Chip Provider" /> <zen:ZENMERELTextBox ID="txtChipProvider" runat="server" /></div>
  <div><asp:Label ID="lblFullName" runat="server" Text="Full Name" /></div>
  <div><asp:Panel ID="DigitalMediaPanel" runat="server" /></div>
  <div><asp:Label ID="lblOwner" runat="server" Text="Owner" /> <zen:ZENMERELTextBox ID="txtOwner" runat="server" /></div>
  <div><asp:Button ID="btnAddEditName" runat="server" Text="Add Edit Name" /></div>
  <div><asp:Button ID="btnRemove" runat="server" Text="Remove" /></div>
  <div><input type="hidden" id="hdnFieldId" runat="server" /></div>
  <div><asp:Label ID="lblOffense" runat="server" Text="Offense" /> <zen:ZENMERELDropDownOffline ID="ddlOffense" runat="server" /></div>
  <div id="divTicketOffense" runat="server"></div>
  <div><asp:Label ID="lblOffenseTicket" runat="server" Text="Offense Ticket" /></div>
  <div><asp:Panel ID="OffenseInfo" runat="server" /></div>
  <div>Offense Ticket <zen:ZENMERELTextBox ID="txtOffenseTicket" runat="server" /></div>
  <div><asp:Label ID="lblTicketNumber" runat="server" Text="Ticket Number" /> <zen:ZENMERELTextBox ID="txtTicketNumber" runat="server" /></div>
  <div><asp:Label ID="lblDateTime" runat="server" Text="Date Time" /> <zen:ZENMERELDatePicker ID="dtDateTicket" runat="server" /></div>
  <div>Time Ticket <zen:ZENMERELNewTimePicker ID="dtTimeTicket" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtDateTicket" /></div>
  <div><input type="hidden" id="zipQueryType" runat="server" /></div>
  <div><input type="hidden" id="zipQueryValue" runat="server" /></div>
  <div><asp:Label ID="lblCautions" runat="server" Text="Cautions" /></div>
  <div>Note <zen:ZENMERELTextBox ID="txtNote" runat="server" /></div>
  <div><asp:Button ID="btnAddCaution" runat="server" Text="Add Caution" /></div>
  <div><asp:Button ID="btnDeleteCaution" runat="server" Text="Delete Caution" /></div>
  <div>Notes <asp:ListBox ID="lbNotes" runat="server" /></div>
</asp:Content>

