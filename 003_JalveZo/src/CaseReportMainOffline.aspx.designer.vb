Option Strict On
Option Explicit On


Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page

    '''<summary>
    '''cbAttempted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbAttempted As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''ddIncidentType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddIncidentType As Global.JalveZo.AutoTypeTextboxOffline

    '''<summary>
    '''btnAddIncident control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddIncident As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''TextBox1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblCostDepatment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCostDepatment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblIncidentCostItem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIncidentCostItem As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblIncidentCost control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIncidentCost As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddIncidentCost control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddIncidentCost As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''tbIncidentCost control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbIncidentCost As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddCostItem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddCostItem As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblUCR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUCR As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlUCR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlUCR As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblUCRRelatedCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUCRRelatedCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUCRDisposition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUCRDisposition As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblExceptionallyClearedType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblExceptionallyClearedType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddUCRRelatedCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddUCRRelatedCode As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''ddUCRDisposition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddUCRDisposition As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''ddExceptionallyClearedType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddExceptionallyClearedType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''cbHateCrimeRelated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbHateCrimeRelated As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''lblHateCrimeIncidents control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHateCrimeIncidents As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddHateCrimeIncidents control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddHateCrimeIncidents As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''btnHateCrimeIncidents control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnHateCrimeIncidents As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlHateCrimeRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlHateCrimeRepeater As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''pnlAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlAlarm As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblFalseAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFalseAlarm As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbFalseAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbFalseAlarm As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblLocationofAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLocationofAlarm As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbLocationofAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbLocationofAlarm As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrived As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dpArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpArrived As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblArrivedat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrivedat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmOffAr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmOffAr As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblKeyHolderArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblKeyHolderArrived As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dpKeyHolderArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpKeyHolderArrived As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblKeyHolderArrivedat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblKeyHolderArrivedat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmKeyAr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmKeyAr As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblKeyHolderDepTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblKeyHolderDepTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dpKeyHolderDepTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpKeyHolderDepTime As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblKeyHolderDepat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblKeyHolderDepat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmKeyDep control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmKeyDep As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblAlarmType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAlarmType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddAlarmType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddAlarmType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblAlarmTrigger control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAlarmTrigger As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAlarmTrigger control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAlarmTrigger As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblAlarmStartedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAlarmStartedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddAlarmStartedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddAlarmStartedBy As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblKeyholder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblKeyholder As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddKeyholder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddKeyholder As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblKeyHoldersIDType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblKeyHoldersIDType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddKeyHoldersIDType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddKeyHoldersIDType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblIDNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIDNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbIDNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbIDNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''Label5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlDamage As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblDamageLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDamageLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbDamageLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbDamageLocation As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblWhatwasDamaged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWhatwasDamaged As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbWhatwasDamaged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWhatwasDamaged As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEstDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEstDamage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbEstDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbEstDamage As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''moneylbl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents moneylbl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCauseofDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCauseofDamage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbCauseofDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbCauseofDamage As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPersonCausingDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPersonCausingDamage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddPersonCausingDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddPersonCausingDamage As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblDamageonPurpose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDamageonPurpose As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddDamageonPurpose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddDamageonPurpose As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''pnlFire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlFire As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''TabStrip2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TabStrip2 As Global.ComponentArt.Web.UI.TabStrip

    '''<summary>
    '''MainFireReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MainFireReport As Global.ComponentArt.Web.UI.TabStripTab

    '''<summary>
    '''BuildingAutomationInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BuildingAutomationInformation As Global.ComponentArt.Web.UI.TabStripTab

    '''<summary>
    '''ActionTaken control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ActionTaken As Global.ComponentArt.Web.UI.TabStripTab

    '''<summary>
    '''pnlFireMain control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlFireMain As Global.System.Web.UI.WebControls.Panel
End Class
