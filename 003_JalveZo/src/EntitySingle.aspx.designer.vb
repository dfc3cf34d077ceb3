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

End Class
