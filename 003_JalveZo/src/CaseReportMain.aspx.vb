Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Web
Imports System.Web.Mail
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.HtmlControls.HtmlContainerControl
Imports CrystalDecisions
Imports CrystalDecisions.Web
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports log4net
Imports Telerik.Web.UI
Imports JalteNor
Imports ComponentArt.Web.UI


Partial Public Class CaseReportMain
    Inherits BasePage

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Each field name must match the ID of a server control in the page markup, or the field stays
    ''' Nothing at run time. WithEvents lets handlers attach to these controls with Handles clauses.
    ''' </summary>
    Protected WithEvents pnlDamage As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblDamageLocation As System.Web.UI.WebControls.Label
    Protected WithEvents tbDamageLocation As JalteNor.ZENMERELTextBox
    Protected WithEvents lblWhatwasDamaged As System.Web.UI.WebControls.Label
    Protected WithEvents tbWhatwasDamaged As JalteNor.ZENMERELTextBox
    Protected WithEvents lblEstDamage As System.Web.UI.WebControls.Label
    Protected WithEvents lblDamageCurrencyType As System.Web.UI.WebControls.Label
    Protected WithEvents tbEstDamage As JalteNor.ZENMERELTextBox
    Protected WithEvents moneylbl As System.Web.UI.WebControls.Label
    Protected WithEvents lblCauseofDamage As System.Web.UI.WebControls.Label
    Protected WithEvents tbCauseofDamage As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPersonCausingDamage As System.Web.UI.WebControls.Label
    Protected WithEvents ddPersonCausingDamage As JalteNor.ZENMERELDropDown
    Protected WithEvents lblDamageonPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents ddDamageonPurpose As JalteNor.ZENMERELDropDown
    Protected WithEvents pnlFire As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The three tabs below are followed by the three fire panels pnlFireMain, pnlFireAutomation
    ''' and pnlFireAction, in the same order.
    ''' </summary>
    Protected WithEvents TabStrip2 As ComponentArt.Web.UI.TabStrip
    Protected WithEvents MainFireReport As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents BuildingAutomationInformation As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents ActionTaken As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents pnlFireMain As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink3 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblDeptArrived As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The arrival date and time are held in two separate controls, so neither one alone gives the
    ''' full moment of arrival.
    ''' </summary>
    Protected WithEvents dpDeptArrived As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblDeptArrivedat As System.Web.UI.WebControls.Label
    Protected WithEvents tmFDArr As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblFireControlled As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' As with arrival, the date and the time the fire was controlled come from separate controls.
    ''' </summary>
    Protected WithEvents dpFireControlled As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblFireControledat As System.Web.UI.WebControls.Label
    Protected WithEvents tmFDCont As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblStructureType As System.Web.UI.WebControls.Label
    Protected WithEvents ddStructureType As JalteNor.ZENMERELDropDown
    Protected WithEvents cbIsOnCampus As System.Web.UI.WebControls.CheckBox
    Protected WithEvents lblIgnitionLocation As System.Web.UI.WebControls.Label
    Protected WithEvents tbIgnitionLocation As JalteNor.ZENMERELTextBox
    Protected WithEvents lblIgnitionSource As System.Web.UI.WebControls.Label
    Protected WithEvents tbIgnitionSource As JalteNor.ZENMERELTextBox
    Protected WithEvents lblEstDamageAmount As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' This is the fire's own damage estimate, kept apart from tbEstDamage on the damage panel.
    ''' </summary>
    Protected WithEvents tbEstDamageAmount As JalteNor.ZENMERELTextBox
    ''' <summary>
    ''' This currency label is separate from moneylbl, so each panel shows its own.
    ''' </summary>
    Protected WithEvents firemoneylbl As System.Web.UI.WebControls.Label
    Protected WithEvents lblWhatWasBurnedDamaged As System.Web.UI.WebControls.Label
    Protected WithEvents tbWhatWasBurnedDamaged As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPersonWhoStartedFire As System.Web.UI.WebControls.Label
    Protected WithEvents ddPersonWhoStartedFire As JalteNor.ZENMERELDropDown
    Protected WithEvents lblArsonSuspected As System.Web.UI.WebControls.Label
    Protected WithEvents ddArsonSuspected As JalteNor.ZENMERELDropDown
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents pnlFireAutomation As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink4 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblNatureofAlarm As System.Web.UI.WebControls.Label
    Protected WithEvents ddNatureofAlarm As JalteNor.ZENMERELDropDown
    Protected WithEvents lblMethodofAlarm As System.Web.UI.WebControls.Label
    Protected WithEvents ddMethodofAlarm As JalteNor.ZENMERELDropDown
    Protected WithEvents lblFireReportedBy As System.Web.UI.WebControls.Label
    Protected WithEvents ddFireReportedBy As JalteNor.ZENMERELDropDown
    Protected WithEvents lblAlarmPoint As System.Web.UI.WebControls.Label
    Protected WithEvents tbAlarmPoint As JalteNor.ZENMERELTextBox
    Protected WithEvents lblAllClear As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' All clear has a time control but no date control beside it.
    ''' </summary>
    Protected WithEvents tmAllC As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These three boxes are independent, so any combination of notified parties can be recorded,
    ''' including none.
    ''' </summary>
    Protected WithEvents cbFireDepartmentNotified As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbSecurityDepartmentNotified As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbMaintenanceNotified As JalteNor.ZENMERELCheckbox
    Protected WithEvents pnlFireAction As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink5 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblWasanyoneInjured As System.Web.UI.WebControls.Label
    Protected WithEvents ddWasAnyoneInjured As JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' The treatment row is a server-side table row, so the label and the text box in it can be
    ''' reached from code as one unit.
    ''' </summary>
    Protected WithEvents trRequiresTreatment As System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents lblRequiresTreatment As System.Web.UI.WebControls.Label
    Protected WithEvents tbRequiresTreatment As JalteNor.ZENMERELTextBox
    Protected WithEvents lblItemsthatweredamaged As System.Web.UI.WebControls.Label
    Protected WithEvents tbItemsthatwereDamaged As JalteNor.ZENMERELTextBox

#End Region


End Class
