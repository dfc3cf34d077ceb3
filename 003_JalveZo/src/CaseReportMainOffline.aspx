<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CaseReportMainOffline.aspx.vb" Inherits="JalveZo.CaseReportMainOffline" MasterPageFile="~/MasterPageOflineReport.master" Title="Case Report Main Offline" %>
<%@ Register Assembly="JalteNor" Namespace="JalteNor" TagPrefix="zen" %>
<%@ Register Assembly="ComponentArt.Web.UI" Namespace="ComponentArt.Web.UI" TagPrefix="ComponentArt" %>
<%@ Register TagPrefix="uc" TagName="AutoTypeTextboxOffline" Src="~/AutoTypeTextboxOffline.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
  <div><zen:ZENMERELCheckbox ID="cbAttempted" runat="server" Text="Attempted" /></div>
  <div><uc:AutoTypeTextboxOffline ID="ddIncidentType" runat="server" /></div>
  <div><asp:Button ID="btnAddIncident" runat="server" Text="Add Incident" /></div>
  <div>Text Box1 <asp:TextBox ID="TextBox1" runat="server" /></div>
  <div><asp:Label ID="lblCostDepatment" runat="server" Text="Cost Depatment" /></div>
  <div><asp:Label ID="lblIncidentCostItem" runat="server" Text="Incident Cost Item" /></div>
  <div><asp:Label ID="lblIncidentCost" runat="server" Text="Incident Cost" /> <zen:ZENMERELDropDownOffline ID="ddIncidentCost" runat="server" TableName="IncidentCostItem" /></div>
  <div>Incident Cost <zen:ZENMERELTextBox ID="tbIncidentCost" runat="server" /></div>
  <div><asp:Button ID="btnAddCostItem" runat="server" Text="Add Cost Item" /></div>
  <div><asp:Label ID="lblUCR" runat="server" Text="UCR" /></div>
  <div><asp:Panel ID="pnlUCR" runat="server" /></div>
  <div><asp:Label ID="lblUCRRelatedCode" runat="server" Text="UCRRelated Code" /></div>
  <div><asp:Label ID="lblUCRDisposition" runat="server" Text="UCRDisposition" /></div>
  <div><asp:Label ID="lblExceptionallyClearedType" runat="server" Text="Exceptionally Cleared Type" /> <zen:ZENMERELDropDownOffline ID="ddUCRRelatedCode" runat="server" TableName="UcrIncidentCode" /></div>
  <div>UCRDisposition <zen:ZENMERELDropDownOffline ID="ddUCRDisposition" runat="server" TableName="UcrDispositionCode" /></div>
  <div>Exceptionally Cleared Type <zen:ZENMERELDropDownOffline ID="ddExceptionallyClearedType" runat="server" TableName="UcrExceptionalClearCode" /></div>
  <div><zen:ZENMERELCheckbox ID="cbHateCrimeRelated" runat="server" Text="Hate Crime Related" /></div>
  <div><asp:Label ID="lblHateCrimeIncidents" runat="server" Text="Hate Crime Incidents" /> <zen:ZENMERELDropDownOffline ID="ddHateCrimeIncidents" runat="server" TableName="HateCrimeType" /></div>
  <div><asp:Button ID="btnHateCrimeIncidents" runat="server" Text="Hate Crime Incidents" /></div>
  <div><asp:Panel ID="pnlHateCrimeRepeater" runat="server" /></div>
  <div><asp:Panel ID="pnlAlarm" runat="server" /></div>
  <div><asp:Label ID="lblFalseAlarm" runat="server" Text="False Alarm" /></div>
  <div><asp:CheckBox ID="cbFalseAlarm" runat="server" Text="False Alarm" /></div>
  <div><asp:Label ID="lblLocationofAlarm" runat="server" Text="Locationof Alarm" /> <zen:ZENMERELTextBox ID="tbLocationofAlarm" runat="server" /></div>
  <div><asp:Label ID="lblArrived" runat="server" Text="Arrived" /> <zen:ZENMERELDatePicker ID="dpArrived" runat="server" /></div>
  <div><asp:Label ID="lblArrivedat" runat="server" Text="Arrivedat" /> <zen:ZENMERELNewTimePicker ID="tmOffAr" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpArrived" /></div>
  <div><asp:Label ID="lblKeyHolderArrived" runat="server" Text="Key Holder Arrived" /> <zen:ZENMERELDatePicker ID="dpKeyHolderArrived" runat="server" /></div>
  <div><asp:Label ID="lblKeyHolderArrivedat" runat="server" Text="Key Holder Arrivedat" /> <zen:ZENMERELNewTimePicker ID="tmKeyAr" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpKeyHolderArrived" /></div>
  <div><asp:Label ID="lblKeyHolderDepTime" runat="server" Text="Key Holder Dep Time" /> <zen:ZENMERELDatePicker ID="dpKeyHolderDepTime" runat="server" /></div>
  <div><asp:Label ID="lblKeyHolderDepat" runat="server" Text="Key Holder Depat" /> <zen:ZENMERELNewTimePicker ID="tmKeyDep" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpKeyHolderDepTime" /></div>
  <div><asp:Label ID="lblAlarmType" runat="server" Text="Alarm Type" /> <zen:ZENMERELDropDownOffline ID="ddAlarmType" runat="server" TableName="AlarmType" /></div>
  <div><asp:Label ID="lblAlarmTrigger" runat="server" Text="Alarm Trigger" /> <zen:ZENMERELTextBox ID="tbAlarmTrigger" runat="server" /></div>
  <div><asp:Label ID="lblAlarmStartedBy" runat="server" Text="Alarm Started By" /> <zen:ZENMERELDropDownOffline ID="ddAlarmStartedBy" runat="server" /></div>
  <div><asp:Label ID="lblKeyholder" runat="server" Text="Keyholder" /> <zen:ZENMERELDropDownOffline ID="ddKeyholder" runat="server" /></div>
  <div><asp:Label ID="lblKeyHoldersIDType" runat="server" Text="Key Holders IDType" /> <zen:ZENMERELDropDownOffline ID="ddKeyHoldersIDType" runat="server" TableName="KeyholderIdType" /></div>
  <div><asp:Label ID="lblIDNumber" runat="server" Text="IDNumber" /> <zen:ZENMERELTextBox ID="tbIDNumber" runat="server" /></div>
  <div><asp:Label ID="Label5" runat="server" /></div>
  <div><asp:Panel ID="pnlDamage" runat="server" /></div>
  <div><asp:Label ID="lblDamageLocation" runat="server" Text="Damage Location" /> <zen:ZENMERELTextBox ID="tbDamageLocation" runat="server" /></div>
  <div><asp:Label ID="lblWhatwasDamaged" runat="server" Text="Whatwas Damaged" /> <zen:ZENMERELTextBox ID="tbWhatwasDamaged" runat="server" /></div>
  <div><asp:Label ID="lblEstDamage" runat="server" Text="Est Damage" /> <zen:ZENMERELTextBox ID="tbEstDamage" runat="server" /></div>
  <div><asp:Label ID="moneylbl" runat="server" /></div>
  <div><asp:Label ID="lblCauseofDamage" runat="server" Text="Causeof Damage" /> <zen:ZENMERELTextBox ID="tbCauseofDamage" runat="server" /></div>
  <div><asp:Label ID="lblPersonCausingDamage" runat="server" Text="Person Causing Damage" /> <zen:ZENMERELDropDownOffline ID="ddPersonCausingDamage" runat="server" /></div>
  <div><asp:Label ID="lblDamageonPurpose" runat="server" Text="Damageon Purpose" /> <zen:ZENMERELDropDownOffline ID="ddDamageonPurpose" runat="server" TableName="YesNo" /></div>
  <div><asp:Panel ID="pnlFire" runat="server" /></div>
  <div><ComponentArt:TabStrip ID="TabStrip2" runat="server"><Tabs><ComponentArt:TabStripTab ID="MainFireReport" Text="Main Fire Report" /><ComponentArt:TabStripTab ID="BuildingAutomationInformation" Text="Building Automation Information" /><ComponentArt:TabStripTab ID="ActionTaken" Text="Action Taken" /></Tabs></ComponentArt:TabStrip></div>
  <div><asp:Panel ID="pnlFireMain" runat="server" /></div>
  <div><asp:Label ID="lblDeptArrived" runat="server" Text="Dept Arrived" /> <zen:ZENMERELDatePicker ID="dpDeptArrived" runat="server" /></div>
  <div><asp:Label ID="lblDeptArrivedat" runat="server" Text="Dept Arrivedat" /> <zen:ZENMERELNewTimePicker ID="tmFDArr" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpDeptArrived" /></div>
  <div><asp:Label ID="lblFireControlled" runat="server" Text="Fire Controlled" /> <zen:ZENMERELDatePicker ID="dpFireControlled" runat="server" /></div>
  <div><asp:Label ID="lblFireControledat" runat="server" Text="Fire Controledat" /> <zen:ZENMERELNewTimePicker ID="tmFDCont" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dpFireControlled" /></div>
  <div><asp:Label ID="lblStructureType" runat="server" Text="Structure Type" /> <zen:ZENMERELDropDownOffline ID="ddStructureType" runat="server" TableName="StructureType" /></div>
  <div><asp:Label ID="lblIgnitionLocation" runat="server" Text="Ignition Location" /> <zen:ZENMERELTextBox ID="tbIgnitionLocation" runat="server" /></div>
  <div><asp:Label ID="lblIgnitionSource" runat="server" Text="Ignition Source" /> <zen:ZENMERELTextBox ID="tbIgnitionSource" runat="server" /></div>
  <div><asp:Label ID="lblEstDamageAmount" runat="server" Text="Est Damage Amount" /> <zen:ZENMERELTextBox ID="tbEstDamageAmount" runat="server" /></div>
  <div><asp:Label ID="firemoneylbl" runat="server" /></div>
  <div><asp:Label ID="lblWhatWasBurnedDamaged" runat="server" Text="What Was Burned Damaged" /> <zen:ZENMERELTextBox ID="tbWhatWasBurnedDamaged" runat="server" /></div>
  <div><asp:Label ID="lblPersonWhoStartedFire" runat="server" Text="Person Who Started Fire" /> <zen:ZENMERELDropDownOffline ID="ddPersonWhoStartedFire" runat="server" /></div>
  <div><asp:Label ID="lblArsonSuspected" runat="server" Text="Arson Suspected" /> <zen:ZENMERELDropDownOffline ID="ddArsonSuspected" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="Label4" runat="server" /></div>
  <div><asp:Panel ID="pnlFireAutomation" runat="server" /></div>
  <div><asp:Label ID="lblNatureofAlarm" runat="server" Text="Natureof Alarm" /> <zen:ZENMERELDropDownOffline ID="ddNatureofAlarm" runat="server" TableName="AlarmNature" /></div>
  <div><asp:Label ID="lblMethodofAlarm" runat="server" Text="Methodof Alarm" /> <zen:ZENMERELDropDownOffline ID="ddMethodofAlarm" runat="server" TableName="AlarmMethod" /></div>
  <div><asp:Label ID="lblFireReportedBy" runat="server" Text="Fire Reported By" /> <zen:ZENMERELDropDownOffline ID="ddFireReportedBy" runat="server" /></div>
  <div><asp:Label ID="lblAlarmPoint" runat="server" Text="Alarm Point" /> <zen:ZENMERELTextBox ID="tbAlarmPoint" runat="server" /></div>
  <div><asp:Label ID="lblAllClear" runat="server" Text="All Clear" /> <zen:ZENMERELNewTimePicker ID="tmAllC" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div><asp:Label ID="Label3" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFireDepartmentNotified" runat="server" Text="Fire Department Notified" /></div>
  <div><zen:ZENMERELCheckbox ID="cbSecurityDepartmentNotified" runat="server" Text="Security Department Notified" /></div>
  <div><zen:ZENMERELCheckbox ID="cbMaintenanceNotified" runat="server" Text="Maintenance Notified" /></div>
  <div><asp:Panel ID="pnlFireAction" runat="server" /></div>
  <div><asp:Label ID="lblWasanyoneInjured" runat="server" Text="Wasanyone Injured" /> <zen:ZENMERELDropDownOffline ID="ddWasAnyoneInjured" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblItemsthatweredamaged" runat="server" Text="Itemsthatweredamaged" /> <zen:ZENMERELTextBox ID="tbItemsthatwereDamaged" runat="server" /></div>
  <div><asp:Label ID="Label2" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbRepairRequestNeeded" runat="server" Text="Repair Request Needed" /></div>
  <div id="DivcbRepairRequestNeeded" runat="server"></div>
  <div><asp:Label ID="lblRS" runat="server" Text="RS" /> <zen:ZENMERELDatePicker ID="dtRS" runat="server" /></div>
  <div><asp:Label ID="lblRSat" runat="server" Text="RSat" /> <zen:ZENMERELNewTimePicker ID="tmRS" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtRS" /></div>
  <div><asp:Label ID="lblSmokeSmellLocation" runat="server" Text="Smoke Smell Location" /> <zen:ZENMERELTextBox ID="tbSmokeSmellLocation" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFirewasOutUponArrival" runat="server" Text="Firewas Out Upon Arrival" /></div>
  <div id="DivcbFirewasOutUponArrival" runat="server"></div>
  <div><asp:Label ID="lblWhoExtinguishedFire" runat="server" Text="Who Extinguished Fire" /> <zen:ZENMERELTextBox ID="tbWhoExtinguishedFire" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFireExtinguisherUsed" runat="server" Text="Fire Extinguisher Used" /></div>
  <div id="DivFireExtinguisher" runat="server"></div>
  <table id="Table10" runat="server"><tr><td></td></tr></table>
  <div><asp:Label ID="lblExtinguisherType" runat="server" Text="Extinguisher Type" /> <zen:ZENMERELDropDownOffline ID="ddExtinguisherType" runat="server" TableName="FireExtType" /></div>
  <div><asp:Label ID="lblCorrectType" runat="server" Text="Correct Type" /> <zen:ZENMERELDropDownOffline ID="ddWasittheCorrectExtinguisherType" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblExtTakenFrom" runat="server" Text="Ext Taken From" /> <zen:ZENMERELTextBox ID="tbWherewasExtinguisherTakenFrom" runat="server" /></div>
  <div><asp:Label ID="lblWasitReplaced" runat="server" Text="Wasit Replaced" /> <zen:ZENMERELDropDownOffline ID="ddWasitReplaced" runat="server" TableName="YesNo" /></div>
  <div><zen:ZENMERELCheckbox ID="cbFireCouldhavebeenPrevented" runat="server" Text="Fire Couldhavebeen Prevented" /></div>
  <div id="DivFirePrevented" runat="server"></div>
  <div><asp:Label ID="lblHow" runat="server" Text="How" /> <zen:ZENMERELTextBox ID="tbHow" runat="server" /></div>
  <div><asp:Panel ID="pnlInjury" runat="server" /></div>
  <div><ComponentArt:TabStrip ID="TabStrip3" runat="server"><Tabs><ComponentArt:TabStripTab ID="InjuredPerson" Text="Injured Person" /><ComponentArt:TabStripTab ID="InjuryScene" Text="Injury Scene" /></Tabs></ComponentArt:TabStrip></div>
  <div><asp:Panel ID="pnlInjuredPerson" runat="server" /></div>
  <div><a id="hlnkAddNew" runat="server">Hlnk Add New</a></div>
  <div><asp:Label ID="lblWhoWasInjured" runat="server" Text="Who Was Injured" /> <zen:ZENMERELDropDownOffline ID="ddWhoWasInjured" runat="server" /></div>
  <div><asp:Button ID="btnAddInjured" runat="server" Text="Add Injured" /></div>
  <div><asp:Label ID="lblViewInjuredPersons" runat="server" Text="View Injured Persons" /></div>
  <div><asp:Panel ID="pnlInjuryScene" runat="server" /></div>
  <div><asp:Label ID="lblOfficerGivingFirstAid" runat="server" Text="Officer Giving First Aid" /> <zen:ZENMERELDropDownOffline ID="ddOfficerGivingFirstAid" runat="server" /></div>
  <div><asp:Label ID="lblSceneofAccidentExaminedBy" runat="server" Text="Sceneof Accident Examined By" /> <zen:ZENMERELDropDownOffline ID="ddSceneofAccidentExaminedBy" runat="server" /></div>
  <div><asp:Label ID="lblAccidentSceneWasNotExamined" runat="server" Text="Accident Scene Was Not Examined" /> <zen:ZENMERELTextBox ID="tbAccidentSceneWasNotExamined" runat="server" /></div>
  <div><asp:Label ID="lblLocationofInjury" runat="server" Text="Locationof Injury" /> <zen:ZENMERELTextBox ID="tbLocationofInjury" runat="server" /></div>
  <div><asp:Label ID="lblOffenderInvolved" runat="server" Text="Offender Involved" /> <zen:ZENMERELDropDownOffline ID="ddOffenderInvolved" runat="server" TableName="YesNo" /></div>
  <div><asp:Label ID="lblOffender" runat="server" Text="Offender" /> <zen:ZENMERELDropDownOffline ID="ddOffender" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbAccidentAreaWasWellLit" runat="server" Text="Accident Area Was Well Lit" /></div>
  <div id="DivWellLit" runat="server"></div>
  <div><asp:Label ID="lblLitExplain" runat="server" Text="Lit Explain" /> <zen:ZENMERELTextBox ID="tbExplainWhyNotWellLit" runat="server" /></div>
  <div><asp:Label ID="lblFirstAidRendered" runat="server" Text="First Aid Rendered" /> <zen:ZENMERELTextBox ID="tbFirstAidRendered" runat="server" /></div>
  <div><asp:Label ID="lblContributingFactors" runat="server" Text="Contributing Factors" /> <zen:ZENMERELTextBox ID="tbContributingFactors" runat="server" /></div>
  <div><asp:Label ID="lblSurfaceType" runat="server" Text="Surface Type" /> <zen:ZENMERELDropDownOffline ID="ddSurfaceType" runat="server" TableName="SurfaceType" /></div>
  <div><asp:Label ID="lblSurfaceDamage" runat="server" Text="Surface Damage" /> <zen:ZENMERELTextBox ID="tbSurfaceDamage" runat="server" /></div>
  <div><asp:Label ID="lblSurfaceCondition" runat="server" Text="Surface Condition" /> <zen:ZENMERELTextBox ID="tbSurfaceCondition" runat="server" /></div>
  <div><asp:Label ID="lblForeignMaterials" runat="server" Text="Foreign Materials" /> <zen:ZENMERELTextBox ID="tbForeignMaterials" runat="server" /></div>
  <div><asp:Label ID="lblEnvironment" runat="server" Text="Environment" /></div>
  <div><asp:Label ID="lblLighting" runat="server" Text="Lighting" /></div>
  <div><asp:Label ID="lblWeather" runat="server" Text="Weather" /></div>
  <div><asp:Label ID="lblTemperature" runat="server" Text="Temperature" /> <zen:ZENMERELDropDownOffline ID="ddLighting" runat="server" TableName="Lighting" /></div>
  <div>Weather <zen:ZENMERELDropDownOffline ID="ddWeather" runat="server" TableName="Weather" /></div>
  <div>Temperature <zen:ZENMERELTextBox ID="tbTemperature" runat="server" /></div>
  <div><asp:Panel ID="pnlTheft" runat="server" /></div>
  <div><zen:ZENMERELCheckbox ID="cbRetailTheft" runat="server" Text="Retail Theft" /></div>
  <div><asp:Panel ID="pnlTheftcb" runat="server" /></div>
  <table id="Table11" runat="server"><tr><td></td></tr></table>
  <div><asp:Label ID="lblFirstObservedTime" runat="server" Text="First Observed Time" /> <zen:ZENMERELTextBox ID="tbFirstObservedTime" runat="server" /></div>
  <div>FO <zen:ZENMERELDatePicker ID="dtFO" runat="server" /></div>
  <div><asp:Label ID="lblFOat" runat="server" Text="FOat" /> <zen:ZENMERELNewTimePicker ID="tmFO" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtFO" /></div>
  <div><asp:Label ID="lblConcealment" runat="server" Text="Concealment" /> <zen:ZENMERELTextBox ID="tbConcealment" runat="server" /></div>
  <div>Conc <zen:ZENMERELDatePicker ID="dtConc" runat="server" /></div>
  <div><asp:Label ID="lblConcat" runat="server" Text="Concat" /> <zen:ZENMERELNewTimePicker ID="tmConc" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtConc" /></div>
  <div><asp:Label ID="lblApprehension" runat="server" Text="Apprehension" /> <zen:ZENMERELTextBox ID="tbApprehension" runat="server" /></div>
  <div>App <zen:ZENMERELDatePicker ID="dtApp" runat="server" /></div>
  <div><asp:Label ID="lblAppat" runat="server" Text="Appat" /> <zen:ZENMERELNewTimePicker ID="tmApp" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtApp" /></div>
  <div><asp:Label ID="lblApprehendedBy" runat="server" Text="Apprehended By" /> <zen:ZENMERELDropDownOffline ID="ddApprehendedBy" runat="server" /></div>
  <div><asp:Label ID="lblAmountMoneyonPerson" runat="server" Text="Amount Moneyon Person" /> <zen:ZENMERELTextBox ID="tbAmountMoneyonPerson" runat="server" /></div>
  <div><asp:Label ID="personmoneylbl" runat="server" /></div>
  <div><asp:Label ID="lblOffIn" runat="server" Text="Off In" /> <zen:ZENMERELNewTimePicker ID="tmOffIn" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div>Tm Off Out <zen:ZENMERELNewTimePicker ID="tmOffOut" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div><asp:Label ID="lblWhatwasStolen" runat="server" Text="Whatwas Stolen" /> <zen:ZENMERELTextBox ID="tbWhatwasStolen" runat="server" /></div>
  <div><input type="hidden" id="hdnXML" runat="server" /></div>
  <div><asp:Label ID="lblRelatedInformation" runat="server" Text="Related Information" /></div>
  <div><asp:CheckBox ID="cbAlarm" runat="server" Text="Alarm" /></div>
  <div><asp:CheckBox ID="cbDamage" runat="server" Text="Damage" /></div>
  <div><asp:CheckBox ID="cbFire" runat="server" Text="Fire" /></div>
  <div><asp:CheckBox ID="cbInjury" runat="server" Text="Injury" /></div>
  <div><asp:CheckBox ID="cbTheft" runat="server" Text="Theft" /></div>
  <div><asp:Label ID="lblCreatedDateTime" runat="server" Text="Created Date Time" /></div>
  <div><asp:Label ID="lbl_RecordDate" runat="server" /></div>
  <div><asp:Label ID="lblCaseNumber1" runat="server" Text="Case Number1" /></div>
  <div><asp:Label ID="lblCaseNumber" runat="server" /></div>
  <div><asp:Label ID="Label6" runat="server" /></div>
  <div><ComponentArt:TabStrip ID="TabStrip1" runat="server"><Tabs><ComponentArt:TabStripTab ID="TabStripTab1" Text="Main" /><ComponentArt:TabStripTab ID="Alarm" Text="Alarm" /><ComponentArt:TabStripTab ID="Damage" Text="Damage" /><ComponentArt:TabStripTab ID="Fire" Text="Fire" /><ComponentArt:TabStripTab ID="Injury" Text="Injury" /><ComponentArt:TabStripTab ID="Theft" Text="Theft" /></Tabs></ComponentArt:TabStrip></div>
  <div><asp:Panel ID="pnlMain" runat="server" /></div>
  <div><asp:Label ID="lblCaseNumberPrefix" runat="server" Text="Case Number Prefix" /></div>
  <div><asp:Label ID="lblCaseNumber2" runat="server" Text="Case Number2" /> <zen:ZENMERELTextBox ID="tbCaseNumberPrefix" runat="server" /></div>
  <div>Case Number <zen:ZENMERELTextBox ID="tbCaseNumber" runat="server" /></div>
  <div><asp:Button ID="btnMarkAsRead" runat="server" Text="Mark As Read" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIsConfidential" runat="server" Text="Is Confidential" /></div>
  <div><zen:ZENMERELCheckbox ID="cbIsJuvenileRelated" runat="server" Text="Is Juvenile Related" /></div>
  <div><zen:ZENMERELCheckbox ID="cbDomesticViolence" runat="server" Text="Domestic Violence" /></div>
  <div><asp:Label ID="lblUserList" runat="server" Text="User List" /> <zen:ZENMERELDropDownOffline ID="ddUserList" runat="server" /></div>
  <div><asp:Label ID="lblReportSynopsisOverview" runat="server" Text="Report Synopsis Overview" /> <zen:ZENMERELTextBox ID="tbReportSynopsis" runat="server" /></div>
  <div><asp:Label ID="lblIncidentDiscovered" runat="server" Text="Incident Discovered" /> <zen:ZENMERELDatePicker ID="dtID" runat="server" /></div>
  <div><asp:Label ID="lbldtIDat" runat="server" Text="Lbldt IDat" /> <zen:ZENMERELNewTimePicker ID="tmID" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtID" /></div>
  <div><asp:Label ID="lblIncidentOccuredBetween" runat="server" Text="Incident Occured Between" /></div>
  <div><asp:Label ID="lblDisposition" runat="server" Text="Disposition" /> <zen:ZENMERELDatePicker ID="dtIOB" runat="server" /></div>
  <div><asp:Label ID="lbldtIOBat" runat="server" Text="Lbldt IOBat" /> <zen:ZENMERELNewTimePicker ID="tmIOB" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtIOB" /></div>
  <div>IOE <zen:ZENMERELDatePicker ID="dtIOE" runat="server" /></div>
  <div><asp:Label ID="lblIOEat" runat="server" Text="IOEat" /> <zen:ZENMERELNewTimePicker ID="tmIOE" runat="server" xDateTextBoxControlID="ctl00$ContentPlaceHolder1$dtIOE" /></div>
  <div>Disposition <zen:ZENMERELDropDownOffline ID="ddDisposition" runat="server" /></div>
  <div><asp:Label ID="lblLocation" runat="server" Text="Location" /></div>
  <div><uc:AutoTypeTextboxOffline ID="Location1" runat="server" /></div>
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
  <table><tr><td id="H1" runat="server"></td></tr></table>
  <div>Street Number <zen:ZENMERELTextBox ID="tbStreetNumber" runat="server" /></div>
  <table><tr><td id="H2" runat="server"></td></tr></table>
  <div>Street Direction <zen:ZENMERELDropDownOffline ID="ddStreetDirection" runat="server" TableName="StreetDirection" /></div>
  <div>Street Name <zen:ZENMERELTextBox ID="tbStreetName" runat="server" /></div>
  <table><tr><td id="H3" runat="server"></td></tr></table>
  <div>Street Type <zen:ZENMERELDropDownOffline ID="ddStreetType" runat="server" TableName="StreetType" /></div>
  <table><tr><td id="H4" runat="server"></td></tr></table>
  <div>Apt Suite <zen:ZENMERELTextBox ID="tbAptSuite" runat="server" /></div>
  <div><asp:Label ID="lblManagerOnDuty" runat="server" Text="Manager On Duty" /></div>
  <div><asp:Label ID="lblManagerNotified" runat="server" Text="Manager Notified" /> <zen:ZENMERELDropDownOffline ID="ddManagerOnDuty" runat="server" /></div>
  <div>Manager Notified <zen:ZENMERELDropDownOffline ID="ddManagerNotified" runat="server" TableName="YesNo" /></div>
  <div><asp:Panel ID="panel11" runat="server" /></div>
  <div><asp:Label ID="lblReportIncident" runat="server" Text="Report Incident" /></div>
  <div><asp:Label ID="lblStolenItemsValue" runat="server" Text="Stolen Items Value" /> <zen:ZENMERELTextBox ID="tbStolenItemsValue" runat="server" /></div>
  <div><asp:Label ID="stolenmoneylbl" runat="server" /></div>
  <div><asp:Label ID="lblSubjectsName" runat="server" Text="Subjects Name" /> <zen:ZENMERELDropDownOffline ID="ddSubjectsName" runat="server" /></div>
  <div><asp:Label ID="lblPoliceCaseNumber" runat="server" Text="Police Case Number" /> <zen:ZENMERELTextBox ID="tbPoliceCaseNumber" runat="server" /></div>
  <div><asp:Label ID="lblOfficerWitness" runat="server" Text="Officer Witness" /> <zen:ZENMERELDropDownOffline ID="ddOfficerWitness" runat="server" /></div>
  <div><asp:Button ID="btnAddOfficerWitness" runat="server" Text="Add Officer Witness" /></div>
</asp:Content>

