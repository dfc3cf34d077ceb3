<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Warrant.aspx.vb" Inherits="JalveZo.Warrant" MasterPageFile="~/MasterPageReport.Master" Title="Warrant" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextbox" Src="~/AutoTypeTextbox.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <script type="text/javascript">function ContactChange(sender, item) { __doPostBack(sender.name, ''); }</script>
  <div><asp:Label ID="lblHeader" runat="server" Text="Header" /></div>
  <div><input type="hidden" id="gridPKID" runat="server" /></div>
  <div><input type="hidden" id="warrantID" runat="server" /></div>
  <div><asp:Label ID="lblContact" runat="server" Text="Contact" /> <zen:ZENMERELDropDown ID="ddContact" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="chbIsActive" runat="server" Text="Chb Is Active" /></div>
  <div><asp:Label ID="lblWarrant" runat="server" Text="Warrant" /> <zen:ZENMERELTextBox ID="txtWarrant" runat="server" /></div>
  <div><asp:Label ID="lblWarrantType" runat="server" Text="Warrant Type" /> <zen:ZENMERELDropDown ID="ddWarrantType" runat="server" TableName="WarrantType" /></div>
  <div><asp:Label ID="lblStatus" runat="server" Text="Status" /> <zen:ZENMERELDropDown ID="ddStatus" runat="server" TableName="Status" /></div>
  <div><asp:Panel ID="pnlViolation" runat="server" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanelViolation" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel2" runat="server" /></div>
  <div><asp:Image ID="Image2" runat="server" /></div>
  <div><uc:AutoTypeTextbox ID="attViolation" runat="server" /></div>
  <div><asp:Button ID="btnAddViolation" runat="server" Text="Add Violation" CausesValidation="False" /></div>
  <div><asp:RequiredFieldValidator ID="RFV1" runat="server" ControlToValidate="TextBox1" ErrorMessage="Required" /></div>
  <div><asp:TextBox ID="TextBox1" runat="server" style="display:none" /></div>
  <asp:Repeater ID="ViolationRepeator" runat="server">
    <ItemTemplate><div><asp:Button runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_ArrestReportViolation") %>' /> <%# Eval("Statute") %> <%# Eval("Description") %> <%# Eval("FineAmount") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Label ID="lblCounts" runat="server" Text="Counts" /> <zen:ZENMERELTextBox ID="txtCounts" runat="server" /></div>
  <div><asp:Label ID="lblCourtDate" runat="server" Text="Court Date" /> <zen:ZENMERELDatePicker ID="dateCourt" runat="server" /></div>
  <div><asp:Label ID="lblCourtTime" runat="server" Text="Court Time" /> <zen:ZENMERELNewTimePicker ID="timeCourt" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateCourt" /></div>
  <div><asp:Label ID="lblViolationType" runat="server" Text="Violation Type" /> <zen:ZENMERELDropDown ID="ddViolationType" runat="server" TableName="ViolationType" /></div>
  <div><asp:Label ID="lblCourtName" runat="server" Text="Court Name" /> <zen:ZENMERELDropDown ID="ddCourtName" runat="server" TableName="CourtName" /></div>
  <div><asp:Label ID="lblIssued" runat="server" Text="Issued" /> <zen:ZENMERELDatePicker ID="dateIssued" runat="server" /></div>
  <div><asp:Label ID="lblReceived" runat="server" Text="Received" /> <zen:ZENMERELDatePicker ID="dateReceived" runat="server" /></div>
  <div><asp:Label ID="lblDocket" runat="server" Text="Docket" /> <zen:ZENMERELTextBox ID="txtDocket" runat="server" /></div>
  <div><asp:Label ID="lblProcessed" runat="server" Text="Processed" /> <zen:ZENMERELDatePicker ID="dateProcessed" runat="server" /></div>
  <div><asp:Label ID="lblAgency" runat="server" Text="Agency" /> <zen:ZENMERELTextBox ID="txtAgency" runat="server" /></div>
  <div><asp:Label ID="lblJurisdiction" runat="server" Text="Jurisdiction" /> <zen:ZENMERELTextBox ID="txtJurisdiction" runat="server" /></div>
  <div><asp:Label ID="lblComments" runat="server" Text="Comments" /> <zen:ZENMERELTextBox ID="txtComments" runat="server" /></div>
  <div><asp:Label ID="lblORI" runat="server" Text="ORI" /> <zen:ZENMERELTextBox ID="txtORI" runat="server" /></div>
  <div><asp:Label ID="lblORN" runat="server" Text="ORN" /> <zen:ZENMERELTextBox ID="txtORN" runat="server" /></div>
  <div><asp:Label ID="lblOTN" runat="server" Text="OTN" /> <zen:ZENMERELTextBox ID="txtOTN" runat="server" /></div>
  <div><asp:Label ID="lblArrestedBy" runat="server" Text="Arrested By" /> <zen:ZENMERELTextBox ID="txtArrestedBy" runat="server" /></div>
  <div><asp:Label ID="lblAssignedTo" runat="server" Text="Assigned To" /> <zen:ZENMERELTextBox ID="txtAssignedTo" runat="server" /></div>
  <div><asp:Label ID="lblProsecutor" runat="server" Text="Prosecutor" /> <zen:ZENMERELTextBox ID="txtProsecutor" runat="server" /></div>
  <div><asp:Label ID="lblProsPhone" runat="server" Text="Pros Phone" /> <zen:ZENMERELTextBox ID="txtProsPhone" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="chbEnteredCIB" runat="server" Text="Chb Entered CIB" /></div>
  <div><asp:Label ID="lblCIBBy" runat="server" Text="CIBBy" /> <zen:ZENMERELDropDown ID="ddCIBBy" runat="server" /></div>
  <div><asp:Label ID="lblCancelledCIB" runat="server" Text="Cancelled CIB" /> <zen:ZENMERELDatePicker ID="dateCancelledCIB" runat="server" /></div>
  <div><asp:Label ID="lblAffidavit" runat="server" Text="Affidavit" /> <zen:ZENMERELTextBox ID="txtAffidavit" runat="server" /></div>
  <div><asp:Button ID="btnSave" runat="server" Text="Save" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
  <div><asp:GridView ID="gvWarrantList" runat="server" /></div>
</asp:Content>

