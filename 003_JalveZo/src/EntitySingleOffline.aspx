<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="EntitySingleOffline.aspx.vb" Inherits="JalveZo.EntitySingleOffline" MasterPageFile="~/MasterPageOflineReport.master" Title="Entity Single Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextboxOffline" Src="~/AutoTypeTextboxOffline.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <table><tr><td id="tdBAddressCaution" runat="server"></td></tr></table>
  <div>BAddress Caution <zen:ZENMERELTextBox ID="tbBAddressCaution" runat="server" /></div>
  <div><asp:Button ID="btnAddBusinessAddress" runat="server" Text="Add Business Address" /></div>
  <div><asp:Label ID="lblBPhones" runat="server" Text="BPhones" /></div>
  <div><asp:Panel ID="BPhoneInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblBphoneNumber" runat="server" Text="Bphone Number" /></div>
  <div><asp:Label ID="lblBPhoneExt" runat="server" Text="BPhone Ext" /></div>
  <div><asp:Label ID="lblBPhoneType" runat="server" Text="BPhone Type" /> <zen:ZENMERELTextBox ID="tbBphoneNumber" runat="server" /></div>
  <div>BPhone Ext <zen:ZENMERELTextBox ID="tbBPhoneExt" runat="server" /></div>
  <div>BPhone Type <zen:ZENMERELDropDownOffline ID="ddBPhoneType" runat="server" TableName="PhoneType" /></div>
  <div><input type="button" id="btnBPhoneAdd" runat="server" value="BPhone Add" /></div>
  <div><asp:Panel ID="InjuryPanel" runat="server" /></div>
  <div><asp:Label ID="lblInjuryInformation" runat="server" Text="Injury Information" /></div>
  <div><asp:Label ID="lblInjuryType" runat="server" Text="Injury Type" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryType" runat="server" TableName="InjuryType" /></div>
  <div><asp:Label ID="lblInjuryStatus" runat="server" Text="Injury Status" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryStatus" runat="server" TableName="InjuryStatus" /></div>
  <div><asp:Label ID="lblCheckThoseApply" runat="server" Text="Check Those Apply" /></div>
  <div><asp:CheckBox ID="cbInjurySlurred" runat="server" Text="Injury Slurred" /></div>
  <div><asp:CheckBox ID="cbInjuryOdor" runat="server" Text="Injury Odor" /></div>
  <div><asp:CheckBox ID="cbInjuryGait" runat="server" Text="Injury Gait" /></div>
  <div><asp:CheckBox ID="cbInjuryBloodshot" runat="server" Text="Injury Bloodshot" /></div>
  <div><asp:Label ID="lblInjuryDescription" runat="server" Text="Injury Description" /> <zen:ZENMERELTextBox ID="tbInjuryDescription" runat="server" /></div>
  <div><asp:Label ID="lblWearingGlasses" runat="server" Text="Wearing Glasses" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryWearingGlasses" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblWearingContacts" runat="server" Text="Wearing Contacts" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryWearingContacts" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblCarryingPackages" runat="server" Text="Carrying Packages" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryCarryingPackages" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryNumPackages" runat="server" Text="Injury Num Packages" /> <zen:ZENMERELTextBox ID="tbInjuryNumPackages" runat="server" /></div>
  <div><asp:Label ID="lblShoeType" runat="server" Text="Shoe Type" /> <zen:ZENMERELTextBox ID="tbInjuryShoeType" runat="server" /></div>
  <div><asp:Label ID="lblHeelType" runat="server" Text="Heel Type" /> <zen:ZENMERELTextBox ID="tbInjuryHeelType" runat="server" /></div>
  <div><asp:Label ID="lblInjuryHeelHeight" runat="server" Text="Injury Heel Height" /> <zen:ZENMERELTextBox ID="tbInjuryHeelHeight" runat="server" /></div>
  <div><asp:Label ID="lblInjurySpouseName" runat="server" Text="Injury Spouse Name" /> <zen:ZENMERELTextBox ID="tbInjurySpouseName" runat="server" /></div>
  <div><asp:Label ID="lblInjuryPhysicalDevice" runat="server" Text="Injury Physical Device" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryPhysicalDevice" runat="server" TableName="PhysicalDevice" /></div>
  <div><asp:Label ID="lblInjuryFamilyFriendNotified" runat="server" Text="Injury Family Friend Notified" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryFamilyFriendNotified" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryMedicalOffered" runat="server" Text="Injury Medical Offered" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryMedicalOffered" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryMedicalRefused" runat="server" Text="Injury Medical Refused" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryMedicalRefused" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryPhysicianReferred" runat="server" Text="Injury Physician Referred" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryPhysicianReferred" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryNoRefReason" runat="server" Text="Injury No Ref Reason" /> <zen:ZENMERELTextBox ID="tbInjuryNoRefReason" runat="server" /></div>
  <div><asp:Label ID="lblInjuryTakenToHospital" runat="server" Text="Injury Taken To Hospital" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryTakenToHospital" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryHospital" runat="server" Text="Injury Hospital" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryHospital" runat="server" TableName="InjuryHospital" /></div>
  <div><asp:Label ID="lblInjuryTransportingAgency" runat="server" Text="Injury Transporting Agency" /> <zen:ZENMERELDropDownOffline ID="ddlInjuryTransportingAgency" runat="server" TableName="InjuryTransportingAgency" /></div>
  <div><asp:Label ID="lblInjuryUnitNumber" runat="server" Text="Injury Unit Number" /> <zen:ZENMERELTextBox ID="tbInjuryUnitNumber" runat="server" /></div>
  <div><asp:Label ID="lbltimeInjuryTransport" runat="server" Text="Lbltime Injury Transport" /> <zen:ZENMERELNewTimePicker ID="timeInjuryTransport" runat="server" /></div>
  <div><asp:Panel ID="ForcePanel" runat="server" /></div>
  <div><asp:Label ID="lblArrestInformation" runat="server" Text="Arrest Information" /></div>
  <div><asp:Label ID="lblWasSubjectArrested" runat="server" Text="Was Subject Arrested" /> <zen:ZENMERELDropDownOffline ID="ddIsArrested" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblDateOfArrest" runat="server" Text="Date Of Arrest" /> <zen:ZENMERELDatePicker ID="dateArrest" runat="server" /></div>
  <div><asp:Label ID="lblArresrat" runat="server" Text="Arresrat" /></div>
  <div>Time Arrest <zen:ZENMERELNewTimePicker ID="timeArrest" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateArrest" /></div>
  <div><asp:Label ID="lblSubjectResisted" runat="server" Text="Subject Resisted" /></div>
  <div>Arrest Resist <zen:ZENMERELDropDownOffline ID="ddArrestResist" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblHandcuffsUsed" runat="server" Text="Handcuffs Used" /> <zen:ZENMERELDropDownOffline ID="ddArrestHandcuffs" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblReasonForArrest" runat="server" Text="Reason For Arrest" /> <zen:ZENMERELTextBox ID="tbArrestReason" runat="server" /></div>
  <div><asp:Label ID="lblOffenderForceUsed" runat="server" Text="Offender Force Used" /></div>
  <div><asp:Label ID="lblForceUsedByOffender" runat="server" Text="Force Used By Offender" /> <zen:ZENMERELDropDownOffline ID="ddlOffenderForce" runat="server" TableName="OffenderForceUsed" /></div>
  <div><asp:Label ID="lblOfficerForce" runat="server" Text="Officer Force" /></div>
  <div><asp:Panel ID="OffenderForceInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblForceUsedByOfficer" runat="server" Text="Force Used By Officer" /></div>
  <div><uc:AutoTypeTextboxOffline ID="ddtOfficerForce" runat="server" /></div>
  <div><input type="button" id="btnAddOfficerForce" runat="server" value="Add Officer Force" /></div>
  <div><asp:Label ID="lblForceComments" runat="server" Text="Force Comments" /> <zen:ZENMERELTextBox ID="tbForceComments" runat="server" /></div>
  <div><asp:Panel ID="pnlTrespassInfo" runat="server" /></div>
  <div><asp:Label ID="lblTrespasserInformation" runat="server" Text="Trespasser Information" /></div>
  <div><asp:Label ID="lblTrespassExpiresDate" runat="server" Text="Trespass Expires Date" /></div>
  <div>Tres Exp <zen:ZENMERELDatePicker ID="dtTresExp" runat="server" /></div>
  <div><asp:Button ID="btnPrintTres" runat="server" Text="Print Tres" /></div>
  <div>Ddtrespass Quick Date <asp:DropDownList ID="ddtrespassQuickDate" runat="server" /></div>
  <div><asp:CheckBox ID="chkQuickDate" runat="server" Text="Quick Date" /></div>
  <div><asp:Button ID="btnPrintBarring" runat="server" Text="Print Barring" /></div>
  <div><asp:Label ID="lblBarredFrom" runat="server" Text="Barred From" /> <zen:ZENMERELTextBox ID="tbBarredFrom" runat="server" /></div>
  <div><asp:Label ID="lblPoliceReferenceNumber" runat="server" Text="Police Reference Number" /> <zen:ZENMERELTextBox ID="tbPoliceRefNum" runat="server" /></div>
  <div><asp:Label ID="lblPrimaryPoliceOfficer" runat="server" Text="Primary Police Officer" /> <zen:ZENMERELTextBox ID="tbPoliceOfficer" runat="server" /></div>
  <div><asp:Label ID="lblReasonForBarring" runat="server" Text="Reason For Barring" /></div>
  <div><uc:AutoTypeTextboxOffline ID="ddtReason" runat="server" /></div>
  <div><asp:Label ID="lblAdditionalComments" runat="server" Text="Additional Comments" /></div>
  <div>Tres Cond <zen:ZENMERELTextBox ID="tbTresCond" runat="server" /></div>
  <div><asp:Label ID="lblRestrainingInformation" runat="server" Text="Restraining Information" /></div>
  <div><asp:Label ID="lblRestrainingOrderIssued" runat="server" Text="Restraining Order Issued" /></div>
  <div>Has Restrain <zen:ZENMERELDropDownOffline ID="ddHasRestrain" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblIssuingCourt" runat="server" Text="Issuing Court" /></div>
  <div>Issue Crt <zen:ZENMERELTextBox ID="tbIssueCrt" runat="server" /></div>
  <div><asp:Label ID="lblRestrainingOrder" runat="server" Text="Restraining Order" /></div>
  <div>Restrain Num <zen:ZENMERELTextBox ID="tbRestrainNum" runat="server" /></div>
  <div><asp:Label ID="lblDateRestrainExpires" runat="server" Text="Date Restrain Expires" /> <zen:ZENMERELDatePicker ID="dtRestrainExp" runat="server" /></div>
  <div><asp:Label ID="lblConditionsOfRestrainingOrder" runat="server" Text="Conditions Of Restraining Order" /></div>
  <div>Res Cond <zen:ZENMERELTextBox ID="tbResCond" runat="server" /></div>
  <div><asp:Label ID="lblVictim" runat="server" Text="Victim" /> <zen:ZENMERELDropDownOffline ID="ddResVictim" runat="server" TableName="ResVictim" /></div>
  <div><asp:Panel ID="AgencyRepPanel" runat="server" /></div>
  <div><asp:Label ID="lblAName" runat="server" Text="AName" /></div>
  <div><asp:Label ID="lblFirst" runat="server" Text="First" /></div>
  <div><asp:Label ID="lblMiddle" runat="server" Text="Middle" /></div>
  <div><asp:Label ID="lblLast" runat="server" Text="Last" /></div>
  <div><asp:Label ID="lblAName1" runat="server" Text="AName1" /></div>
  <div>AFirst Name <zen:ZENMERELTextBox ID="tbAFirstName" runat="server" /></div>
  <div>AMiddle Name <zen:ZENMERELTextBox ID="tbAMiddleName" runat="server" /></div>
  <div>ALast Name <zen:ZENMERELTextBox ID="tbALastName" runat="server" /></div>
  <div><asp:Label ID="lblTitle" runat="server" Text="Title" /> <zen:ZENMERELTextBox ID="tbAgencyTitle" runat="server" /></div>
  <div><asp:Label ID="lblBadgeNumber" runat="server" Text="Badge Number" /> <zen:ZENMERELTextBox ID="tbABadgeNumber" runat="server" /></div>
  <div><asp:Label ID="lblAgency" runat="server" Text="Agency" /></div>
  <div><uc:AutoTypeTextboxOffline ID="ddtAgency" runat="server" /></div>
  <div><input type="hidden" id="entitychange" runat="server" /></div>
  <div><input type="hidden" id="entityChangeType" runat="server" /></div>
  <div><input type="hidden" id="zipQueryType" runat="server" /></div>
  <div><input type="hidden" id="zipQueryValue" runat="server" /></div>
  <div><asp:Label ID="lblEyecolor" runat="server" Text="Eyecolor" /></div>
  <div>Gender <zen:ZENMERELDropDownOffline ID="ddlGender" runat="server" TableName="Gender" /></div>
  <div>Race <zen:ZENMERELDropDownOffline ID="ddlRace" runat="server" TableName="Race" /></div>
  <div>Height <zen:ZENMERELTextBox ID="tbHeight" runat="server" /></div>
  <div>Weight <zen:ZENMERELTextBox ID="tbWeight" runat="server" /></div>
  <div>Haircolor <zen:ZENMERELDropDownOffline ID="ddlHaircolor" runat="server" TableName="Haircolor" /></div>
  <div>Eye Color <zen:ZENMERELDropDownOffline ID="ddlEyeColor" runat="server" TableName="EyeColor" /></div>
  <asp:DataList ID="dlUnPaidCitations" runat="server">
    <ItemTemplate><div></div></ItemTemplate>
  </asp:DataList>
  <div><asp:Panel ID="DescriptionPanel" runat="server" /></div>
  <div><asp:Panel ID="FeaturesPanel" runat="server" /></div>
  <div><asp:Label ID="lblFeatures" runat="server" Text="Features" /></div>
  <div><asp:Panel ID="FeaturesInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblFeatureType" runat="server" Text="Feature Type" /> <zen:ZENMERELDropDownOffline ID="ddlDistinguishingFeature" runat="server" TableName="DistinguishingFeature" /></div>
  <div><asp:Label ID="lblDescription" runat="server" Text="Description" /> <zen:ZENMERELTextBox ID="tbFeatureDescription" runat="server" /></div>
  <div><input type="button" id="btnAddFeature" runat="server" value="Add Feature" /></div>
  <div><asp:Panel ID="AssociatesPanel" runat="server" /></div>
  <div><asp:Label ID="lblassociate" runat="server" Text="Lblassociate" /></div>
  <div><asp:Panel ID="AssociateInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblAssociateType" runat="server" Text="Associate Type" /> <zen:ZENMERELDropDownOffline ID="ddlAssociateType" runat="server" TableName="AssociateType" /></div>
  <div><asp:Label ID="lblAssociateName" runat="server" Text="Associate Name" /> <zen:ZENMERELTextBox ID="tbAssociateName" runat="server" /></div>
  <div><input type="button" id="btnAddAssociate" runat="server" value="Add Associate" /></div>
  <div><asp:Panel ID="CautionsPanel" runat="server" /></div>
  <div><asp:Label ID="lblCautionPanel" runat="server" Text="Caution Panel" /></div>
  <div><asp:Panel ID="CautionsInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblCautionType" runat="server" Text="Caution Type" /> <zen:ZENMERELDropDownOffline ID="ddlCautionType" runat="server" TableName="CautionType" /></div>
  <div><asp:Label ID="lblNote" runat="server" Text="Note" /></div>
  <div>Caution <zen:ZENMERELTextBox ID="tbCaution" runat="server" /></div>
  <div><input type="button" id="btnAddCaution" runat="server" value="Add Caution" /></div>
  <div><asp:Panel ID="AliasPanel" runat="server" /></div>
  <div><asp:Label ID="lblAlias" runat="server" Text="Alias" /></div>
  <div><asp:Panel ID="AliasInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblNameType" runat="server" Text="Name Type" /> <zen:ZENMERELDropDownOffline ID="ddlAliasType" runat="server" TableName="AliasType" /></div>
  <div><asp:Label ID="lblName" runat="server" Text="Name" /> <zen:ZENMERELTextBox ID="tbAliasName" runat="server" /></div>
  <div><input type="button" id="btnAddAlias" runat="server" value="Add Alias" /></div>
  <div><asp:Panel ID="PanelOtherIDS" runat="server" /></div>
  <div><asp:Label ID="lblOtherIDS" runat="server" Text="Other IDS" /></div>
  <div><asp:Panel ID="OtherIDSInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblOtherIdType" runat="server" Text="Other Id Type" /> <zen:ZENMERELDropDownOffline ID="ddOtherIDSType" runat="server" TableName="OtherIDSType" /></div>
  <div><asp:Label ID="lblOtherIDNumber" runat="server" Text="Other IDNumber" /> <zen:ZENMERELTextBox ID="tbOtherIDS" runat="server" /></div>
  <div><input type="button" id="btnAddOtherIDS" runat="server" value="Add Other IDS" /></div>
  <div><asp:Panel ID="BusinessNamePanel" runat="server" /></div>
  <div><asp:Label ID="lblBusinessName" runat="server" Text="Business Name" /> <zen:ZENMERELTextBox ID="tbBusinessName" runat="server" /></div>
  <div><asp:Label ID="lblBusinessType" runat="server" Text="Business Type" /> <zen:ZENMERELDropDownOffline ID="ddBusinessType" runat="server" TableName="ContactType" /></div>
  <div><asp:Label ID="lblBAddress" runat="server" Text="BAddress" /></div>
  <div><asp:Label ID="lblBStreetNumber" runat="server" Text="BStreet Number" /></div>
  <div><asp:Label ID="lblBDirection" runat="server" Text="BDirection" /></div>
  <div><asp:Label ID="lblBStreetName" runat="server" Text="BStreet Name" /></div>
  <div><asp:Label ID="lblBStreetType" runat="server" Text="BStreet Type" /></div>
  <div><asp:Label ID="lblBAptSte" runat="server" Text="BApt Ste" /></div>
  <div>BStreet Number <zen:ZENMERELTextBox ID="tbBStreetNumber" runat="server" /></div>
  <div>BStreet Direction <zen:ZENMERELDropDownOffline ID="ddlBStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>BStreet Name <zen:ZENMERELTextBox ID="tbBStreetName" runat="server" /></div>
  <div>BStreet Type <zen:ZENMERELDropDownOffline ID="ddlBStreetType" runat="server" TableName="StreetType" /></div>
  <div>BApt Ste <zen:ZENMERELTextBox ID="tbBAptSte" runat="server" /></div>
  <div><asp:Label ID="lblBCity" runat="server" Text="BCity" /></div>
  <div><asp:Label ID="lblBState" runat="server" Text="BState" /></div>
  <div><asp:Label ID="lblBZipCode" runat="server" Text="BZip Code" /></div>
  <div><asp:Label ID="lblBAddressType" runat="server" Text="BAddress Type" /></div>
  <div>BCity <zen:ZENMERELTextBox ID="tbBCity" runat="server" /></div>
  <div>BState <zen:ZENMERELTextBox ID="tbBState" runat="server" /></div>
  <div>BZip <zen:ZENMERELTextBox ID="tbBZip" runat="server" /></div>
  <div><asp:Label ID="Label1B" runat="server" Text="Label1 B" /></div>
  <div>BAddress Type <zen:ZENMERELDropDownOffline ID="ddlBAddressType" runat="server" TableName="AddressType" /></div>
  <div><asp:CheckBox ID="chkBHasCaution" runat="server" Text="BHas Caution" /></div>
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><asp:Label ID="lbl_EntityName" runat="server" Text="Entity Name" /></div>
  <div><asp:Label ID="lbl_Recorder" runat="server" Text="Recorder" /></div>
  <div><asp:Label ID="lblRecordDate" runat="server" Text="Record Date" /></div>
  <asp:DataList ID="dlTabs" runat="server" RepeatDirection="Horizontal">
    <ItemTemplate><asp:HyperLink ID="lnkTab" runat="server" /></ItemTemplate>
  </asp:DataList>
  <div><asp:Label ID="validator" runat="server" Text="Validator" /></div>
  <div><asp:Panel ID="NameAddressPanel" runat="server" /></div>
  <div><asp:Label ID="lblContactType" runat="server" Text="Contact Type" /> <zen:ZENMERELDropDownOffline ID="ddlContactType" runat="server" TableName="ContactType" /></div>
  <div><asp:CheckBox ID="cbIncludeArrest" runat="server" Text="Include Arrest" /></div>
  <div><asp:CheckBox ID="cbIncludeInjury" runat="server" Text="Include Injury" /></div>
  <div><asp:CheckBox ID="cbIncludeForce" runat="server" Text="Include Force" /></div>
  <div><asp:CheckBox ID="cbIncludeTrespass" runat="server" Text="Include Trespass" /></div>
  <div><asp:CheckBox ID="cbIncludeRestrain" runat="server" Text="Include Restrain" /></div>
  <div><asp:Panel ID="DigitalMediaPanel" runat="server" /></div>
  <div><asp:Label ID="lblContactInformation" runat="server" Text="Contact Information" /></div>
  <div><asp:Label ID="lblContactName" runat="server" Text="Contact Name" /></div>
  <div><asp:Label ID="lblFirstName" runat="server" Text="First Name" /></div>
  <div><asp:Label ID="lblMiddleName" runat="server" Text="Middle Name" /></div>
  <div><asp:Label ID="lblLastName" runat="server" Text="Last Name" /></div>
  <div><asp:Label ID="lblDOB" runat="server" Text="DOB" /></div>
  <div><asp:Label ID="lblAge" runat="server" Text="Age" /></div>
  <div>First Name <zen:ZENMERELTextBox ID="tbFirstName" runat="server" /></div>
  <div>Middle Name <zen:ZENMERELTextBox ID="tbMiddleName" runat="server" /></div>
  <div>Last Name <zen:ZENMERELTextBox ID="tbLastName" runat="server" /></div>
  <div>Date DOB <zen:ZENMERELDatePicker ID="dateDOB" runat="server" /></div>
  <div><asp:Label ID="lblPersonAge" runat="server" Text="Person Age" /></div>
  <div><asp:Label ID="lblAddress" runat="server" Text="Address" /></div>
  <div><asp:Label ID="lblStreetNumber" runat="server" Text="Street Number" /></div>
  <div><asp:Label ID="lblStreetDirection" runat="server" Text="Street Direction" /></div>
  <div><asp:Label ID="lblStreetName" runat="server" Text="Street Name" /></div>
  <div><asp:Label ID="lblStreetType" runat="server" Text="Street Type" /></div>
  <div><asp:Label ID="lblAptSte" runat="server" Text="Apt Ste" /></div>
  <div>Street Number <zen:ZENMERELTextBox ID="tbStreetNumber" runat="server" /></div>
  <div>Street Direction <zen:ZENMERELDropDownOffline ID="ddlStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbStreetName" runat="server" /></div>
  <div>Street Type <zen:ZENMERELDropDownOffline ID="ddlStreetType" runat="server" TableName="StreetType" /></div>
  <div>Apt Ste <zen:ZENMERELTextBox ID="tbAptSte" runat="server" /></div>
  <div><asp:Label ID="lblCity" runat="server" Text="City" /></div>
  <div><asp:Label ID="lblState" runat="server" Text="State" /></div>
  <div><asp:Label ID="lblZip" runat="server" Text="Zip" /></div>
  <div><asp:Label ID="lblAddressType" runat="server" Text="Address Type" /></div>
  <div>City <zen:ZENMERELTextBox ID="tbCity" runat="server" /></div>
  <div>State <zen:ZENMERELTextBox ID="tbState" runat="server" /></div>
  <div>Zip <zen:ZENMERELTextBox ID="tbZip" runat="server" /></div>
  <div><asp:Label ID="zipCheck" runat="server" Text="Zip Check" /></div>
  <div>Address Type <zen:ZENMERELDropDownOffline ID="ddlAddressType" runat="server" TableName="AddressType" /></div>
  <div><asp:CheckBox ID="chkHasCaution" runat="server" Text="Has Caution" /></div>
  <table><tr><td id="tdAddressCaution" runat="server"></td></tr></table>
  <div>Address Caution <zen:ZENMERELTextBox ID="tbAddressCaution" runat="server" /></div>
  <div><asp:Button ID="btnAddAddress" runat="server" Text="Add Address" /></div>
  <div><asp:Label ID="lblPhones" runat="server" Text="Phones" /></div>
  <div><asp:Panel ID="PhoneInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblPhoneNumber" runat="server" Text="Phone Number" /></div>
  <div><asp:Label ID="lblPhoneExt" runat="server" Text="Phone Ext" /></div>
  <div><asp:Label ID="lblPhoneType" runat="server" Text="Phone Type" /> <zen:ZENMERELTextBox ID="tbPhoneNumber" runat="server" /></div>
  <div>Phone Ext <zen:ZENMERELTextBox ID="tbPhoneExt" runat="server" /></div>
  <div>Phone Type <zen:ZENMERELDropDownOffline ID="ddlPhoneType" runat="server" TableName="PhoneType" /></div>
  <div><input type="button" id="btnAddPhone" runat="server" value="Add Phone" /></div>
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
</asp:Content>

