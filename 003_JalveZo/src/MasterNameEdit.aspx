<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MasterNameEdit.aspx.vb" Inherits="JalveZo.MasterNameEdit" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Master Name Edit</title></head>
<body>
<form id="form1" runat="server">
  <div><asp:Label ID="lblContactInformation" runat="server" Text="Contact Information" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanelEntityWebService" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel3" runat="server" /></div>
  <div><asp:Image ID="Image4" runat="server" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanel1" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel4" runat="server" /></div>
  <div><asp:Image ID="Image3" runat="server" /></div>
  <div><asp:Label ID="lblContactName" runat="server" Text="Contact Name" /></div>
  <div><asp:Label ID="lblFirstName" runat="server" Text="First Name" /></div>
  <div><asp:Label ID="lblMiddleName" runat="server" Text="Middle Name" /></div>
  <div><asp:Label ID="lblLastName" runat="server" Text="Last Name" /></div>
  <div><asp:Label ID="lblDOB" runat="server" Text="DOB" /></div>
  <div>First Name <zen:ZENMERELTextBox ID="tbFirstName" runat="server" /></div>
  <div>Middle Name <zen:ZENMERELTextBox ID="tbMiddleName" runat="server" /></div>
  <div>Last Name <zen:ZENMERELTextBox ID="tbLastName" runat="server" /></div>
  <div>Date DOB <zen:ZENMERELDatePicker ID="dateDOB" runat="server" /></div>
  <div><asp:Label ID="lblPersonAge" runat="server" Text="Person Age" /></div>
  <div><asp:Label ID="lblAddress" runat="server" Text="Address" /></div>
  <div><rad:RadAjaxPanel ID="AddressAjaxPanel" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AddressLoadingPanel" runat="server" /></div>
  <div><asp:Image ID="imgPersonInfoLoading" runat="server" /></div>
  <div><asp:Label ID="lblStreetNumber" runat="server" Text="Street Number" /></div>
  <div><asp:Label ID="lblStreetDirection" runat="server" Text="Street Direction" /></div>
  <div><asp:Label ID="lblStreetName" runat="server" Text="Street Name" /></div>
  <div><asp:Label ID="lblStreetType" runat="server" Text="Street Type" /></div>
  <div><asp:Label ID="lblAptSte" runat="server" Text="Apt Ste" /></div>
  <div>Street Number <zen:ZENMERELTextBox ID="tbStreetNumber" runat="server" /></div>
  <div>Street Direction <zen:ZENMERELDropDown ID="ddlStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbStreetName" runat="server" /></div>
  <div>Street Type <zen:ZENMERELDropDown ID="ddlStreetType" runat="server" TableName="StreetType" /></div>
  <div>Apt Ste <zen:ZENMERELTextBox ID="tbAptSte" runat="server" /></div>
  <div><asp:Label ID="lblCity" runat="server" Text="City" /></div>
  <div><asp:Label ID="lblState" runat="server" Text="State" /></div>
  <div><asp:Label ID="lblZip" runat="server" Text="Zip" /></div>
  <div><asp:Label ID="lblAddressType" runat="server" Text="Address Type" /></div>
  <div>City <zen:ZENMERELTextBox ID="tbCity" runat="server" /></div>
  <div>State <zen:ZENMERELTextBox ID="tbState" runat="server" /></div>
  <div>Zip <zen:ZENMERELTextBox ID="tbZip" runat="server" /></div>
  <div><asp:Label ID="zipCheck" runat="server" Text="Zip Check" /></div>
  <div>Address Type <zen:ZENMERELDropDown ID="ddlAddressType" runat="server" TableName="AddressType" /></div>
  <div><asp:CheckBox ID="chkHasCaution" runat="server" Text="Has Caution" /></div>
  <table><tr><td id="tdAddressCaution" runat="server"></td></tr></table>
  <div>Address Caution <zen:ZENMERELTextBox ID="tbAddressCaution" runat="server" /></div>
  <div><asp:Button ID="btnAddAddress" runat="server" Text="Add Address" /></div>
  <div><asp:Label ID="lblAddressMessage" runat="server" Text="Address Message" /></div>
  <div id="AddressDiv" runat="server"></div>
  <asp:DataList ID="rptAddressList" runat="server">
    <ItemTemplate><div><%# Eval("AddressType") %> <%# Eval("Address") %>
      <asp:Label ID="lblCaution" runat="server" Text='<%# Eval("Caution") %>' />
      <asp:Button ID="btnEditAddress" runat="server" Text="Edit" CommandName="Edit" CommandArgument='<%# Eval("pk_EntityAddress") %>' />
      <asp:Button ID="btnDeleteAddress" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityAddress") %>' /></div></ItemTemplate>
  </asp:DataList>
  <div><asp:Label ID="lblPhones" runat="server" Text="Phones" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanel2" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel1" runat="server" /></div>
  <div><asp:Image ID="Image1" runat="server" /></div>
  <div><asp:Panel ID="PhoneInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblPhoneNumber" runat="server" Text="Phone Number" /></div>
  <div><asp:Label ID="lblPhoneExt" runat="server" Text="Phone Ext" /></div>
  <div><asp:Label ID="lblPhoneType" runat="server" Text="Phone Type" /> <zen:ZENMERELTextBox ID="tbPhoneNumber" runat="server" /></div>
  <div>Phone Ext <zen:ZENMERELTextBox ID="tbPhoneExt" runat="server" /></div>
  <div>Phone Type <zen:ZENMERELDropDown ID="ddlPhoneType" runat="server" TableName="PhoneType" /></div>
  <div><asp:Button ID="btnAddPhone" runat="server" Text="Add Phone" /></div>
  <asp:Repeater ID="PhoneRepeater" runat="server">
    <ItemTemplate><div>
      <asp:Button runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityPhone") %>' /> <%# Eval("PhoneType") %> <%# Eval("PhoneNumber") %> <%# Eval("Extension") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Label ID="lblEmail" runat="server" Text="Email" /> <zen:ZENMERELTextBox ID="txtEmail" runat="server" /></div>
  <div><asp:Label ID="lblDescription1" runat="server" Text="Description1" /></div>
  <div><asp:Label ID="lblDriverLicense1" runat="server" Text="Driver License1" /></div>
  <div><asp:Label ID="lblDriversLicense" runat="server" Text="Drivers License" /></div>
  <div><asp:Label ID="lblDriversLicenseState" runat="server" Text="Drivers License State" /></div>
  <div><asp:Label ID="lblSSNumber" runat="server" Text="SSNumber" /></div>
  <div>Drivers License <zen:ZENMERELTextBox ID="tbDriversLicense" runat="server" /></div>
  <div>Drivers License State <zen:ZENMERELTextBox ID="tbDriversLicenseState" runat="server" /></div>
  <div>SSNumber <zen:ZENMERELTextBox ID="tbSSNumber" runat="server" /></div>
  <div><asp:Label ID="lblDescription2" runat="server" Text="Description2" /></div>
  <div><asp:Label ID="lblGender" runat="server" Text="Gender" /></div>
  <div><asp:Label ID="lblRace" runat="server" Text="Race" /></div>
  <div><asp:Label ID="lblHeight" runat="server" Text="Height" /></div>
  <div><asp:Label ID="lblWeight" runat="server" Text="Weight" /></div>
  <div><asp:Label ID="lblHairColor" runat="server" Text="Hair Color" /></div>
  <div><asp:Label ID="lblEyecolor" runat="server" Text="Eyecolor" /></div>
  <div>Gender <zen:ZENMERELDropDown ID="ddlGender" runat="server" TableName="Gender" /></div>
  <div>Race <zen:ZENMERELDropDown ID="ddlRace" runat="server" TableName="Race" /></div>
  <div>Height <zen:ZENMERELTextBox ID="tbHeight" runat="server" /></div>
  <div>Weight <zen:ZENMERELTextBox ID="tbWeight" runat="server" /></div>
  <div>Haircolor <zen:ZENMERELDropDown ID="ddlHaircolor" runat="server" TableName="Haircolor" /></div>
  <div>Eye Color <zen:ZENMERELDropDown ID="ddlEyeColor" runat="server" TableName="EyeColor" /></div>
  <table id="tblGrid" runat="server"><tr><td></td></tr></table>
  <div><asp:Label ID="lblDate" runat="server" Text="Date" /></div>
  <div><asp:Label ID="lblContactType" runat="server" Text="Contact Type" /></div>
  <div><asp:Label ID="lblReport" runat="server" Text="Report" /></div>
  <div id="divGrid" runat="server"></div>
  <asp:DataList ID="dlParent" runat="server">
    <ItemTemplate><div><%# Eval("ReportDate", "{0:d}") %> <%# Eval("ContactType") %> <asp:HyperLink ID="hlReport" runat="server" Text='<%# Eval("ReportType") & " " & Eval("ReferenceNumber") %>' /></div></ItemTemplate>
  </asp:DataList>
  <div><asp:Panel ID="pnlAditionalInfo" runat="server" /></div>
  <div><asp:Panel ID="FeaturesPanel" runat="server" /></div>
  <div><asp:Panel ID="FeaturesInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblFeatureType" runat="server" Text="Feature Type" /> <zen:ZENMERELDropDown ID="ddlDistinguishingFeature" runat="server" TableName="DistinguishingFeature" /></div>
  <div><asp:Label ID="lblDescription" runat="server" Text="Description" /> <zen:ZENMERELTextBox ID="tbFeatureDescription" runat="server" /></div>
  <div><asp:Button ID="btnAddFeature" runat="server" Text="Add Feature" /></div>
  <asp:Repeater ID="FeatureRepeater" runat="server">
    <ItemTemplate><div>
      <asp:Button runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityDistinguishingFeatures") %>' /> <%# Eval("DistinguishingFeature") %> <%# Eval("Description") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Panel ID="AssociatesPanel" runat="server" /></div>
  <div><asp:Panel ID="AssociateInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblAssociateType" runat="server" Text="Associate Type" /> <zen:ZENMERELDropDown ID="ddlAssociateType" runat="server" TableName="AssociateType" /></div>
  <div><asp:Label ID="lblAssociateName" runat="server" Text="Associate Name" /> <zen:ZENMERELTextBox ID="tbAssociateName" runat="server" /></div>
  <div><asp:Button ID="btnAddAssociate" runat="server" Text="Add Associate" /></div>
  <asp:Repeater ID="AssociateRepeater" runat="server">
    <ItemTemplate><div>
      <asp:Button runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityKnownAssociate") %>' /> <%# Eval("KnownAssociateType") %> <%# Eval("Associate") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Panel ID="CautionsPanel" runat="server" /></div>
  <div><asp:Panel ID="CautionsInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblCautionType" runat="server" Text="Caution Type" /> <zen:ZENMERELDropDown ID="ddlCautionType" runat="server" TableName="CautionType" /></div>
  <div><asp:Label ID="lblNote" runat="server" Text="Note" /></div>
  <div>Caution <zen:ZENMERELTextBox ID="tbCaution" runat="server" /></div>
  <div><asp:Button ID="btnAddCaution" runat="server" Text="Add Caution" /></div>
  <asp:Repeater ID="CautionRepeater" runat="server">
    <ItemTemplate><div>
      <asp:Button runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityUseCaution") %>' /> <%# Eval("CautionType") %> <%# Eval("Note") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Panel ID="AliasPanel" runat="server" /></div>
  <div><asp:Panel ID="AliasInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblNameType" runat="server" Text="Name Type" /> <zen:ZENMERELDropDown ID="ddlAliasType" runat="server" TableName="AliasType" /></div>
  <div><asp:Label ID="lblName" runat="server" Text="Name" /> <zen:ZENMERELTextBox ID="tbAliasName" runat="server" /></div>
  <div><asp:Button ID="btnAddAlias" runat="server" Text="Add Alias" /></div>
  <asp:Repeater ID="AliasRepeater" runat="server">
    <ItemTemplate><div>
      <asp:Button runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityOtherNames") %>' /> <%# Eval("OtherNameType") %> <%# Eval("Name") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Panel ID="PanelOtherIDS" runat="server" /></div>
  <div><asp:Panel ID="OtherIDSInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblOtherIdType" runat="server" Text="Other Id Type" /> <zen:ZENMERELDropDown ID="ddOtherIDSType" runat="server" TableName="OtherIDSType" /></div>
  <div><asp:Label ID="lblOtherIDNumber" runat="server" Text="Other IDNumber" /> <zen:ZENMERELTextBox ID="tbOtherIDS" runat="server" /></div>
  <div><asp:Button ID="btnAddOtherIDS" runat="server" Text="Add Other IDS" /></div>
  <asp:Repeater ID="OtherIDSRepeater" runat="server">
    <ItemTemplate><div>
      <asp:Button runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityOtherID") %>' /> <%# Eval("IDNumberType") %> <%# Eval("Number") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Button ID="btnSave" runat="server" Text="Save" /></div>
  <div><asp:Button ID="btnCancel" runat="server" Text="Cancel" /></div>
  <div><asp:Label ID="lblMessage" runat="server" Text="Message" /></div>
</form>
</body>
</html>

