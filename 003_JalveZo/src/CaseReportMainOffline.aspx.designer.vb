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

    '''<summary>
    '''lblDeptArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDeptArrived As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dpDeptArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpDeptArrived As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblDeptArrivedat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDeptArrivedat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmFDArr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmFDArr As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblFireControlled control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFireControlled As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dpFireControlled control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpFireControlled As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblFireControledat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFireControledat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmFDCont control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmFDCont As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblStructureType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStructureType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddStructureType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddStructureType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblIgnitionLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIgnitionLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbIgnitionLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbIgnitionLocation As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblIgnitionSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIgnitionSource As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbIgnitionSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbIgnitionSource As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEstDamageAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEstDamageAmount As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbEstDamageAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbEstDamageAmount As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''firemoneylbl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents firemoneylbl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWhatWasBurnedDamaged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWhatWasBurnedDamaged As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbWhatWasBurnedDamaged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWhatWasBurnedDamaged As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPersonWhoStartedFire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPersonWhoStartedFire As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddPersonWhoStartedFire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddPersonWhoStartedFire As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblArsonSuspected control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArsonSuspected As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddArsonSuspected control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddArsonSuspected As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''Label4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlFireAutomation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlFireAutomation As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblNatureofAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNatureofAlarm As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddNatureofAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddNatureofAlarm As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblMethodofAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMethodofAlarm As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddMethodofAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddMethodofAlarm As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblFireReportedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFireReportedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddFireReportedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddFireReportedBy As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblAlarmPoint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAlarmPoint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAlarmPoint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAlarmPoint As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblAllClear control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAllClear As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmAllC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmAllC As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''Label3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbFireDepartmentNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbFireDepartmentNotified As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbSecurityDepartmentNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbSecurityDepartmentNotified As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbMaintenanceNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbMaintenanceNotified As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''pnlFireAction control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlFireAction As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblWasanyoneInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWasanyoneInjured As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddWasAnyoneInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWasAnyoneInjured As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblItemsthatweredamaged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblItemsthatweredamaged As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbItemsthatwereDamaged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbItemsthatwereDamaged As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''Label2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbRepairRequestNeeded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbRepairRequestNeeded As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''DivcbRepairRequestNeeded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivcbRepairRequestNeeded As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblRS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtRS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtRS As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblRSat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRSat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmRS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmRS As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblSmokeSmellLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSmokeSmellLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSmokeSmellLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSmokeSmellLocation As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''cbFirewasOutUponArrival control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbFirewasOutUponArrival As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''DivcbFirewasOutUponArrival control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivcbFirewasOutUponArrival As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblWhoExtinguishedFire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWhoExtinguishedFire As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbWhoExtinguishedFire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWhoExtinguishedFire As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''cbFireExtinguisherUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbFireExtinguisherUsed As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''DivFireExtinguisher control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivFireExtinguisher As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Table10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Table10 As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblExtinguisherType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblExtinguisherType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddExtinguisherType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddExtinguisherType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblCorrectType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCorrectType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddWasittheCorrectExtinguisherType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWasittheCorrectExtinguisherType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblExtTakenFrom control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblExtTakenFrom As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbWherewasExtinguisherTakenFrom control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWherewasExtinguisherTakenFrom As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblWasitReplaced control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWasitReplaced As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddWasitReplaced control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWasitReplaced As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''cbFireCouldhavebeenPrevented control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbFireCouldhavebeenPrevented As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''DivFirePrevented control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivFirePrevented As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblHow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHow As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbHow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbHow As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlInjury control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlInjury As Global.System.Web.UI.WebControls.Panel


    '''<summary>
    '''TabStrip3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TabStrip3 As Global.ComponentArt.Web.UI.TabStrip

    '''<summary>
    '''InjuredPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuredPerson As Global.ComponentArt.Web.UI.TabStripTab

    '''<summary>
    '''InjuryScene control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuryScene As Global.ComponentArt.Web.UI.TabStripTab

    '''<summary>
    '''pnlInjuredPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlInjuredPerson As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''hlnkAddNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlnkAddNew As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''lblWhoWasInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWhoWasInjured As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddWhoWasInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWhoWasInjured As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''btnAddInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddInjured As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblViewInjuredPersons control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblViewInjuredPersons As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlInjuryScene control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlInjuryScene As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblOfficerGivingFirstAid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOfficerGivingFirstAid As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOfficerGivingFirstAid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOfficerGivingFirstAid As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblSceneofAccidentExaminedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSceneofAccidentExaminedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddSceneofAccidentExaminedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSceneofAccidentExaminedBy As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblAccidentSceneWasNotExamined control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAccidentSceneWasNotExamined As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAccidentSceneWasNotExamined control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAccidentSceneWasNotExamined As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblLocationofInjury control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLocationofInjury As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbLocationofInjury control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbLocationofInjury As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblOffenderInvolved control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffenderInvolved As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOffenderInvolved control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOffenderInvolved As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblOffender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffender As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOffender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOffender As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''cbAccidentAreaWasWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbAccidentAreaWasWellLit As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''DivWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivWellLit As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblLitExplain control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLitExplain As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbExplainWhyNotWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbExplainWhyNotWellLit As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblFirstAidRendered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFirstAidRendered As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbFirstAidRendered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbFirstAidRendered As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblContributingFactors control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblContributingFactors As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbContributingFactors control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbContributingFactors As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSurfaceType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSurfaceType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddSurfaceType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSurfaceType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblSurfaceDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSurfaceDamage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSurfaceDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSurfaceDamage As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSurfaceCondition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSurfaceCondition As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSurfaceCondition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSurfaceCondition As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblForeignMaterials control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblForeignMaterials As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbForeignMaterials control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbForeignMaterials As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEnvironment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEnvironment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblLighting control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLighting As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWeather control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWeather As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTemperature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTemperature As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddLighting control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddLighting As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''ddWeather control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWeather As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''tbTemperature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbTemperature As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlTheft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlTheft As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''cbRetailTheft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbRetailTheft As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''pnlTheftcb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlTheftcb As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Table11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Table11 As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblFirstObservedTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFirstObservedTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbFirstObservedTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbFirstObservedTime As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''dtFO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtFO As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblFOat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFOat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmFO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmFO As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblConcealment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblConcealment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbConcealment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbConcealment As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''dtConc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtConc As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblConcat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblConcat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmConc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmConc As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblApprehension control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblApprehension As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbApprehension control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbApprehension As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''dtApp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtApp As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblAppat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAppat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmApp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmApp As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblApprehendedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblApprehendedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddApprehendedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddApprehendedBy As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblAmountMoneyonPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAmountMoneyonPerson As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAmountMoneyonPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAmountMoneyonPerson As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''personmoneylbl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents personmoneylbl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblOffIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffIn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmOffIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmOffIn As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmOffOut control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmOffOut As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblWhatwasStolen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWhatwasStolen As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbWhatwasStolen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWhatwasStolen As Global.JalteNor.ZENMERELTextBox

End Class
