Option Strict On
Option Explicit On


Partial Public Class EntitySingle
    Inherits BasePage

    '''<summary>
    '''lblInjuryFamilyFriendNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryFamilyFriendNotified As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryFamilyFriendNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryFamilyFriendNotified As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblInjuryMedicalOffered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryMedicalOffered As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryMedicalOffered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryMedicalOffered As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblInjuryMedicalRefused control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryMedicalRefused As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryMedicalRefused control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryMedicalRefused As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblInjuryPhysicianReferred control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryPhysicianReferred As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryPhysicianReferred control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryPhysicianReferred As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblInjuryNoRefReason control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryNoRefReason As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryNoRefReason control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryNoRefReason As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblInjuryTakenToHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryTakenToHospital As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryTakenToHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryTakenToHospital As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblInjuryHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryHospital As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''InjuryHospitalRadAjaxPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuryHospitalRadAjaxPanel As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''InjuryHospitalAjaxLoadingPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuryHospitalAjaxLoadingPanel As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''Image12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image12 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''ddlInjuryHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryHospital As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnAddHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddHospital As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblInjuryTransportingAgency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryTransportingAgency As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryTransportingAgency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryTransportingAgency As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblInjuryUnitNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryUnitNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryUnitNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryUnitNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblAmbuCalled control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAmbuCalled As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateCalled control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateCalled As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''timeCalled control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeCalled As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblAmbuArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAmbuArrived As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateArrived As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''timeArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeArrived As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lbltimeInjuryTransport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbltimeInjuryTransport As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''timeInjuryTransport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeInjuryTransport As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblPhysialAssessment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPhysialAssessment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbPhysialAssessment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbPhysialAssessment As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlInjuredMORecord control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlInjuredMORecord As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMODoctorName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMODoctorName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtDoctorName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDoctorName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblMOPhoneNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOPhoneNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtPhoneNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPhoneNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblMOChiefComplaint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOChiefComplaint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtChiefComplaint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtChiefComplaint As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblMOCheckThoseApply control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOCheckThoseApply As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkOralAirway control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkOralAirway As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkDressingBandages control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkDressingBandages As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkOxygen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkOxygen As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''tdOxygen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tdOxygen As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tblOxygen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tblOxygen As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblMOTimeStarted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOTimeStarted As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TimeOxygen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TimeOxygen As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblMOLiterDosage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOLiterDosage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtLiterDosage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtLiterDosage As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''chkNasalCanula control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNasalCanula As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkNonbreather control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNonbreather As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblMOShignificantPastHistory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOShignificantPastHistory As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSignificantPastHistory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSignificantPastHistory As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''MedicationInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MedicationInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMDMedicationTaken control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMDMedicationTaken As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblMDDateTaken control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMDDateTaken As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblMDTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMDTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbMedicationTaken control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbMedicationTaken As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''dateMedicationDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateMedicationDate As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''ReleaseDateFields control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ReleaseDateFields As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''dateTimeReleased control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateTimeReleased As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''btnAddMedication control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddMedication As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''MedicationRepeater1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MedicationRepeater1 As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''lblMOConsciousnessLevel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOConsciousnessLevel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddConciousnessLevel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddConciousnessLevel As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblMOSkin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOSkin As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddSkin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSkin As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblMOBreathing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMOBreathing As Global.System.Web.UI.WebControls.Label


    '''<summary>
    '''timeOffence control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeOffence As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblArrestLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrestLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtArrestLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtArrestLocation As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblArrestDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrestDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateArrestCharges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateArrestCharges As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblArrestTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrestTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''timeArrestCharges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeArrestCharges As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblCourtLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCourtLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CourtLocationRadAjaxPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CourtLocationRadAjaxPanel As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''AjaxLoadingPanelCourtLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AjaxLoadingPanelCourtLocation As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''Image13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image13 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''ddCourtLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddCourtLocation As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnCourtLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCourtLocation As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblCourtDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCourtDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateCourt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateCourt As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblCourtTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCourtTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''timeCourt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeCourt As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''SearchInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SearchInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblSelectParentReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSelectParentReport As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSearchInput control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSearchInput As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnGoSearch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnGoSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblFromDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFromDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateRefineDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateRefineDate As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblToDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblToDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateEndDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateEndDate As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblerror control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblerror As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblSearchBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSearchBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblRecordsMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRecordsMessage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''trSearchResultRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents trSearchResultRepeater As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''SearchResultRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SearchResultRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''lblChargesMsg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblChargesMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlViolation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlViolation As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''RadAjaxPanelViolation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadAjaxPanelViolation As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''AjaxLoadingPanel6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AjaxLoadingPanel6 As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''Image7 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image7 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lblCrimeClass control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCrimeClass As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''attViolation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents attViolation As Global.JalveZo.AutoTypeTextbox

    '''<summary>
    '''btnAddViolation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddViolation As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''TextBox1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''hdnIsVisibleFineAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnIsVisibleFineAmount As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''ddCrimeClass control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddCrimeClass As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tdViolationRepeator control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tdViolationRepeator As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''ViolationRepeator control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ViolationRepeator As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''lblAttempted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAttempted As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddAttempted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddAttempted As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblArrestedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrestedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddArrestedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddArrestedBy As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblComments As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtComments As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblMotherName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMotherName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtMotherFirst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMotherFirst As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblFatherName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFatherName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtFatherFirst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtFatherFirst As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblOccupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOccupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtOccupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOccupation As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEmployer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEmployer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtEmployer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEmployer As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPhone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPhone As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtPhone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPhone As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnChargesPrint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnChargesPrint As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlIntakeInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlIntakeInformation As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''trMain control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents trMain As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''phoneCallID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents phoneCallID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''pnlSubjectDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSubjectDescription As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblInjuries control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuries As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtInjuries control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtInjuries As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblAppearance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAppearance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtAppearance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAppearance As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblClothing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblClothing As Global.System.Web.UI.WebControls.Label


    '''<summary>
    '''txtClothing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtClothing As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblBuild control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBuild As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtBuild control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtBuild As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSkinTone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSkinTone As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSkinTone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSkinTone As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblHairLength control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHairLength As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtHairLength control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtHairLength As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEyeAppearance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEyeAppearance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtEyeAppearance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEyeAppearance As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblComplexion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblComplexion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtComplexion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtComplexion As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblHairStyle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHairStyle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtHairStyle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtHairStyle As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblMustache control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMustache As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddMustache control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddMustache As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblHanded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHanded As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddhanded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddhanded As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblScars control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblScars As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtScars control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtScars As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSuicide control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSuicide As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSuicideRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSuicideRemarks As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSubjectArmed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSubjectArmed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSubjectArmed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSubjectArmed As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSubjectBehaviour control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSubjectBehaviour As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSubjectBehaviour control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSubjectBehaviour As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblTeeth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTeeth As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtTeeth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTeeth As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSpeech control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSpeech As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSpeech control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSpeech As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblGlasses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblGlasses As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddGlasses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddGlasses As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblBeard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBeard As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddbeard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddbeard As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''Panel4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Panel4 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCallMadeto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallMadeto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtCallTo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCallTo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblCallDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''datePhoneCallDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents datePhoneCallDate As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblCallNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtPhoneNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPhoneNo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblCallTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''datePhoneCallTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents datePhoneCallTime As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''btnAddCall control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddCall As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''PhoneCallRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PhoneCallRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''pnlSubjectMirandaInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSubjectMirandaInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMirandaReadDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMirandaReadDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateMirandaReadDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateMirandaReadDate As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblMirandaReadTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMirandaReadTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateMirandaReadTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateMirandaReadTime As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblMirandaReadBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMirandaReadBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtMirandaReadBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMirandaReadBy As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlSubjectReleaseInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSubjectReleaseInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblReleaseNotes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReleaseNotes As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSubjectReleaseInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSubjectReleaseInfo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblWitness1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWitness1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtWitness1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtWitness1 As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblWitness2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWitness2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtWitness2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtWitness2 As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPrintOption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPrintOption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''rblPrintOptions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rblPrintOptions As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''btnMirandaWarning control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnMirandaWarning As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPrintIntakeForm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrintIntakeForm As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPrintLog control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrintLog As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlJailLog control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlJailLog As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''pnlJailLogInner control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlJailLogInner As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''gridPKID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gridPKID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''lblcellNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblcellNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtcellNumbers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtcellNumbers As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblActivityType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblActivityType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddActivityType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddActivityType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblDateChecked control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDateChecked As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DateIncidentEnded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DateIncidentEnded As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblTimeIncidentEnded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTimeIncidentEnded As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TimeIncidentEnded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TimeIncidentEnded As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''RadAjaxPanelForceDetail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadAjaxPanelForceDetail As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''AjaxLoadingPanel7 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AjaxLoadingPanel7 As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''Image6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image6 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lblTypeOFForceUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTypeOFForceUsed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddtTypeOfForceUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddtTypeOfForceUsed As Global.JalveZo.Force

    '''<summary>
    '''lblReasonOfForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReasonOfForce As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddtReasonOfForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddtReasonOfForce As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnAddTypeOfForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddTypeOfForce As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RepeaterOfficerForceUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RepeaterOfficerForceUsed As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''RadAjaxPanelOffenderForceUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadAjaxPanelOffenderForceUsed As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''AjaxLoadingPanel11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AjaxLoadingPanel11 As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''Image10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image10 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lblOffendersForceUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffendersForceUsed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlOffenderForceUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlOffenderForceUsed As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnAddOffenderForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddOffenderForce As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RepeaterOffenderForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RepeaterOffenderForce As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''lblForceComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblForceComments As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbForceComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbForceComments As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlOfficerForceAdditionalInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlOfficerForceAdditionalInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblOfficePresenceAtIncident control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOfficePresenceAtIncident As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlOfficePresenceAtIncident control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlOfficePresenceAtIncident As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblOfficerInvolved control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOfficerInvolved As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtOfficerInvolved control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOfficerInvolved As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPoliceAssisted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPoliceAssisted As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chbPoliceAssisted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chbPoliceAssisted As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''lblOfOfficers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOfOfficers As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tdOfOfficers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tdOfOfficers As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''txtOfOfficers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOfOfficers As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblAttire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAttire As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlAttire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlAttire As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblTypeOfTeam control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTypeOfTeam As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlTypeOfTeam control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlTypeOfTeam As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnDiagramForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDiagramForce As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''hdnHotSpots control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnHotSpots As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''lblTypeOfAssignment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTypeOfAssignment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlTypeOfAssignment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlTypeOfAssignment As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''cbOCSprayUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbOCSprayUsed As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''trOCSprayUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents trOCSprayUsed As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''pnlSprayUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSprayUsed As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblTimesSprayed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTimesSprayed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbTimesSprayed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbTimesSprayed As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblTypeOfSprayUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTypeOfSprayUsed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlSprayUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlSprayUsed As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblSprayUsedDistance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSprayUsedDistance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlSprayUsedDistance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlSprayUsedDistance As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblSprayusedDuration control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSprayusedDuration As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSprayusedDuration control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSprayusedDuration As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSprayUsedDurationSeconds control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSprayUsedDurationSeconds As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblSprayusedTakeEffect control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSprayusedTakeEffect As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSprayUsedTakeEffect control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSprayUsedTakeEffect As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSprayusedTakeEffSeconds control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSprayusedTakeEffSeconds As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbSprayEffective control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbSprayEffective As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''tblSprayEffectiveNotes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tblSprayEffectiveNotes As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblSprayEffectiveNotes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSprayEffectiveNotes As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSprayEffectiveNotes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSprayEffectiveNotes As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''cbTaserUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbTaserUsed As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''trTaserUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents trTaserUsed As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''pnlTaserUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlTaserUsed As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblTimesApplied control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTimesApplied As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbTimesApplied control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbTimesApplied As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''cbTaserusedDisplayOnly control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbTaserusedDisplayOnly As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbTaserusedPenetrateSkin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbTaserusedPenetrateSkin As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbTaserusedArcDisplayOnly control.
    '''</summary>
    '''<remarks>
    '''Auto-generated file.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbTaserusedArcDisplayOnly As Global.JalteNor.ZENMERELCheckbox

End Class
