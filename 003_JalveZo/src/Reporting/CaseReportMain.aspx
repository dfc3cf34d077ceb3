<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CaseReportMain.aspx.vb" Inherits="JalveZo.CaseReportMain" MasterPageFile="~/MasterPageReport.Master" Title="Case Report Main" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ComponentArt" %>
<%@ Register Assembly="RapidSpell.Web" Namespace="Com.Keyoti.RapidSpell" TagPrefix="RapidSpellWeb" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextBoxIncidentTypes" Src="~/AutoTypeTextBoxIncidentTypes.ascx" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextBoxLocation" Src="~/AutoTypeTextBoxLocation.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><asp:Label ID="lblCaseNumber2" runat="server" Text="Case Number2" /> <zen:ZENMERELTextBox ID="tbCaseNumber1" runat="server" /></div>
  <table><tr id="RowRelatedNumber" runat="server"><td></td></tr></table>
  <div><asp:Label ID="lblRelatedNumber" runat="server" Text="Related Number" /> <zen:ZENMERELTextBox ID="txtRelatedNumber" runat="server" /></div>
  <div><asp:Label ID="lblReportSynopsisOverview" runat="server" Text="Report Synopsis Overview" /> <zen:ZENMERELTextBox ID="tbReportSynopsis" runat="server" /></div>
  <div><RapidSpellWeb:RapidSpellWebLauncher ID="RapidSpellWebLauncher1" runat="server" /></div>
  <div><asp:Label ID="lblIncidentDiscovered" runat="server" Text="Incident Discovered" /></div>
  <div><asp:Label ID="lbldtIDat" runat="server" Text="Lbldt IDat" /></div>
  <div><asp:Label ID="lblIncidentOccuredBetween" runat="server" Text="Incident Occured Between" /></div>
  <div><asp:Label ID="lbldtIOBat" runat="server" Text="Lbldt IOBat" /></div>
  <div><asp:Label ID="lblIOBAnd" runat="server" Text="IOBAnd" /></div>
  <div><asp:Label ID="lblIOEat" runat="server" Text="IOEat" /></div>
  <div>ID <zen:ZENMERELDatePicker ID="dtID" runat="server" /></div>
  <div>Tm ID <zen:ZENMERELNewTimePicker ID="tmID" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div>IOB <zen:ZENMERELDatePicker ID="dtIOB" runat="server" /></div>
  <div>Tm IOB <zen:ZENMERELNewTimePicker ID="tmIOB" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtIOB" /></div>
  <div>IOE <zen:ZENMERELDatePicker ID="dtIOE" runat="server" /></div>
  <div>Tm IOE <zen:ZENMERELNewTimePicker ID="tmIOE" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtIOE" /></div>
  <div><asp:Label ID="lblLocation" runat="server" Text="Location" /></div>
  <div><uc:AutoTypeTextBoxLocation ID="Location1" runat="server" /></div>
  <div><asp:Label ID="lblSpecificLocation" runat="server" Text="Specific Location" /></div>
  <table id="AddressTable" runat="server"><tr><td></td></tr></table>
  <table><tr><td id="AH1" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetNumber" runat="server" Text="Street Number" /></div>
  <table><tr><td id="AH2" runat="server"></td></tr></table>
  <div><asp:Label ID="lblDirection" runat="server" Text="Direction" /></div>
  <table><tr><td id="AH3" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetName" runat="server" Text="Street Name" /></div>
  <table><tr><td id="AH4" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetType" runat="server" Text="Street Type" /></div>
  <table><tr><td id="AH5" runat="server"></td></tr></table>
  <div><asp:Label ID="lblApt" runat="server" Text="Apt" /></div>
  <table><tr><td id="AH6" runat="server"></td></tr></table>
  <div><asp:Label ID="lblCity" runat="server" Text="City" /></div>
  <table><tr><td id="AH7" runat="server"></td></tr></table>
  <div><asp:Label ID="lblState" runat="server" Text="State" /></div>
  <table><tr><td id="H1" runat="server"></td></tr></table>
  <div>Street Number <zen:ZENMERELTextBox ID="tbStreetNumber" runat="server" /></div>
  <table><tr><td id="H2" runat="server"></td></tr></table>
  <div>Street Direction <zen:ZENMERELDropDown ID="ddStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbStreetName" runat="server" /></div>
  <table><tr><td id="H3" runat="server"></td></tr></table>
  <div>Street Type <zen:ZENMERELDropDown ID="ddStreetType" runat="server" TableName="StreetType" /></div>
  <table><tr><td id="H4" runat="server"></td></tr></table>
  <div>Apt Suite <zen:ZENMERELTextBox ID="tbAptSuite" runat="server" /></div>
  <table><tr><td id="H5" runat="server"></td></tr></table>
  <div>City <zen:ZENMERELTextBox ID="tbCity" runat="server" /></div>
  <table><tr><td id="H6" runat="server"></td></tr></table>
  <div>State <zen:ZENMERELTextBox ID="tbState" runat="server" /></div>
  <div><uc:AutoTypeTextBoxLocation ID="Location1Secondary" runat="server" /></div>
  <table><tr id="trSpecificLocationSecondary1" runat="server"><td></td></tr></table>
  <div><asp:Label ID="lblSpecificLocationSecondary" runat="server" Text="Specific Location Secondary" /></div>
  <table><tr id="trSpecificLocationSecondary2" runat="server"><td></td></tr></table>
  <table id="Table4" runat="server"><tr><td></td></tr></table>
  <table><tr><td id="Td1" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetNumberSecondary" runat="server" Text="Street Number Secondary" /></div>
  <table><tr><td id="Td2" runat="server"></td></tr></table>
  <div><asp:Label ID="lblDirectionSecondary" runat="server" Text="Direction Secondary" /></div>
  <table><tr><td id="Td3" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetNameSecondary" runat="server" Text="Street Name Secondary" /></div>
  <table><tr><td id="Td4" runat="server"></td></tr></table>
  <div><asp:Label ID="lblStreetTypeSecondary" runat="server" Text="Street Type Secondary" /></div>
  <table><tr><td id="Td5" runat="server"></td></tr></table>
  <div><asp:Label ID="lblAptSecondary" runat="server" Text="Apt Secondary" /></div>
  <table><tr><td id="Td6" runat="server"></td></tr></table>
  <div>Street Number Secondary <zen:ZENMERELTextBox ID="tbStreetNumberSecondary" runat="server" /></div>
  <table><tr><td id="Td7" runat="server"></td></tr></table>
  <div>Street Direction Secondary <zen:ZENMERELDropDown ID="ddStreetDirectionSecondary" runat="server" TableName="StreetDirectionSecondary" /></div>
  <div>Street Name Secondary <zen:ZENMERELTextBox ID="tbStreetNameSecondary" runat="server" /></div>
  <table><tr><td id="Td8" runat="server"></td></tr></table>
  <div>Street Type Secondary <zen:ZENMERELDropDown ID="ddStreetTypeSecondary" runat="server" TableName="StreetTypeSecondary" /></div>
  <table><tr><td id="Td9" runat="server"></td></tr></table>
  <div>Apt Suite Secondary <zen:ZENMERELTextBox ID="tbAptSuiteSecondary" runat="server" /></div>
  <asp:Repeater ID="HateCrimeRepeater" runat="server">
    <ItemTemplate><div><%# Eval("HateCrimeType") %></div></ItemTemplate>
  </asp:Repeater>
  <asp:Repeater ID="IncidentCostRepeater" runat="server">
    <ItemTemplate><div></div></ItemTemplate>
  </asp:Repeater>
  <asp:Repeater ID="IncidentRepeater" runat="server">
    <ItemTemplate><div><%# Eval("fullstring") %></div></ItemTemplate>
  </asp:Repeater>
  <div><uc:AutoTypeTextBoxIncidentTypes ID="IncidentTypes1" runat="server" /></div>
  <asp:Repeater ID="InjuredRepeater" runat="server">
    <ItemTemplate><div><%# Eval("FirstName") %> <%# Eval("LastName") %></div></ItemTemplate>
  </asp:Repeater>
  <asp:Repeater ID="OfficerWitnessRepeater" runat="server">
    <ItemTemplate><div><%# Eval("User") %></div></ItemTemplate>
  </asp:Repeater>
  <div>Text Box1 <asp:TextBox ID="TextBox1" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbAccidentAreaWasWellLit" runat="server" Text="Accident Area Was Well Lit" /></div>
  <div><asp:CheckBox ID="cbAlarm" runat="server" Text="Alarm" /></div>
  <div><zen:ZENMERELCheckbox ID="cbAttempted" runat="server" Text="Attempted" /></div>
  <div><asp:CheckBox ID="cbDamage" runat="server" Text="Damage" /></div>
  <div><zen:ZENMERELCheckbox ID="cbDomesticViolence" runat="server" Text="Domestic Violence" /></div>
  <div><asp:CheckBox ID="cbFalseAlarm" runat="server" Text="False Alarm" /></div>
  <div><asp:CheckBox ID="cbFire" runat="server" Text="Fire" /></div>
  <div><zen:ZENMERELCheckbox ID="cbHateCrimeRelated" runat="server" Text="Hate Crime Related" /></div>
  <div><asp:CheckBox ID="cbInjury" runat="server" Text="Injury" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIsConfidential" runat="server" Text="Is Confidential" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIsJuvenileRelated" runat="server" Text="Is Juvenile Related" /></div>
  <div><asp:CheckBox ID="cbTheft" runat="server" Text="Theft" /></div>
  <div>Alarm Started By <zen:ZENMERELDropDown ID="ddAlarmStartedBy" runat="server" TableName="AlarmStartedBy" /></div>
  <div>Alarm Type <zen:ZENMERELDropDown ID="ddAlarmType" runat="server" TableName="AlarmType" /></div>
  <div>Apprehended By <zen:ZENMERELDropDown ID="ddApprehendedBy" runat="server" TableName="ApprehendedBy" /></div>
  <div>Disposition <zen:ZENMERELDropDown ID="ddDisposition" runat="server" TableName="Disposition" /></div>
  <div>Exceptionally Cleared Type <zen:ZENMERELDropDown ID="ddExceptionallyClearedType" runat="server" TableName="UcrExceptionalClearCode" /></div>
  <div>Hate Crime Incidents <zen:ZENMERELDropDown ID="ddHateCrimeIncidents" runat="server" TableName="HateCrimeType" /></div>
  <div>Incident Cost <zen:ZENMERELDropDown ID="ddIncidentCost" runat="server" TableName="IncidentCostItem" /></div>
  <div>Key Holders IDType <zen:ZENMERELDropDown ID="ddKeyHoldersIDType" runat="server" TableName="KeyholderIdType" /></div>
  <div>Keyholder <zen:ZENMERELDropDown ID="ddKeyholder" runat="server" TableName="Keyholder" /></div>
  <div>Lighting <zen:ZENMERELDropDown ID="ddLighting" runat="server" TableName="Lighting" /></div>
  <div>Manager Notified <zen:ZENMERELDropDown ID="ddManagerNotified" runat="server" TableName="YesNo" /></div>
  <div>Manager On Duty <zen:ZENMERELDropDown ID="ddManagerOnDuty" runat="server" TableName="ManagerOnDuty" /></div>
  <div>Offender <zen:ZENMERELDropDown ID="ddOffender" runat="server" TableName="Offender" /></div>
  <div>Offender Involved <zen:ZENMERELDropDown ID="ddOffenderInvolved" runat="server" TableName="YesNo" /></div>
  <div>Officer Giving First Aid <zen:ZENMERELDropDown ID="ddOfficerGivingFirstAid" runat="server" TableName="FirstAidOfficer" /></div>
  <div>Officer Witness <zen:ZENMERELDropDown ID="ddOfficerWitness" runat="server" TableName="OfficerWitness" /></div>
  <div>Sceneof Accident Examined By <zen:ZENMERELDropDown ID="ddSceneofAccidentExaminedBy" runat="server" TableName="SceneOfficer" /></div>
  <div>Subjects Name <zen:ZENMERELDropDown ID="ddSubjectsName" runat="server" TableName="Subject" /></div>
  <div>Surface Type <zen:ZENMERELDropDown ID="ddSurfaceType" runat="server" TableName="SurfaceType" /></div>
  <div>UCRDisposition <zen:ZENMERELDropDown ID="ddUCRDisposition" runat="server" TableName="UcrDispositionCode" /></div>
  <div>UCRRelated Code <zen:ZENMERELDropDown ID="ddUCRRelatedCode" runat="server" TableName="UcrIncidentCode" /></div>
  <div>User List <zen:ZENMERELDropDown ID="ddUserList" runat="server" TableName="UserList" /></div>
  <div>Weather <zen:ZENMERELDropDown ID="ddWeather" runat="server" TableName="Weather" /></div>
  <div>Who Was Injured <zen:ZENMERELDropDown ID="ddWhoWasInjured" runat="server" TableName="WhoWasInjured" /></div>
  <div>Arrived <zen:ZENMERELDatePicker ID="dpArrived" runat="server" /></div>
  <div>Key Holder Arrived <zen:ZENMERELDatePicker ID="dpKeyHolderArrived" runat="server" /></div>
  <div>Key Holder Dep Time <zen:ZENMERELDatePicker ID="dpKeyHolderDepTime" runat="server" /></div>
  <div>App <zen:ZENMERELDatePicker ID="dtApp" runat="server" /></div>
  <div>Conc <zen:ZENMERELDatePicker ID="dtConc" runat="server" /></div>
  <div>FO <zen:ZENMERELDatePicker ID="dtFO" runat="server" /></div>
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><asp:Label ID="personmoneylbl" runat="server" /></div>
  <div><asp:Panel ID="pnlTheftcb" runat="server" /></div>
  <div><asp:Label ID="stolenmoneylbl" runat="server" /></div>
  <div>Accident Scene Was Not Examined <zen:ZENMERELTextBox ID="tbAccidentSceneWasNotExamined" runat="server" /></div>
  <div>Alarm Trigger <zen:ZENMERELTextBox ID="tbAlarmTrigger" runat="server" /></div>
  <div>Amount Moneyon Person <zen:ZENMERELTextBox ID="tbAmountMoneyonPerson" runat="server" /></div>
  <div>Apprehension <zen:ZENMERELTextBox ID="tbApprehension" runat="server" /></div>
  <div>Case Number <zen:ZENMERELTextBox ID="tbCaseNumber" runat="server" /></div>
  <div>Concealment <zen:ZENMERELTextBox ID="tbConcealment" runat="server" /></div>
  <div>Contributing Factors <zen:ZENMERELTextBox ID="tbContributingFactors" runat="server" /></div>
  <div>Explain Why Not Well Lit <zen:ZENMERELTextBox ID="tbExplainWhyNotWellLit" runat="server" /></div>
  <div>First Aid Rendered <zen:ZENMERELTextBox ID="tbFirstAidRendered" runat="server" /></div>
  <div>First Observed Time <zen:ZENMERELTextBox ID="tbFirstObservedTime" runat="server" /></div>
  <div>Foreign Materials <zen:ZENMERELTextBox ID="tbForeignMaterials" runat="server" /></div>
  <div>IDNumber <zen:ZENMERELTextBox ID="tbIDNumber" runat="server" /></div>
  <div>Incident Cost <zen:ZENMERELTextBox ID="tbIncidentCost" runat="server" /></div>
  <div>Locationof Alarm <zen:ZENMERELTextBox ID="tbLocationofAlarm" runat="server" /></div>
  <div>Locationof Injury <zen:ZENMERELTextBox ID="tbLocationofInjury" runat="server" /></div>
  <div>Other Officers <zen:ZENMERELTextBox ID="tbOtherOfficers" runat="server" /></div>
  <div>Police Case Number <zen:ZENMERELTextBox ID="tbPoliceCaseNumber" runat="server" /></div>
  <div>Surface Condition <zen:ZENMERELTextBox ID="tbSurfaceCondition" runat="server" /></div>
  <div>Surface Damage <zen:ZENMERELTextBox ID="tbSurfaceDamage" runat="server" /></div>
  <div>Temperature <zen:ZENMERELTextBox ID="tbTemperature" runat="server" /></div>
  <div>Whatwas Stolen <zen:ZENMERELTextBox ID="tbWhatwasStolen" runat="server" /></div>
  <div>Time Arrived <zen:ZENMERELNewTimePicker ID="timeArrived" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div>Time Dispatched <zen:ZENMERELNewTimePicker ID="timeDispatched" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div>Tm App <zen:ZENMERELNewTimePicker ID="tmApp" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtApp" /></div>
  <div>Tm Conc <zen:ZENMERELNewTimePicker ID="tmConc" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtConc" /></div>
  <div>Tm FO <zen:ZENMERELNewTimePicker ID="tmFO" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtFO" /></div>
  <div>Tm Key Ar <zen:ZENMERELNewTimePicker ID="tmKeyAr" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpKeyHolderArrived" /></div>
  <div>Tm Key Dep <zen:ZENMERELNewTimePicker ID="tmKeyDep" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpKeyHolderDepTime" /></div>
  <div>Tm Off Ar <zen:ZENMERELNewTimePicker ID="tmOffAr" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpArrived" /></div>
  <div>Tm Off In <zen:ZENMERELNewTimePicker ID="tmOffIn" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div>Tm Off Out <zen:ZENMERELNewTimePicker ID="tmOffOut" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div><zen:ZENMERELCheckbox ID="cbRetailTheft" runat="server" Text="Retail Theft" /></div>
  <div>Stolen Items Value <zen:ZENMERELTextBox ID="tbStolenItemsValue" runat="server" /></div>
  <div><asp:Panel ID="pnlDamage" runat="server" /></div>
  <div><asp:HyperLink ID="HyperLink1" runat="server" Text="Hyper Link1" /></div>
  <div><asp:Label ID="lblDamageLocation" runat="server" Text="Damage Location" /> <zen:ZENMERELTextBox ID="tbDamageLocation" runat="server" /></div>
  <div><asp:Label ID="lblWhatwasDamaged" runat="server" Text="Whatwas Damaged" /> <zen:ZENMERELTextBox ID="tbWhatwasDamaged" runat="server" /></div>
  <div><asp:Label ID="lblEstDamage" runat="server" Text="Est Damage" /></div>
  <div><asp:Label ID="lblDamageCurrencyType" runat="server" Text="Damage Currency Type" /> <zen:ZENMERELTextBox ID="tbEstDamage" runat="server" /></div>
  <div><asp:Label ID="moneylbl" runat="server" Text="Moneylbl" /></div>
  <div><asp:Label ID="lblCauseofDamage" runat="server" Text="Causeof Damage" /> <zen:ZENMERELTextBox ID="tbCauseofDamage" runat="server" /></div>
  <div><asp:Label ID="lblPersonCausingDamage" runat="server" Text="Person Causing Damage" /> <zen:ZENMERELDropDown ID="ddPersonCausingDamage" runat="server" TableName="PersonCausingDamage" /></div>
  <div><asp:Label ID="lblDamageonPurpose" runat="server" Text="Damageon Purpose" /> <zen:ZENMERELDropDown ID="ddDamageonPurpose" runat="server" TableName="YesNo" /></div>
  <div><asp:Panel ID="pnlFire" runat="server" /></div>
  <div><ComponentArt:TabStrip ID="TabStrip2" runat="server" AutoPostBackOnSelect="true"><Tabs><ComponentArt:TabStripTab ID="MainFireReport" Text="Main Fire Report" /><ComponentArt:TabStripTab ID="BuildingAutomationInformation" Text="Building Automation Information" /><ComponentArt:TabStripTab ID="ActionTaken" Text="Action Taken" /></Tabs></ComponentArt:TabStrip></div>
  <asp:Panel ID="pnlFireMain" runat="server">
  <div><asp:HyperLink ID="HyperLink3" runat="server" Text="Hyper Link3" /></div>
  <div><asp:Label ID="lblDeptArrived" runat="server" Text="Dept Arrived" /> <zen:ZENMERELDatePicker ID="dpDeptArrived" runat="server" /></div>
  <div><asp:Label ID="lblDeptArrivedat" runat="server" Text="Dept Arrivedat" /></div>
  <div>Tm FDArr <zen:ZENMERELNewTimePicker ID="tmFDArr" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpDeptArrived" /></div>
  <div><asp:Label ID="lblFireControlled" runat="server" Text="Fire Controlled" /> <zen:ZENMERELDatePicker ID="dpFireControlled" runat="server" /></div>
  <div><asp:Label ID="lblFireControledat" runat="server" Text="Fire Controledat" /></div>
  <div>Tm FDCont <zen:ZENMERELNewTimePicker ID="tmFDCont" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpFireControlled" /></div>
  <div><asp:Label ID="lblStructureType" runat="server" Text="Structure Type" /> <zen:ZENMERELDropDown ID="ddStructureType" runat="server" TableName="StructureType" /></div>
  <div><asp:CheckBox ID="cbIsOnCampus" runat="server" Text="Is On Campus" /></div>
  <div><asp:Label ID="lblIgnitionLocation" runat="server" Text="Ignition Location" /> <zen:ZENMERELTextBox ID="tbIgnitionLocation" runat="server" /></div>
  <div><asp:Label ID="lblIgnitionSource" runat="server" Text="Ignition Source" /> <zen:ZENMERELTextBox ID="tbIgnitionSource" runat="server" /></div>
  <div><asp:Label ID="lblEstDamageAmount" runat="server" Text="Est Damage Amount" /> <zen:ZENMERELTextBox ID="tbEstDamageAmount" runat="server" /></div>
  <div><asp:Label ID="firemoneylbl" runat="server" /></div>
  <div><asp:Label ID="lblWhatWasBurnedDamaged" runat="server" Text="What Was Burned Damaged" /> <zen:ZENMERELTextBox ID="tbWhatWasBurnedDamaged" runat="server" /></div>
  <div><asp:Label ID="lblPersonWhoStartedFire" runat="server" Text="Person Who Started Fire" /> <zen:ZENMERELDropDown ID="ddPersonWhoStartedFire" runat="server" TableName="PersonStartedFire" /></div>
  <div><asp:Label ID="lblArsonSuspected" runat="server" Text="Arson Suspected" /> <zen:ZENMERELDropDown ID="ddArsonSuspected" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="Label4" runat="server" /></div>
  </asp:Panel><asp:Panel ID="pnlFireAutomation" runat="server">
  <div><asp:HyperLink ID="HyperLink4" runat="server" Text="Hyper Link4" /></div>
  <div><asp:Label ID="lblNatureofAlarm" runat="server" Text="Natureof Alarm" /> <zen:ZENMERELDropDown ID="ddNatureofAlarm" runat="server" TableName="AlarmNature" /></div>
  <div><asp:Label ID="lblMethodofAlarm" runat="server" Text="Methodof Alarm" /> <zen:ZENMERELDropDown ID="ddMethodofAlarm" runat="server" TableName="AlarmMethod" /></div>
  <div><asp:Label ID="lblFireReportedBy" runat="server" Text="Fire Reported By" /> <zen:ZENMERELDropDown ID="ddFireReportedBy" runat="server" TableName="PersonReported" /></div>
  <div><asp:Label ID="lblAlarmPoint" runat="server" Text="Alarm Point" /> <zen:ZENMERELTextBox ID="tbAlarmPoint" runat="server" /></div>
  <div><asp:Label ID="lblAllClear" runat="server" Text="All Clear" /> <zen:ZENMERELNewTimePicker ID="tmAllC" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div><asp:Label ID="Label3" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFireDepartmentNotified" runat="server" Text="Fire Department Notified" /></div>
  <div><zen:ZENMERELCheckbox ID="cbSecurityDepartmentNotified" runat="server" Text="Security Department Notified" /></div>
  <div><zen:ZENMERELCheckbox ID="cbMaintenanceNotified" runat="server" Text="Maintenance Notified" /></div>
  </asp:Panel><asp:Panel ID="pnlFireAction" runat="server">
  <div><asp:HyperLink ID="HyperLink5" runat="server" Text="Hyper Link5" /></div>
  <div><asp:Label ID="lblWasanyoneInjured" runat="server" Text="Wasanyone Injured" /> <zen:ZENMERELDropDown ID="ddWasAnyoneInjured" runat="server" TableName="YesNo" /></div>
  <table><tr id="trRequiresTreatment" runat="server"><td></td></tr></table>
  <div><asp:Label ID="lblRequiresTreatment" runat="server" Text="Requires Treatment" /> <zen:ZENMERELTextBox ID="tbRequiresTreatment" runat="server" /></div>
  <div><asp:Label ID="lblItemsthatweredamaged" runat="server" Text="Itemsthatweredamaged" /></div>
  <div>Itemsthatwere Damaged <zen:ZENMERELTextBox ID="tbItemsthatwereDamaged" runat="server" /></div>
  <div>Death Related To Fire <zen:ZENMERELDropDown ID="ddDeathRelatedToFire" runat="server" TableName="YesNo" /></div>
  <table><tr id="trNoOfDeaths" runat="server"><td></td></tr></table>
  <div>Tbno Of Deaths <zen:ZENMERELTextBox ID="tbnoOfDeaths" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbRepairRequestNeeded" runat="server" Text="Repair Request Needed" /></div>
  <div>RS <zen:ZENMERELDatePicker ID="dtRS" runat="server" /></div>
  <div>Tm RS <zen:ZENMERELNewTimePicker ID="tmRS" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtRS" /></div>
  <div>Smoke Smell Location <zen:ZENMERELTextBox ID="tbSmokeSmellLocation" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFirewasOutUponArrival" runat="server" Text="Firewas Out Upon Arrival" /></div>
  <div>Who Extinguished Fire <zen:ZENMERELTextBox ID="tbWhoExtinguishedFire" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFireExtinguisherUsed" runat="server" Text="Fire Extinguisher Used" /></div>
  <div id="DivFireExtinguisher" runat="server"></div>
  <div>Extinguisher Type <zen:ZENMERELDropDown ID="ddExtinguisherType" runat="server" TableName="FireExtType" /></div>
  <div>Wasitthe Correct Extinguisher Type <zen:ZENMERELDropDown ID="ddWasittheCorrectExtinguisherType" runat="server" TableName="YesNo" /></div>
  <div>Wherewas Extinguisher Taken From <zen:ZENMERELTextBox ID="tbWherewasExtinguisherTakenFrom" runat="server" /></div>
  <div>Wasit Replaced <zen:ZENMERELDropDown ID="ddWasitReplaced" runat="server" TableName="YesNo" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFireCouldhavebeenPrevented" runat="server" Text="Fire Couldhavebeen Prevented" /></div>
  <div>How <zen:ZENMERELTextBox ID="tbHow" runat="server" /></div>
  </asp:Panel>
</asp:Content>

