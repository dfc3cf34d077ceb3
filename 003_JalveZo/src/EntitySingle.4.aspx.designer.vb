Option Strict On
Option Explicit On

Partial Public Class EntitySingle
    Inherits BasePage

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
