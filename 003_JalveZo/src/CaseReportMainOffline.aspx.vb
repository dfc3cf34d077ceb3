Imports System.Data.SqlClient
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports ComponentArt.Web.UI
Imports ZENMERELConnections.SET
Imports ZENMERELConnections.SETTableAdapters
Imports PetersDatePackage
Imports Telerik.Web
Imports Telerik.Web.UI
Imports Telerik.WebControls
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Web
Imports System.Web.UI.HtmlControls


Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page

#Region "  Web Form Designer Generated Code  "

#End Region

#Region " User Variables Declaration "
    ''' <summary>
    ''' Each Protected field here is filled in at run time from the server control in the markup
    ''' with the same ID, so renaming a field without changing that ID leaves it Nothing. WithEvents
    ''' lets methods attach with Handles clauses, and those handlers detach if the field is
    ''' reassigned. This hidden input's value goes out with the page and returns as a plain form
    ''' field on every postback, where browser script can read or change it.
    ''' </summary>
    Protected WithEvents hdnXML As System.Web.UI.HtmlControls.HtmlInputHidden

    ''<<ADDED 6/7/11>>
    Protected WithEvents lblRelatedInformation As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These five section checkboxes are plain CheckBox controls, while the other flags on the page
    ''' use ZENMERELCheckbox, so the two kinds do not share members. Each one has a tab with the
    ''' matching name further down (Alarm, Damage, Fire, Injury, Theft).
    ''' </summary>
    Protected WithEvents cbAlarm As System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbDamage As System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbFire As System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbInjury As System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbTheft As System.Web.UI.WebControls.CheckBox
    ''<<END ADDING>>


    Protected WithEvents lblCreatedDateTime As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_RecordDate As System.Web.UI.WebControls.Label
    Protected WithEvents lblCaseNumber1 As System.Web.UI.WebControls.Label
    Protected WithEvents lblCaseNumber As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' TabStrip1 holds TabStripTab1 plus the five section tabs. The tab fields named Alarm to Theft
    ''' must keep matching their tab IDs in the markup, as with the other controls.
    ''' </summary>
    Protected WithEvents TabStrip1 As ComponentArt.Web.UI.TabStrip
    Protected WithEvents TabStripTab1 As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents Alarm As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents Damage As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents Fire As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents Injury As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents Theft As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents pnlMain As System.Web.UI.WebControls.Panel
    Protected WithEvents lblCaseNumberPrefix As System.Web.UI.WebControls.Label
    Protected WithEvents lblCaseNumber2 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The case number is entered in two boxes, a prefix and the number itself. Anything that needs
    ''' the full number has to combine both.
    ''' </summary>
    Protected WithEvents tbCaseNumberPrefix As JalteNor.ZENMERELTextBox
    Protected WithEvents tbCaseNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents btnMarkAsRead As System.Web.UI.WebControls.Button
    Protected WithEvents cbIsConfidential As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbIsJuvenileRelated As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbDomesticViolence As JalteNor.ZENMERELCheckbox
    Protected WithEvents lblUserList As System.Web.UI.WebControls.Label
    Protected WithEvents ddUserList As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents lblReportSynopsisOverview As System.Web.UI.WebControls.Label
    Protected WithEvents tbReportSynopsis As JalteNor.ZENMERELTextBox
    Protected WithEvents lblIncidentDiscovered As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each moment on this page is split into a date picker and a time picker. A full date and time
    ''' needs both values.
    ''' </summary>
    Protected WithEvents dtID As JalteNor.ZENMERELDatePicker
    Protected WithEvents lbldtIDat As System.Web.UI.WebControls.Label
    Protected WithEvents tmID As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblIncidentOccuredBetween As System.Web.UI.WebControls.Label
    Protected WithEvents lblDisposition As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' dtIOB/tmIOB and dtIOE/tmIOE are the two ends of the "occurred between" range, each made of a
    ''' date half and a time half.
    ''' </summary>
    Protected WithEvents dtIOB As JalteNor.ZENMERELDatePicker
    Protected WithEvents lbldtIOBat As System.Web.UI.WebControls.Label
    Protected WithEvents tmIOB As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents dtIOE As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblIOEat As System.Web.UI.WebControls.Label
    Protected WithEvents tmIOE As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents ddDisposition As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents lblLocation As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' AutoTypeTextboxOffline is written without a namespace, so it must resolve from namespace
    ''' JalveZo or one of the Imports above.
    ''' </summary>
    Protected WithEvents Location1 As AutoTypeTextboxOffline
    Protected WithEvents lblSpecificLocation As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The table and each header cell (AH1 to AH5) and entry cell (H1 to H4) are declared so code
    ''' can reach each cell on its own. There are five header cells but only four entry cells are
    ''' declared.
    ''' </summary>
    Protected WithEvents AddressTable As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents AH1 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents lblStreetNumber As System.Web.UI.WebControls.Label
    Protected WithEvents AH2 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents lblDirection As System.Web.UI.WebControls.Label
    Protected WithEvents AH3 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents lblStreetName As System.Web.UI.WebControls.Label
    Protected WithEvents AH4 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents lblStreetType As System.Web.UI.WebControls.Label
    Protected WithEvents AH5 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents lblApt As System.Web.UI.WebControls.Label
    Protected WithEvents H1 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tbStreetNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents H2 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents ddStreetDirection As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents tbStreetName As JalteNor.ZENMERELTextBox
    Protected WithEvents H3 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents ddStreetType As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents H4 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tbAptSuite As JalteNor.ZENMERELTextBox
    Protected WithEvents lblManagerOnDuty As System.Web.UI.WebControls.Label
    Protected WithEvents lblManagerNotified As System.Web.UI.WebControls.Label
    Protected WithEvents ddManagerOnDuty As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents ddManagerNotified As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents panel11 As System.Web.UI.WebControls.Panel
    Protected WithEvents lblReportIncident As System.Web.UI.WebControls.Label
    Protected WithEvents lblStolenItemsValue As System.Web.UI.WebControls.Label
    Protected WithEvents tbStolenItemsValue As JalteNor.ZENMERELTextBox
    Protected WithEvents stolenmoneylbl As System.Web.UI.WebControls.Label
    Protected WithEvents lblSubjectsName As System.Web.UI.WebControls.Label
    Protected WithEvents ddSubjectsName As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents lblPoliceCaseNumber As System.Web.UI.WebControls.Label
    Protected WithEvents tbPoliceCaseNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents lblOfficerWitness As System.Web.UI.WebControls.Label
    Protected WithEvents ddOfficerWitness As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents btnAddOfficerWitness As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' A Boolean field starts as False. Web Forms builds a new page object on each request, so this
    ''' value does not carry over between postbacks unless it is stored somewhere else.
    ''' </summary>
    Private _refNumberEditable As Boolean

#End Region

End Class
