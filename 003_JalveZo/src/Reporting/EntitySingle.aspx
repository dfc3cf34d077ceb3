<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="EntitySingle.aspx.vb" Inherits="JalveZo.EntitySingle" MasterPageFile="~/MasterPageReport.Master" Title="Entity Single" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="Telerik.WebControls" Namespace="Telerik.WebControls" TagPrefix="rad" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ComponentArt" %>
<%@ Register TagPrefix="uc" TagName="Agency" Src="~/Agency.ascx" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextbox" Src="~/AutoTypeTextbox.ascx" %>
<%@ Register TagPrefix="uc" TagName="Force" Src="~/Force.ascx" %>
<%@ Register TagPrefix="uc" TagName="ZENMERELTreeIncident" Src="~/Admin/ZENMERELTreeIncident.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div>Time Offence <zen:ZENMERELNewTimePicker ID="timeOffence" runat="server" /></div>
  <div><asp:Label ID="lblArrestLocation" runat="server" Text="Arrest Location" /> <zen:ZENMERELTextBox ID="txtArrestLocation" runat="server" /></div>
  <div><asp:Label ID="lblArrestDate" runat="server" Text="Arrest Date" /> <zen:ZENMERELDatePicker ID="dateArrestCharges" runat="server" /></div>
  <div><asp:Label ID="lblArrestTime" runat="server" Text="Arrest Time" /> <zen:ZENMERELNewTimePicker ID="timeArrestCharges" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateArrestCharges" /></div>
  <div><asp:Label ID="lblCourtLocation" runat="server" Text="Court Location" /></div>
  <div><rad:RadAjaxPanel ID="CourtLocationRadAjaxPanel" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanelCourtLocation" runat="server" /></div>
  <div><asp:Image ID="Image13" runat="server" /></div>
  <div>Court Location <zen:ZENMERELDropDown ID="ddCourtLocation" runat="server" TableName="CourtName" /></div>
  <div><asp:Button ID="btnCourtLocation" runat="server" Text="Court Location" /></div>
  <div><asp:Label ID="lblCourtDate" runat="server" Text="Court Date" /> <zen:ZENMERELDatePicker ID="dateCourt" runat="server" /></div>
  <div><asp:Label ID="lblCourtTime" runat="server" Text="Court Time" /> <zen:ZENMERELNewTimePicker ID="timeCourt" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateCourt" /></div>
  <div><asp:Panel ID="SearchInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblSelectParentReport" runat="server" Text="Select Parent Report" /> <zen:ZENMERELTextBox ID="tbSearchInput" runat="server" /></div>
  <div><asp:Button ID="btnGoSearch" runat="server" Text="Go Search" /></div>
  <div><asp:Label ID="lblFromDate" runat="server" Text="From Date" /> <zen:ZENMERELDatePicker ID="dateRefineDate" runat="server" /></div>
  <div><asp:Label ID="lblToDate" runat="server" Text="To Date" /> <zen:ZENMERELDatePicker ID="dateEndDate" runat="server" /></div>
  <div><asp:Label ID="lblerror" runat="server" Text="Lblerror" /></div>
  <div><asp:Label ID="lblSearchBy" runat="server" Text="Search By" /></div>
  <div><asp:Label ID="lblRecordsMessage" runat="server" Text="Records Message" /></div>
  <table><tr id="trSearchResultRepeater" runat="server"><td></td></tr></table>
  <asp:Repeater ID="SearchResultRepeater" runat="server">
    <ItemTemplate><div><asp:LinkButton ID="lnkSelect" runat="server" CommandName="Select" /></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Label ID="lblChargesMsg" runat="server" Text="Charges Msg" /></div>
  <div><asp:Panel ID="pnlViolation" runat="server" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanelViolation" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel6" runat="server" /></div>
  <div><asp:Image ID="Image7" runat="server" /></div>
  <div><asp:Label ID="lblCrimeClass" runat="server" Text="Crime Class" /></div>
  <div><uc:AutoTypeTextbox ID="attViolation" runat="server" /></div>
  <div><asp:Button ID="btnAddViolation" runat="server" Text="Add Violation" /></div>
  <div>Text Box1 <asp:TextBox ID="TextBox1" runat="server" /></div>
  <div><asp:HiddenField ID="hdnIsVisibleFineAmount" runat="server" /></div>
  <div>Crime Class <zen:ZENMERELDropDown ID="ddCrimeClass" runat="server" TableName="CrimeClass" /></div>
  <table><tr><td id="tdViolationRepeator" runat="server"></td></tr></table>
  <asp:Repeater ID="ViolationRepeator" runat="server">
    <ItemTemplate><div><asp:Button ID="btnDelete" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_ArrestReportViolation") %>' /> <%# Eval("Statute") %> <%# Eval("Description") %> <%# Eval("FineAmount") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Label ID="lblAttempted" runat="server" Text="Attempted" /> <zen:ZENMERELDropDown ID="ddAttempted" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblArrestedBy" runat="server" Text="Arrested By" /> <zen:ZENMERELDropDown ID="ddArrestedBy" runat="server" TableName="ArrestedBy" /></div>
  <div><asp:Label ID="lblComments" runat="server" Text="Comments" /> <zen:ZENMERELTextBox ID="txtComments" runat="server" /></div>
  <div><asp:Label ID="lblMotherName" runat="server" Text="Mother Name" /> <zen:ZENMERELTextBox ID="txtMotherFirst" runat="server" /></div>
  <div><asp:Label ID="lblFatherName" runat="server" Text="Father Name" /> <zen:ZENMERELTextBox ID="txtFatherFirst" runat="server" /></div>
  <div><asp:Label ID="lblOccupation" runat="server" Text="Occupation" /> <zen:ZENMERELTextBox ID="txtOccupation" runat="server" /></div>
  <div><asp:Label ID="lblEmployer" runat="server" Text="Employer" /> <zen:ZENMERELTextBox ID="txtEmployer" runat="server" /></div>
  <div><asp:Label ID="lblPhone" runat="server" Text="Phone" /> <zen:ZENMERELTextBox ID="txtPhone" runat="server" /></div>
  <div><asp:Button ID="btnChargesPrint" runat="server" Text="Charges Print" /></div>
  <div><asp:Panel ID="pnlIntakeInformation" runat="server" /></div>
  <table><tr id="trMain" runat="server"><td></td></tr></table>
  <div><input type="hidden" id="phoneCallID" runat="server" /></div>
  <div><asp:Panel ID="pnlSubjectDescription" runat="server" /></div>
  <div><asp:Label ID="lblInjuries" runat="server" Text="Injuries" /> <zen:ZENMERELTextBox ID="txtInjuries" runat="server" /></div>
  <div><asp:Label ID="lblAppearance" runat="server" Text="Appearance" /> <zen:ZENMERELTextBox ID="txtAppearance" runat="server" /></div>
  <div><asp:Label ID="lblClothing" runat="server" Text="Clothing" /> <zen:ZENMERELTextBox ID="txtClothing" runat="server" /></div>
  <div><asp:Label ID="lblBuild" runat="server" Text="Build" /> <zen:ZENMERELTextBox ID="txtBuild" runat="server" /></div>
  <div><asp:Label ID="lblSkinTone" runat="server" Text="Skin Tone" /> <zen:ZENMERELTextBox ID="txtSkinTone" runat="server" /></div>
  <div><asp:Label ID="lblHairLength" runat="server" Text="Hair Length" /> <zen:ZENMERELTextBox ID="txtHairLength" runat="server" /></div>
  <div><asp:Label ID="lblEyeAppearance" runat="server" Text="Eye Appearance" /> <zen:ZENMERELTextBox ID="txtEyeAppearance" runat="server" /></div>
  <div><asp:Label ID="lblComplexion" runat="server" Text="Complexion" /> <zen:ZENMERELTextBox ID="txtComplexion" runat="server" /></div>
  <div><asp:Label ID="lblHairStyle" runat="server" Text="Hair Style" /> <zen:ZENMERELTextBox ID="txtHairStyle" runat="server" /></div>
  <div><asp:Label ID="lblMustache" runat="server" Text="Mustache" /> <zen:ZENMERELDropDown ID="ddMustache" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblHanded" runat="server" Text="Handed" /> <zen:ZENMERELDropDown ID="ddhanded" runat="server" TableName="Handed" /></div>
  <div><asp:Label ID="lblScars" runat="server" Text="Scars" /> <zen:ZENMERELTextBox ID="txtScars" runat="server" /></div>
  <div><asp:Label ID="lblSuicide" runat="server" Text="Suicide" /> <zen:ZENMERELTextBox ID="txtSuicideRemarks" runat="server" /></div>
  <div><asp:Label ID="lblSubjectArmed" runat="server" Text="Subject Armed" /> <zen:ZENMERELTextBox ID="txtSubjectArmed" runat="server" /></div>
  <div><asp:Label ID="lblSubjectBehaviour" runat="server" Text="Subject Behaviour" /> <zen:ZENMERELTextBox ID="txtSubjectBehaviour" runat="server" /></div>
  <div><asp:Label ID="lblTeeth" runat="server" Text="Teeth" /> <zen:ZENMERELTextBox ID="txtTeeth" runat="server" /></div>
  <div><asp:Label ID="lblSpeech" runat="server" Text="Speech" /> <zen:ZENMERELTextBox ID="txtSpeech" runat="server" /></div>
  <div><asp:Label ID="lblGlasses" runat="server" Text="Glasses" /> <zen:ZENMERELDropDown ID="ddGlasses" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblBeard" runat="server" Text="Beard" /> <zen:ZENMERELDropDown ID="ddbeard" runat="server" TableName="YesNo" /></div>
  <div><asp:Panel ID="Panel4" runat="server" /></div>
  <div><asp:Label ID="lblCallMadeto" runat="server" Text="Call Madeto" /> <zen:ZENMERELTextBox ID="txtCallTo" runat="server" /></div>
  <div><asp:Label ID="lblCallDate" runat="server" Text="Call Date" /> <zen:ZENMERELDatePicker ID="datePhoneCallDate" runat="server" /></div>
  <div><asp:Label ID="lblCallNumber" runat="server" Text="Call Number" /> <zen:ZENMERELTextBox ID="txtPhoneNo" runat="server" /></div>
  <div><asp:Label ID="lblCallTime" runat="server" Text="Call Time" /> <zen:ZENMERELNewTimePicker ID="datePhoneCallTime" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$datePhoneCallDate" /></div>
  <div><asp:Button ID="btnAddCall" runat="server" Text="Add Call" /></div>
  <asp:Repeater ID="PhoneCallRepeater" runat="server">
    <ItemTemplate><div><asp:Button ID="btnDelete" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityListItem") %>' /> <%# Eval("Item1") %> <%# Eval("Item2") %> <%# Eval("Item3") %> <%# Eval("Item4") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Panel ID="pnlSubjectMirandaInfo" runat="server" /></div>
  <div><asp:Label ID="lblMirandaReadDate" runat="server" Text="Miranda Read Date" /> <zen:ZENMERELDatePicker ID="dateMirandaReadDate" runat="server" /></div>
  <div><asp:Label ID="lblMirandaReadTime" runat="server" Text="Miranda Read Time" /> <zen:ZENMERELNewTimePicker ID="dateMirandaReadTime" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateMirandaReadDate" /></div>
  <div><asp:Label ID="lblMirandaReadBy" runat="server" Text="Miranda Read By" /> <zen:ZENMERELTextBox ID="txtMirandaReadBy" runat="server" /></div>
  <div><asp:Panel ID="pnlSubjectReleaseInfo" runat="server" /></div>
  <div><asp:Label ID="lblReleaseNotes" runat="server" Text="Release Notes" /> <zen:ZENMERELTextBox ID="txtSubjectReleaseInfo" runat="server" /></div>
  <div><asp:Label ID="lblWitness1" runat="server" Text="Witness1" /> <zen:ZENMERELTextBox ID="txtWitness1" runat="server" /></div>
  <div><asp:Label ID="lblWitness2" runat="server" Text="Witness2" /> <zen:ZENMERELTextBox ID="txtWitness2" runat="server" /></div>
  <div><asp:Label ID="lblPrintOption" runat="server" Text="Print Option" /> <asp:RadioButtonList ID="rblPrintOptions" runat="server" /></div>
  <div><asp:Button ID="btnMirandaWarning" runat="server" Text="Miranda Warning" /></div>
  <div><asp:Button ID="btnPrintIntakeForm" runat="server" Text="Print Intake Form" /></div>
  <div><asp:Button ID="btnPrintLog" runat="server" Text="Print Log" /></div>
  <div><asp:Panel ID="pnlJailLog" runat="server" /></div>
  <div><asp:Panel ID="pnlJailLogInner" runat="server" /></div>
  <div><input type="hidden" id="gridPKID" runat="server" /></div>
  <div><asp:Label ID="lblcellNumber" runat="server" Text="Lblcell Number" /> <zen:ZENMERELTextBox ID="txtcellNumbers" runat="server" /></div>
  <div><asp:Label ID="lblActivityType" runat="server" Text="Activity Type" /> <zen:ZENMERELDropDown ID="ddActivityType" runat="server" TableName="ActivityType" /></div>
  <div><asp:Label ID="lblDateChecked" runat="server" Text="Date Checked" /> <zen:ZENMERELDatePicker ID="DateIncidentEnded" runat="server" /></div>
  <div><asp:Label ID="lblTimeIncidentEnded" runat="server" Text="Time Incident Ended" /> <zen:ZENMERELNewTimePicker ID="TimeIncidentEnded" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$DateIncidentEnded" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanelForceDetail" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel7" runat="server" /></div>
  <div><asp:Image ID="Image6" runat="server" /></div>
  <div><asp:Label ID="lblTypeOFForceUsed" runat="server" Text="Type OFForce Used" /></div>
  <div><uc:Force ID="ddtTypeOfForceUsed" runat="server" /></div>
  <div><asp:Label ID="lblReasonOfForce" runat="server" Text="Reason Of Force" /> <zen:ZENMERELDropDown ID="ddtReasonOfForce" runat="server" TableName="ReasonOfForce" /></div>
  <div><asp:Button ID="btnAddTypeOfForce" runat="server" Text="Add Type Of Force" /></div>
  <asp:Repeater ID="RepeaterOfficerForceUsed" runat="server">
    <ItemTemplate><div><asp:Button ID="btnDelete" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityOffenderForceUsedByOfficer") %>' /> <%# Eval("Fullstring") %></div></ItemTemplate>
  </asp:Repeater>
  <div><rad:RadAjaxPanel ID="RadAjaxPanelOffenderForceUsed" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel11" runat="server" /></div>
  <div><asp:Image ID="Image10" runat="server" /></div>
  <div><asp:Label ID="lblOffendersForceUsed" runat="server" Text="Offenders Force Used" /> <zen:ZENMERELDropDown ID="ddlOffenderForceUsed" runat="server" TableName="OffenderForceUsed" /></div>
  <div><asp:Button ID="btnAddOffenderForce" runat="server" Text="Add Offender Force" /></div>
  <asp:Repeater ID="RepeaterOffenderForce" runat="server">
    <ItemTemplate><div><asp:Button ID="btnDelete" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityListItem") %>' /> <%# Eval("Item2") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Label ID="lblForceComments" runat="server" Text="Force Comments" /> <zen:ZENMERELTextBox ID="tbForceComments" runat="server" /></div>
  <div><asp:Panel ID="pnlOfficerForceAdditionalInfo" runat="server" /></div>
  <div><asp:Label ID="lblOfficePresenceAtIncident" runat="server" Text="Office Presence At Incident" /> <zen:ZENMERELDropDown ID="ddlOfficePresenceAtIncident" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblOfficerInvolved" runat="server" Text="Officer Involved" /> <zen:ZENMERELTextBox ID="txtOfficerInvolved" runat="server" /></div>
  <div><asp:Label ID="lblPoliceAssisted" runat="server" Text="Police Assisted" /></div>
  <div><zen:ZENMERELCheckbox ID="chbPoliceAssisted" runat="server" Text="Chb Police Assisted" /></div>
  <div><asp:Label ID="lblOfOfficers" runat="server" Text="Of Officers" /></div>
  <table><tr><td id="tdOfOfficers" runat="server"></td></tr></table>
  <div>Of Officers <zen:ZENMERELTextBox ID="txtOfOfficers" runat="server" /></div>
  <div><asp:Label ID="lblAttire" runat="server" Text="Attire" /> <zen:ZENMERELDropDown ID="ddlAttire" runat="server" TableName="Attire" /></div>
  <div><asp:Label ID="lblTypeOfTeam" runat="server" Text="Type Of Team" /> <zen:ZENMERELDropDown ID="ddlTypeOfTeam" runat="server" TableName="TypeOfTeam" /></div>
  <div><asp:Button ID="btnDiagramForce" runat="server" Text="Diagram Force" /></div>
  <div><asp:HiddenField ID="hdnHotSpots" runat="server" /></div>
  <div><asp:Label ID="lblTypeOfAssignment" runat="server" Text="Type Of Assignment" /> <zen:ZENMERELDropDown ID="ddlTypeOfAssignment" runat="server" TableName="TypeOfAssignment" /></div>
  <div><zen:ZENMERELCheckbox ID="cbOCSprayUsed" runat="server" Text="OCSpray Used" /></div>
  <table><tr id="trOCSprayUsed" runat="server"><td></td></tr></table>
  <div><asp:Panel ID="pnlSprayUsed" runat="server" /></div>
  <div><asp:Label ID="lblTimesSprayed" runat="server" Text="Times Sprayed" /> <zen:ZENMERELTextBox ID="tbTimesSprayed" runat="server" /></div>
  <div><asp:Label ID="lblTypeOfSprayUsed" runat="server" Text="Type Of Spray Used" /> <zen:ZENMERELDropDown ID="ddlSprayUsed" runat="server" TableName="SprayUsed" /></div>
  <div><asp:Label ID="lblSprayUsedDistance" runat="server" Text="Spray Used Distance" /> <zen:ZENMERELDropDown ID="ddlSprayUsedDistance" runat="server" TableName="Distance" /></div>
  <div><asp:Label ID="lblSprayusedDuration" runat="server" Text="Sprayused Duration" /> <zen:ZENMERELTextBox ID="tbSprayusedDuration" runat="server" /></div>
  <div><asp:Label ID="lblSprayUsedDurationSeconds" runat="server" Text="Spray Used Duration Seconds" /></div>
  <div><asp:Label ID="lblSprayusedTakeEffect" runat="server" Text="Sprayused Take Effect" /> <zen:ZENMERELTextBox ID="tbSprayUsedTakeEffect" runat="server" /></div>
  <div><asp:Label ID="lblSprayusedTakeEffSeconds" runat="server" Text="Sprayused Take Eff Seconds" /></div>
  <div><zen:ZENMERELCheckbox ID="cbSprayEffective" runat="server" Text="Spray Effective" /></div>
  <table id="tblSprayEffectiveNotes" runat="server"><tr><td></td></tr></table>
  <div><asp:Label ID="lblSprayEffectiveNotes" runat="server" Text="Spray Effective Notes" /> <zen:ZENMERELTextBox ID="tbSprayEffectiveNotes" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserUsed" runat="server" Text="Taser Used" /></div>
  <table><tr id="trTaserUsed" runat="server"><td></td></tr></table>
  <div><asp:Panel ID="pnlTaserUsed" runat="server" /></div>
  <div><asp:Label ID="lblTimesApplied" runat="server" Text="Times Applied" /> <zen:ZENMERELTextBox ID="tbTimesApplied" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserusedDisplayOnly" runat="server" Text="Taserused Display Only" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserusedPenetrateSkin" runat="server" Text="Taserused Penetrate Skin" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserusedArcDisplayOnly" runat="server" Text="Taserused Arc Display Only" /></div>
  <div><asp:Label ID="lblInjuryFamilyFriendNotified" runat="server" Text="Injury Family Friend Notified" /> <zen:ZENMERELDropDown ID="ddlInjuryFamilyFriendNotified" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryMedicalOffered" runat="server" Text="Injury Medical Offered" /> <zen:ZENMERELDropDown ID="ddlInjuryMedicalOffered" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryMedicalRefused" runat="server" Text="Injury Medical Refused" /> <zen:ZENMERELDropDown ID="ddlInjuryMedicalRefused" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryPhysicianReferred" runat="server" Text="Injury Physician Referred" /> <zen:ZENMERELDropDown ID="ddlInjuryPhysicianReferred" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryNoRefReason" runat="server" Text="Injury No Ref Reason" /> <zen:ZENMERELTextBox ID="tbInjuryNoRefReason" runat="server" /></div>
  <div><asp:Label ID="lblInjuryTakenToHospital" runat="server" Text="Injury Taken To Hospital" /> <zen:ZENMERELDropDown ID="ddlInjuryTakenToHospital" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblInjuryHospital" runat="server" Text="Injury Hospital" /></div>
  <div><rad:RadAjaxPanel ID="InjuryHospitalRadAjaxPanel" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="InjuryHospitalAjaxLoadingPanel" runat="server" /></div>
  <div><asp:Image ID="Image12" runat="server" /></div>
  <div>Injury Hospital <zen:ZENMERELDropDown ID="ddlInjuryHospital" runat="server" TableName="InjuryHospital" /></div>
  <div><asp:Button ID="btnAddHospital" runat="server" Text="Add Hospital" /></div>
  <div><asp:Label ID="lblInjuryTransportingAgency" runat="server" Text="Injury Transporting Agency" /> <zen:ZENMERELDropDown ID="ddlInjuryTransportingAgency" runat="server" TableName="InjuryTransportingAgency" /></div>
  <div><asp:Label ID="lblInjuryUnitNumber" runat="server" Text="Injury Unit Number" /> <zen:ZENMERELTextBox ID="tbInjuryUnitNumber" runat="server" /></div>
  <div><asp:Label ID="lblAmbuCalled" runat="server" Text="Ambu Called" /> <zen:ZENMERELDatePicker ID="dateCalled" runat="server" /></div>
  <div>Time Called <zen:ZENMERELNewTimePicker ID="timeCalled" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateCalled" /></div>
  <div><asp:Label ID="lblAmbuArrived" runat="server" Text="Ambu Arrived" /> <zen:ZENMERELDatePicker ID="dateArrived" runat="server" /></div>
  <div>Time Arrived <zen:ZENMERELNewTimePicker ID="timeArrived" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateArrived" /></div>
  <div><asp:Label ID="lbltimeInjuryTransport" runat="server" Text="Lbltime Injury Transport" /> <zen:ZENMERELNewTimePicker ID="timeInjuryTransport" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateArrived" /></div>
  <div><asp:Label ID="lblPhysialAssessment" runat="server" Text="Physial Assessment" /> <zen:ZENMERELTextBox ID="tbPhysialAssessment" runat="server" /></div>
  <div><asp:Panel ID="pnlInjuredMORecord" runat="server" Visible="false" /></div>
  <div><asp:Label ID="lblMODoctorName" runat="server" Text="MODoctor Name" /> <zen:ZENMERELTextBox ID="txtDoctorName" runat="server" /></div>
  <div><asp:Label ID="lblMOPhoneNumber" runat="server" Text="MOPhone Number" /> <zen:ZENMERELTextBox ID="txtPhoneNumber" runat="server" /></div>
  <div><asp:Label ID="lblMOChiefComplaint" runat="server" Text="MOChief Complaint" /> <zen:ZENMERELTextBox ID="txtChiefComplaint" runat="server" /></div>
  <div><asp:Label ID="lblMOCheckThoseApply" runat="server" Text="MOCheck Those Apply" /></div>
  <div><asp:CheckBox ID="chkOralAirway" runat="server" Text="Oral Airway" /></div>
  <div><asp:CheckBox ID="chkDressingBandages" runat="server" Text="Dressing Bandages" /></div>
  <div><asp:CheckBox ID="chkOxygen" runat="server" Text="Oxygen" /></div>
  <table><tr><td id="tdOxygen" runat="server"></td></tr></table>
  <table id="tblOxygen" runat="server"><tr><td></td></tr></table>
  <div><asp:Label ID="lblMOTimeStarted" runat="server" Text="MOTime Started" /> <zen:ZENMERELNewTimePicker ID="TimeOxygen" runat="server" /></div>
  <div><asp:Label ID="lblMOLiterDosage" runat="server" Text="MOLiter Dosage" /> <zen:ZENMERELTextBox ID="txtLiterDosage" runat="server" /></div>
  <div><asp:CheckBox ID="chkNasalCanula" runat="server" Text="Nasal Canula" /></div>
  <div><asp:CheckBox ID="chkNonbreather" runat="server" Text="Nonbreather" /></div>
  <div><asp:Label ID="lblMOShignificantPastHistory" runat="server" Text="MOShignificant Past History" /> <zen:ZENMERELTextBox ID="txtSignificantPastHistory" runat="server" /></div>
  <div><asp:Panel ID="MedicationInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblMDMedicationTaken" runat="server" Text="MDMedication Taken" /></div>
  <div><asp:Label ID="lblMDDateTaken" runat="server" Text="MDDate Taken" /></div>
  <div><asp:Label ID="lblMDTime" runat="server" Text="MDTime" /> <zen:ZENMERELTextBox ID="tbMedicationTaken" runat="server" /></div>
  <div>Date Medication Date <zen:ZENMERELDatePicker ID="dateMedicationDate" runat="server" /></div>
  <table><tr><td id="ReleaseDateFields" runat="server"></td></tr></table>
  <div>Date Time Released <zen:ZENMERELNewTimePicker ID="dateTimeReleased" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateMedicationDate" /></div>
  <div><asp:Button ID="btnAddMedication" runat="server" Text="Add Medication" /></div>
  <asp:Repeater ID="MedicationRepeater1" runat="server">
    <ItemTemplate><div><asp:Button ID="btnDelete" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityListItem") %>' /> <%# Eval("Item1") %> <%# Eval("Item2") %> <%# Eval("Item3") %> <%# Eval("Item4") %></div></ItemTemplate>
  </asp:Repeater>
  <div><asp:Label ID="lblMOConsciousnessLevel" runat="server" Text="MOConsciousness Level" /> <zen:ZENMERELDropDown ID="ddConciousnessLevel" runat="server" TableName="ConciousnessLevel" /></div>
  <div><asp:Label ID="lblMOSkin" runat="server" Text="MOSkin" /> <zen:ZENMERELDropDown ID="ddSkin" runat="server" TableName="Skin" /></div>
  <div><asp:Label ID="lblMOBreathing" runat="server" Text="MOBreathing" /></div>
  <div><asp:Label ID="lblZip" runat="server" Text="Zip" /></div>
  <div><asp:Label ID="lblAddressType" runat="server" Text="Address Type" /> <zen:ZENMERELTextBox ID="tbCity" runat="server" /></div>
  <div>State <zen:ZENMERELTextBox ID="tbState" runat="server" /></div>
  <div>Zip <zen:ZENMERELTextBox ID="tbZip" runat="server" /></div>
  <div><asp:Label ID="zipCheck" runat="server" Text="Zip Check" /></div>
  <div><asp:ImageButton ID="btnZipLookup" runat="server" /></div>
  <div>Address Type <zen:ZENMERELDropDown ID="ddlAddressType" runat="server" TableName="AddressType" /></div>
  <div><asp:CheckBox ID="chkHasCaution" runat="server" Text="Has Caution" /></div>
  <table><tr><td id="tdAddressCaution" runat="server"></td></tr></table>
  <div>Address Caution <zen:ZENMERELTextBox ID="tbAddressCaution" runat="server" /></div>
  <div><asp:CheckBox ID="chkPrintAddress" runat="server" Text="Print Address" /></div>
  <div><asp:Button ID="btnAddAddress" runat="server" Text="Add Address" /></div>
  <div><asp:Label ID="lblAddressMessage" runat="server" /></div>
  <div id="AddressDiv" runat="server"></div>
  <asp:DataList ID="rptAddressList" runat="server">
    <ItemTemplate><div><%# Eval("AddressType") %> <%# Eval("Address") %>
      <asp:Label ID="lblCaution" runat="server" Text='<%# Eval("Caution") %>' />
      <asp:Button ID="btnDeleteAddress" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityAddress") %>' /></div></ItemTemplate>
  </asp:DataList>
  <div><asp:Label ID="lblPhones" runat="server" Text="Phones" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanel4" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel5" runat="server" /></div>
  <div><asp:Image ID="Image5" runat="server" /></div>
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
  <div><asp:Label ID="lblSSNumber" runat="server" Text="SSNumber" /> <zen:ZENMERELTextBox ID="tbDriversLicense" runat="server" /></div>
  <div><asp:ImageButton ID="ibtnLicenseSearch" runat="server" /></div>
  <div>Drivers License State <zen:ZENMERELTextBox ID="tbDriversLicenseState" runat="server" /></div>
  <div>SSNumber <zen:ZENMERELTextBox ID="tbSSNumber" runat="server" /></div>
  <div><asp:ImageButton ID="ibtnSSNSearch" runat="server" /></div>
  <div><asp:Label ID="lblDescription2" runat="server" Text="Description2" /></div>
  <div><asp:Label ID="lblGender" runat="server" Text="Gender" /></div>
  <div><asp:Label ID="lblRace" runat="server" Text="Race" /></div>
  <div><asp:Label ID="lblHeight" runat="server" Text="Height" /></div>
  <div><asp:Label ID="lblWeight" runat="server" Text="Weight" /></div>
  <div><asp:Label ID="lblHairColor" runat="server" Text="Hair Color" /></div>
  <div><asp:Label ID="lblEyecolor" runat="server" Text="Eyecolor" /> <zen:ZENMERELDropDown ID="ddlGender" runat="server" TableName="Gender" /></div>
  <div>Race <zen:ZENMERELDropDown ID="ddlRace" runat="server" TableName="Race" /></div>
  <div>Height <zen:ZENMERELTextBox ID="tbHeight" runat="server" /></div>
  <div>Weight <zen:ZENMERELTextBox ID="tbWeight" runat="server" /></div>
  <div>Haircolor <zen:ZENMERELDropDown ID="ddlHaircolor" runat="server" TableName="Haircolor" /></div>
  <div>Eye Color <zen:ZENMERELDropDown ID="ddlEyeColor" runat="server" TableName="EyeColor" /></div>
  <div><asp:Label ID="lblDescriptionNotes" runat="server" Text="Description Notes" /> <zen:ZENMERELTextBox ID="tbDescriptionNotes" runat="server" /></div>
  <div><asp:Label ID="lblUnpaid" runat="server" Text="Unpaid" /></div>
  <asp:DataList ID="dlUnPaidCitations" runat="server">
    <ItemTemplate><div><asp:Label ID="lblCitation" runat="server" /></div></ItemTemplate>
  </asp:DataList>
  <div><asp:Panel ID="DescriptionPanel" runat="server" /></div>
  <div><asp:Panel ID="FeaturesPanel" runat="server" /></div>
  <div><asp:Label ID="lblFeatures" runat="server" /></div>
  <div><asp:Panel ID="FeaturesInputPanel" runat="server" /></div>
  <div><asp:Label ID="lblFeatureType" runat="server" Text="Feature Type" /> <zen:ZENMERELDropDown ID="ddlDistinguishingFeature" runat="server" TableName="DistinguishingFeature" /></div>
  <div><asp:Label ID="lblDescription" runat="server" Text="Description" /> <zen:ZENMERELTextBox ID="tbFeatureDescription" runat="server" /></div>
  <div><asp:Button ID="btnAddFeature" runat="server" Text="Add Feature" /></div>
  <div><asp:CheckBox ID="cbIncludeArrest" runat="server" Text="Include Arrest" /></div>
  <div><asp:CheckBox ID="cbIncludeInjury" runat="server" Text="Include Injury" /></div>
  <div><asp:CheckBox ID="cbIncludeForce" runat="server" Text="Include Force" /></div>
  <div><asp:CheckBox ID="cbIncludeTrespass" runat="server" Text="Include Trespass" /></div>
  <div><asp:CheckBox ID="cbIncludeRestrain" runat="server" Text="Include Restrain" /></div>
  <div><asp:Button ID="btnBPhoneAdd" runat="server" Text="BPhone Add" /></div>
  <div><asp:Panel ID="pnlArrestMain" runat="server" /></div>
  <div><asp:Panel ID="pnlCharges" runat="server" /></div>
  <div><asp:Panel ID="pnlProbableCause" runat="server" /></div>
  <div><asp:Panel ID="pnlWarrant" runat="server" /></div>
  <div><asp:Panel ID="pnlForceMain" runat="server" /></div>
  <div>AFirst Name <zen:ZENMERELTextBox ID="tbAFirstName" runat="server" /></div>
  <div>Contact Type <zen:ZENMERELDropDown ID="ddlContactType" runat="server" TableName="ContactType" /></div>
  <div><ComponentArt:TabStrip ID="tabStripInjured" runat="server"><Tabs><ComponentArt:TabStripTab Text="Person" /><ComponentArt:TabStripTab Text="Injury" /></Tabs></ComponentArt:TabStrip></div>
  <div><asp:Label ID="lblAlias" runat="server" /></div>
  <div><asp:Label ID="lblOtherIDS" runat="server" /></div>
  <div><asp:Label ID="lblCautionPanel" runat="server" /></div>
  <div><asp:Label ID="lblassociate" runat="server" /></div>
  <div><asp:Panel ID="NameAddressPanel" runat="server" /></div>
  <div><asp:Panel ID="PanelOtherIDS" runat="server" /></div>
  <div><asp:Panel ID="AliasPanel" runat="server" /></div>
  <div><asp:Panel ID="CautionsPanel" runat="server" /></div>
  <div><asp:Panel ID="AssociatesPanel" runat="server" /></div>
  <div>Business Name <zen:ZENMERELTextBox ID="tbBusinessName" runat="server" /></div>
  <div><asp:Panel ID="AgencyRepPanel" runat="server" /></div>
  <div><asp:Panel ID="BusinessNamePanel" runat="server" /></div>
  <div>Date DOB <zen:ZENMERELDatePicker ID="dateDOB" runat="server" /></div>
  <div><input type="hidden" id="entitychange" runat="server" /></div>
  <div><input type="hidden" id="entityChangeType" runat="server" /></div>
  <div>Injury Status <zen:ZENMERELDropDown ID="ddlInjuryStatus" runat="server" TableName="InjuryStatus" /></div>
  <div><asp:Panel ID="ArrestPanel" runat="server" /></div>
  <div>Is Arrested <zen:ZENMERELDropDown ID="ddIsArrested" runat="server" TableName="YesNo" /></div>
  <div><asp:Panel ID="InjuryPanel" runat="server" /></div>
  <asp:DataList ID="dlTabs" runat="server">
    <ItemTemplate><a href='<%# TabUrl(Container.DataItem) %>'><%# Container.DataItem %></a></ItemTemplate>
  </asp:DataList>
  <div><asp:Panel ID="ForcePanel" runat="server" /></div>
  <div><asp:Label ID="lblRecordDate" runat="server" /></div>
  <div><asp:Button ID="btn_ActivateDigitalmedia" runat="server" Text="Activate Digitalmedia" /></div>
  <div>First Name <zen:ZENMERELTextBox ID="tbFirstName" runat="server" /></div>
  <div>Middle Name <zen:ZENMERELTextBox ID="tbMiddleName" runat="server" /></div>
  <div>Last Name <zen:ZENMERELTextBox ID="tbLastName" runat="server" /></div>
  <div>Business Number <zen:ZENMERELTextBox ID="txtBusinessNumber" runat="server" /></div>
  <div>Business Type <zen:ZENMERELDropDown ID="ddBusinessType" runat="server" TableName="ContactType" /></div>
  <div>AMiddle Name <zen:ZENMERELTextBox ID="tbAMiddleName" runat="server" /></div>
  <div>ALast Name <zen:ZENMERELTextBox ID="tbALastName" runat="server" /></div>
  <div>Agency Title <zen:ZENMERELTextBox ID="tbAgencyTitle" runat="server" /></div>
  <div>ABadge Number <zen:ZENMERELTextBox ID="tbABadgeNumber" runat="server" /></div>
  <div><uc:Agency ID="ddtAgency" runat="server" /></div>
  <div><asp:Label ID="lblTaserusedDistance" runat="server" Text="Taserused Distance" /></div>
  <div><asp:Label ID="lblTaserusedDistanceBetween" runat="server" Text="Taserused Distance Between" /> <zen:ZENMERELDropDown ID="ddlTaserusedDistance" runat="server" TableName="Distance" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserusedWarningGiven" runat="server" Text="Taserused Warning Given" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserusedStunContact" runat="server" Text="Taserused Stun Contact" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserusedDartContct" runat="server" Text="Taserused Dart Contct" /></div>
  <div><zen:ZENMERELCheckbox ID="cbTaserEffect" runat="server" Text="Taser Effect" /></div>
  <table id="tblTaserEffectNotes" runat="server"><tr><td></td></tr></table>
  <div><asp:Label ID="lblDartContactReason" runat="server" Text="Dart Contact Reason" /> <zen:ZENMERELTextBox ID="tbDartContactReason" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFirearmUsed" runat="server" Text="Firearm Used" /></div>
  <table><tr id="trFirearmUsed" runat="server"><td></td></tr></table>
  <div><asp:Panel ID="pnlFirearmUsed" runat="server" /></div>
  <div><asp:Label ID="lblTypeOfFirearmUsed" runat="server" Text="Type Of Firearm Used" /> <zen:ZENMERELDropDown ID="ddlTypeOfFirearmUsed" runat="server" TableName="TypeOfFirearmUsed" /></div>
  <div><asp:Label ID="lblRoundsUsed" runat="server" Text="Rounds Used" /> <zen:ZENMERELTextBox ID="txtRoundsUsed" runat="server" /></div>
  <div><asp:Label ID="lblDistance" runat="server" Text="Distance" /></div>
  <div><asp:Label ID="lblDistanceBetween" runat="server" Text="Distance Between" /> <zen:ZENMERELDropDown ID="ddlDistance" runat="server" TableName="Distance" /></div>
  <div><asp:HiddenField ID="hdnSubject1" runat="server" /></div>
  <div><asp:Panel ID="pnlOffenderForceAdditionalInfo" runat="server" /></div>
  <div><rad:RadAjaxPanel ID="RadAjaxPanelOffenderForce" runat="server" /></div>
  <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel9" runat="server" /></div>
  <div><asp:Image ID="Image8" runat="server" /></div>
  <table id="tblMain" runat="server"><tr><td></td></tr></table>
  <div><asp:Label ID="lblWeaponsCarriedBySubject" runat="server" Text="Weapons Carried By Subject" /></div>
  <div><asp:Label ID="lblLocationOfsubjectWeapon" runat="server" Text="Location Ofsubject Weapon" /></div>
  <div><asp:Label ID="lblOfRoundFired" runat="server" Text="Of Round Fired" /></div>
  <div><asp:Panel ID="pnlLocationInfo" runat="server" /></div>
  <div><asp:Label ID="lblLocationOfIncident" runat="server" Text="Location Of Incident" /></div>
  <div><asp:Label ID="lblOutdoor" runat="server" Text="Outdoor" /></div>
  <div><zen:ZENMERELCheckbox ID="cbOutdoor" runat="server" Text="Outdoor" /></div>
  <div>Outdoor <zen:ZENMERELDropDown ID="ddlOutdoor" runat="server" TableName="Outdoor" /></div>
  <div><asp:Label ID="lblIndoor" runat="server" Text="Indoor" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIndoor" runat="server" Text="Indoor" /></div>
  <div>Indoor <zen:ZENMERELDropDown ID="ddlIndoor" runat="server" TableName="Indoor" /></div>
  <div><asp:Label ID="lblPublicProperty" runat="server" Text="Public Property" /></div>
  <div><zen:ZENMERELCheckbox ID="cbPublicProperty" runat="server" Text="Public Property" /></div>
  <div>Public Property <zen:ZENMERELDropDown ID="ddlPublicProperty" runat="server" TableName="PublicProperty" /></div>
  <div><asp:Label ID="lblWeatherConditions" runat="server" Text="Weather Conditions" /> <zen:ZENMERELDropDown ID="ddlWeatherConditions" runat="server" TableName="Weather" /></div>
  <div><asp:Label ID="lblLightingConditions" runat="server" Text="Lighting Conditions" /> <zen:ZENMERELDropDown ID="ddlLightingConditions" runat="server" TableName="Lighting" /></div>
  <div><asp:Button ID="btnPrintUsedForce" runat="server" Text="Print Used Force" /></div>
  <asp:Panel ID="pnlTrespassInfo" runat="server">
    <div><asp:Label ID="lblTrespasserInformation" runat="server" Text="Trespasser Information" /></div>
    <div><asp:Label ID="lblTrespassExpiresDate" runat="server" Text="Trespass Expires Date" /> <zen:ZENMERELDatePicker ID="dtTresExp" runat="server" /></div>
    <div>Dummy <zen:ZENMERELDatePicker ID="dtDummy" runat="server" /></div>
    <div><asp:Button ID="btnPrintTres" runat="server" Text="Print Tres" /></div>
    <div>Ddtrespass Quick Date <asp:DropDownList ID="ddtrespassQuickDate" runat="server" AutoPostBack="true"><asp:ListItem Value="0" Text="" /><asp:ListItem Value="30" Text="30 days" /><asp:ListItem Value="90" Text="90 days" /><asp:ListItem Value="180" Text="6 months" /><asp:ListItem Value="365" Text="1 year" /></asp:DropDownList></div>
    <div><asp:CheckBox ID="chkQuickDate" runat="server" Text="Quick Date" AutoPostBack="true" /></div>
    <div><asp:Button ID="btnPrintBarring" runat="server" Text="Print Barring" /></div>
    <div><asp:Label ID="lblBarredFrom" runat="server" Text="Barred From" /> <zen:ZENMERELTextBox ID="tbBarredFrom" runat="server" /></div>
    <div><asp:Label ID="lblPoliceReferenceNumber" runat="server" Text="Police Reference Number" /> <zen:ZENMERELTextBox ID="tbPoliceRefNum" runat="server" /></div>
    <div><asp:Label ID="lblPrimaryPoliceOfficer" runat="server" Text="Primary Police Officer" /> <zen:ZENMERELTextBox ID="tbPoliceOfficer" runat="server" /></div>
    <div><asp:Label ID="lblReasonForBarring" runat="server" Text="Reason For Barring" /></div>
    <div><rad:RadAjaxPanel ID="RadAjaxPanelEntitySingle" runat="server" /></div>
    <div><rad:AjaxLoadingPanel ID="AjaxLoadingPanel2" runat="server" /></div>
    <div><asp:Image ID="Image2" runat="server" /></div>
    <div><uc:ZENMERELTreeIncident ID="ddtReason" runat="server" TableName="IncidentType" /></div>
    <div><asp:Button ID="btnAddReason" runat="server" Text="Add Reason" /></div>
    <asp:Repeater ID="ReasonRepeater" runat="server">
      <ItemTemplate><div><asp:Button ID="btnDelete" runat="server" Text="Delete" CommandName="Delete" CommandArgument='<%# Eval("pk_EntityListItem") %>' /> <%# Eval("Item2") %></div></ItemTemplate>
    </asp:Repeater>
  </asp:Panel>
  <div><asp:HiddenField ID="hdnXML" runat="server" /></div>
  <div>Age <asp:Label ID="lblPersonAge" runat="server" /></div>
  <div>Street Number <zen:ZENMERELTextBox ID="tbStreetNumber" runat="server" /></div>
  <div>Direction <zen:ZENMERELDropDown ID="ddlStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbStreetName" runat="server" /></div>
  <div>Street Type <zen:ZENMERELDropDown ID="ddlStreetType" runat="server" TableName="StreetType" /></div>
  <div>Apartment <zen:ZENMERELTextBox ID="tbAptSte" runat="server" /></div>
  <div>Business Street Number <zen:ZENMERELTextBox ID="tbBStreetNumber" runat="server" /></div>
  <div>Direction <zen:ZENMERELDropDown ID="ddlBStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbBStreetName" runat="server" /></div>
  <div>Street Type <zen:ZENMERELDropDown ID="ddlBStreetType" runat="server" TableName="StreetType" /></div>
  <div>Apartment <zen:ZENMERELTextBox ID="tbBAptSte" runat="server" /></div>
  <div>City <zen:ZENMERELTextBox ID="tbBCity" runat="server" /></div>
  <div>State <zen:ZENMERELTextBox ID="tbBState" runat="server" /></div>
  <div>Zip <zen:ZENMERELTextBox ID="tbBZip" runat="server" /></div>
  <div>Address Type <zen:ZENMERELDropDown ID="ddlBAddressType" runat="server" TableName="AddressType" /></div>
  <div><asp:CheckBox ID="chkBHasCaution" runat="server" Text="Has Caution" /></div>
  <div>Address Caution <zen:ZENMERELTextBox ID="tbBAddressCaution" runat="server" /></div>
  <div><asp:Button ID="btnAddBusinessAddress" runat="server" Text="Add Address" /></div>
  <div><asp:Label ID="lblBAddressMessage" runat="server" /></div>
  <div>Business Phone <zen:ZENMERELTextBox ID="tbBphoneNumber" runat="server" /></div>
  <div>Ext <zen:ZENMERELTextBox ID="tbBPhoneExt" runat="server" /></div>
  <div>Phone Type <zen:ZENMERELDropDown ID="ddBPhoneType" runat="server" TableName="PhoneType" /></div>
  <div>Associate Type <zen:ZENMERELDropDown ID="ddlAssociateType" runat="server" TableName="AssociateType" /></div>
  <div>Associate <zen:ZENMERELTextBox ID="tbAssociateName" runat="server" /></div>
  <div>Caution Type <zen:ZENMERELDropDown ID="ddlCautionType" runat="server" TableName="CautionType" /></div>
  <div>Caution <zen:ZENMERELTextBox ID="tbCaution" runat="server" /></div>
  <asp:Repeater ID="FeatureRepeater" runat="server">
    <ItemTemplate><div>
      <%# Eval("DistinguishingFeature") %> <%# Eval("Description") %></div></ItemTemplate>
  </asp:Repeater>
  <asp:Repeater ID="AssociateRepeater" runat="server">
    <ItemTemplate><div>
      <%# Eval("KnownAssociateType") %> <%# Eval("Associate") %></div></ItemTemplate>
  </asp:Repeater>
  <asp:Repeater ID="CautionRepeater" runat="server">
    <ItemTemplate><div>
      <%# Eval("CautionType") %> <%# Eval("Note") %></div></ItemTemplate>
  </asp:Repeater>
  <asp:Repeater ID="AliasRepeater" runat="server">
    <ItemTemplate><div>
      <%# Eval("OtherNameType") %> <%# Eval("Name") %></div></ItemTemplate>
  </asp:Repeater>
  <asp:Repeater ID="OtherIDSRepeater" runat="server">
    <ItemTemplate><div>
      <%# Eval("IDNumberType") %> <%# Eval("Number") %></div></ItemTemplate>
  </asp:Repeater>
  <div>Date Of Arrest <zen:ZENMERELDatePicker ID="dateArrest" runat="server" /> <zen:ZENMERELNewTimePicker ID="timeArrest" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dateArrest" /></div>
  <div>Subject Resist <zen:ZENMERELDropDown ID="ddArrestResist" runat="server" TableName="YesNo" /></div>
  <div>Handcuffs Used <zen:ZENMERELDropDown ID="ddArrestHandcuffs" runat="server" TableName="YesNo" /></div>
  <div>Reason For Arrest <zen:ZENMERELTextBox ID="tbArrestReason" runat="server" /></div>
  <div>Probable Cause <zen:ZENMERELTextBox ID="txtProbableCause" runat="server" TextMode="MultiLine" /></div>
  <div>Injury Type <zen:ZENMERELDropDown ID="ddlInjuryType" runat="server" TableName="InjuryType" /></div>
  <div>Injury Description <zen:ZENMERELTextBox ID="tbInjuryDescription" runat="server" /></div>
  <div><asp:CheckBox ID="cbInjurySlurred" runat="server" Text="Slurred Speech" /></div>
  <div><asp:CheckBox ID="cbInjuryOdor" runat="server" Text="Odor Of Alcohol" /></div>
  <div><asp:CheckBox ID="cbInjuryGait" runat="server" Text="Staggered Gait" /></div>
  <div><asp:CheckBox ID="cbInjuryBloodshot" runat="server" Text="Bloodshot Eyes" /></div>
  <div>Wearing Glasses <zen:ZENMERELDropDown ID="ddlInjuryWearingGlasses" runat="server" TableName="YesNo" /></div>
  <div>Wearing Contacts <zen:ZENMERELDropDown ID="ddlInjuryWearingContacts" runat="server" TableName="YesNo" /></div>
  <div>Carrying Packages <zen:ZENMERELDropDown ID="ddlInjuryCarryingPackages" runat="server" TableName="YesNo" /></div>
  <div>Number Of Packages <zen:ZENMERELTextBox ID="tbInjuryNumPackages" runat="server" /></div>
  <div>Shoe Type <zen:ZENMERELTextBox ID="tbInjuryShoeType" runat="server" /></div>
  <div>Heel Type <zen:ZENMERELTextBox ID="tbInjuryHeelType" runat="server" /></div>
  <div>Heel Height <zen:ZENMERELTextBox ID="tbInjuryHeelHeight" runat="server" /></div>
  <div>Spouse Or Companion <zen:ZENMERELTextBox ID="tbInjurySpouseName" runat="server" /></div>
  <div>Physical Device <zen:ZENMERELDropDown ID="ddlInjuryPhysicalDevice" runat="server" TableName="PhysicalDevice" /></div>
  <div>Additional Comments <zen:ZENMERELTextBox ID="tbTresCond" runat="server" /></div>
  <div>Restraining Order Issued <zen:ZENMERELDropDown ID="ddHasRestrain" runat="server" TableName="YesNo" /></div>
  <div>Issuing Court <zen:ZENMERELTextBox ID="tbIssueCrt" runat="server" /></div>
  <div>Restraining Order No <zen:ZENMERELTextBox ID="tbRestrainNum" runat="server" /></div>
  <div>Restraining Order Expires <zen:ZENMERELDatePicker ID="dtRestrainExp" runat="server" /></div>
  <div>Conditions Of Restraining Order <zen:ZENMERELTextBox ID="tbResCond" runat="server" /></div>
  <div>Victim <zen:ZENMERELDropDown ID="ddResVictim" runat="server" TableName="ResVictim" /></div>
  <div><asp:Label ID="Body" runat="server" Text="Body" /></div>
</asp:Content>

