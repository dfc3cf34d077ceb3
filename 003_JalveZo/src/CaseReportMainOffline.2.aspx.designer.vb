Partial Public Class CaseReportMainOffline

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

End Class
