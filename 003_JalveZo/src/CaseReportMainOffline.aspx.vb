' Edits an offline case report made of a main section and five optional sections (alarm, damage,
' fire, injury and theft), which are switched by client-side tab and checkbox scripts that
' Page_Load wires on every request. A first request without reportid inserts a new report row,
' stores its GUID in ViewState and redirects to itself with that id. A request with reportid binds
' the drop-downs and then loads the main case and each section. Later steps share state through
' the ViewState keys reportid, groupid and InvestigationID, and through the Sqlconnection1 field,
' which the methods using it open and close around a single command. System settings decide
' whether the address and UCR controls show, and controlsreadonly sets the edit state at load and
' again at pre-render. The master page's save events go to MPR_ReportSave; its mark-complete event
' removes the report from review, marks it complete and, when enabled, mails a generated PDF.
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
Imports ZENMEREL.Location
Imports JalteNor
Imports System.Web.Security
Imports PeterBlum.PetersDatePackage
Imports CreateStructures
Imports ZENMERELExtensibility
Imports System.Data.SqlTypes
Imports ZENMERELGlobals
Imports RadWindow.Net2
Imports RadMenu.Net2
Imports Keyoti.RapidSpellWeb
Imports System
Imports System.IO
Imports System.Configuration
Imports System.Data.Sql
Imports System.Drawing
Imports System.Web.Mail
Imports System.Web.Services
Imports System.DirectoryServices
Imports DataDynamics.ActiveReports.Export.Pdf


Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page

#Region "  Web Form Designer Generated Code  "

#End Region

#Region " User Variables Declaration "
    ''' <summary>
    ''' Hidden form field that MakeInitialXML overwrites at the end of every Page_Load with an XML
    ''' skeleton of the whole report: an empty main section plus alarm, damage, fire, injury and
    ''' theft sections, each flagged as having no data.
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
    ''' <summary>
    ''' Filled in two ways. UpdateReportDateTime writes the formatted client date after a new report
    ''' is created. LoadExistingCaseReport writes the first column returned by CaseReportGet when
    ''' that column is not null.
    ''' </summary>
    Protected WithEvents lbl_RecordDate As System.Web.UI.WebControls.Label
    Protected WithEvents lblCaseNumber1 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Shows the reference number when the stored report has one; otherwise LoadExistingCaseReport
    ''' falls back to the TrackingNumber column. CreateNewCaseReport fills it the same way for a new
    ''' report.
    ''' </summary>
    Protected WithEvents lblCaseNumber As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Page_Load indexes Tabs(0) to Tabs(5) directly, so the strip must hold at least six tabs in
    ''' the order main, alarm, damage, fire, injury, theft. A shorter collection throws on the first
    ''' missing index.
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
    Protected WithEvents tbCaseNumberPrefix As JalteNor.ZENMERELTextBox
    ''' <summary>
    ''' Whenever the page is editable, controlsreadonly recomputes this box's read-only flag on each
    ''' load and pre-render from the group's reference-edit status, not from the value it was
    ''' passed.
    ''' </summary>
    Protected WithEvents tbCaseNumber As JalteNor.ZENMERELTextBox
    ''' <summary>
    ''' Shown only when ViewState holds an investigation id and the user has report-read permission
    ''' (see InvestigationCheck). It is disabled once the user has reviewed that investigation, and
    ''' its click handler records the review.
    ''' </summary>
    Protected WithEvents btnMarkAsRead As System.Web.UI.WebControls.Button
    Protected WithEvents cbIsConfidential As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbIsJuvenileRelated As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbDomesticViolence As JalteNor.ZENMERELCheckbox
    Protected WithEvents lblUserList As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Bound from VisibleUsersListByGroup only on the first request, using the session user and the
    ''' group in ViewState.
    ''' </summary>
    Protected WithEvents ddUserList As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents lblReportSynopsisOverview As System.Web.UI.WebControls.Label
    Protected WithEvents tbReportSynopsis As JalteNor.ZENMERELTextBox
    Protected WithEvents lblIncidentDiscovered As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Discovered-at pair. On load only the time picker tmID receives the DateReported column; this
    ''' file does not assign the date picker.
    ''' </summary>
    Protected WithEvents dtID As JalteNor.ZENMERELDatePicker
    Protected WithEvents lbldtIDat As System.Web.UI.WebControls.Label
    Protected WithEvents tmID As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblIncidentOccuredBetween As System.Web.UI.WebControls.Label
    Protected WithEvents lblDisposition As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Start of the occurred-between range; on load tmIOB is filled from the OccurredAfter column.
    ''' </summary>
    Protected WithEvents dtIOB As JalteNor.ZENMERELDatePicker
    Protected WithEvents lbldtIOBat As System.Web.UI.WebControls.Label
    Protected WithEvents tmIOB As JalteNor.ZENMERELNewTimePicker
    ''' <summary>
    ''' End of the occurred-between range; on load tmIOE is filled from the OccurredBefore column.
    ''' </summary>
    Protected WithEvents dtIOE As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblIOEat As System.Web.UI.WebControls.Label
    Protected WithEvents tmIOE As JalteNor.ZENMERELNewTimePicker
    ''' <summary>
    ''' Its items come from dispositionlist for report type 103 (see BuildDropdownLists).
    ''' LoadExistingCaseReport then sets SelectedValue from fk_Disposition.
    ''' </summary>
    Protected WithEvents ddDisposition As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents lblLocation As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' AutoTypeTextboxOffline is written without a namespace, so it must resolve from namespace
    ''' JalveZo or one of the Imports above.
    ''' </summary>
    Protected WithEvents Location1 As AutoTypeTextboxOffline
    Protected WithEvents lblSpecificLocation As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' HideShowReportAddress finds this table again by the id "AddressTable" inside
    ''' ContentPlaceHolder1 rather than through this field, so the markup id must stay the same.
    ''' </summary>
    Protected WithEvents AddressTable As System.Web.UI.HtmlControls.HtmlTable
    ''' <summary>
    ''' AH1 to AH5 are the header cells and H1 to H4 the input cells of the address table. All nine
    ''' are hidden when the EnableReportAddress setting reads FALSE.
    ''' </summary>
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
    ''' <summary>
    ''' Filled from GroupSupervisorList whenever it has no items. LoadExistingCaseReport selects
    ''' fk_SupervisorOnDuty, or -1 when that column is null.
    ''' </summary>
    Protected WithEvents ddManagerOnDuty As JalteNor.ZENMERELDropDownOffline
    ''' <summary>
    ''' Holds a yes/no choice as numbers: LoadExistingCaseReport selects 1 for a true
    ''' IsSupervisorNotified, 0 for false and -1 for null.
    ''' </summary>
    Protected WithEvents ddManagerNotified As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents panel11 As System.Web.UI.WebControls.Panel
    Protected WithEvents lblReportIncident As System.Web.UI.WebControls.Label
    Protected WithEvents lblStolenItemsValue As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' On save its text must pass IsNumeric to be sent. Otherwise stolenmoneylbl shows "Invalid
    ''' Characters" and the parameter is left without a value.
    ''' </summary>
    Protected WithEvents tbStolenItemsValue As JalteNor.ZENMERELTextBox
    Protected WithEvents stolenmoneylbl As System.Web.UI.WebControls.Label
    Protected WithEvents lblSubjectsName As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Listed from ReportContact for this report. A SelectedValue of -1 means no subject and leaves
    ''' the parameter unset on save.
    ''' </summary>
    Protected WithEvents ddSubjectsName As JalteNor.ZENMERELDropDownOffline
    Protected WithEvents lblPoliceCaseNumber As System.Web.UI.WebControls.Label
    Protected WithEvents tbPoliceCaseNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents lblOfficerWitness As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' When Callback2 runs with parameter "1", the officer selected here is inserted as a theft
    ''' observer. The callback then resets the selection to -1.
    ''' </summary>
    Protected WithEvents ddOfficerWitness As JalteNor.ZENMERELDropDownOffline
    ''' <summary>
    ''' Its client onclick ends with return false, so the button never posts back. Adding a witness
    ''' goes through the client script and Callback2 instead.
    ''' </summary>
    Protected WithEvents btnAddOfficerWitness As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Set to True on the first request. On postbacks it takes the result of
    ''' GetReportReferenceEditStatus for the group held in ViewState.
    ''' </summary>
    Private _refNumberEditable As Boolean

#End Region

    Dim _ds As New DataSet
    ''' <summary>
    ''' Shared by most database methods here. Page_Load sets its connection string from Application
    ''' state, and UpdateReportDateTime and AddIncident replace it with a fresh connection. Each
    ''' user opens it around one command and closes it in Finally, so it is expected to be closed
    ''' between calls.
    ''' </summary>
    Dim Sqlconnection1 As New SqlConnection

    Public Sub New()
    End Sub


    ''' <summary>
    ''' Typed view of the master page, assigned from Master in Page_Load. Because the field is
    ''' declared WithEvents, the Handles clauses on MPR_NavigateSave and MPR_ReportMarkComplete
    ''' attach when that assignment happens.
    ''' </summary>
    Public WithEvents MPR As MasterPageReportOffline

    ''' <summary>
    ''' Runs on every request. It wires client script hooks, reads the groupid query value and
    ''' configures the master. On the first request it then creates or loads the report. It ends by
    ''' applying visibility, read-only state and the XML skeleton.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Each of the five section checkboxes calls CheckBoxClicked in the browser when toggled,
        ' before any postback.
        cbAlarm.Attributes.Add("onClick", "CheckBoxClicked();")
        cbDamage.Attributes.Add("onClick", "CheckBoxClicked();")
        cbFire.Attributes.Add("onClick", "CheckBoxClicked();")
        cbInjury.Attributes.Add("onClick", "CheckBoxClicked();")
        cbTheft.Attributes.Add("onClick", "CheckBoxClicked();")

        ' Each main tab runs its own client function when chosen, so switching sections happens in
        ' the browser. The mapping from index to function depends on the tab order in the markup.
        Dim Navtab As ComponentArt.Web.UI.NavigationNode
        Navtab = TabStrip1.Tabs(0)
        Navtab.ClientSideCommand = "MainTabSelected();"
        Navtab = TabStrip1.Tabs(1)
        Navtab.ClientSideCommand = "AlarmTabSelected();"
        Navtab = TabStrip1.Tabs(2)
        Navtab.ClientSideCommand = "DamageTabSelected();"
        Navtab = TabStrip1.Tabs(3)
        Navtab.ClientSideCommand = "FireTabSelected();"
        Navtab = TabStrip1.Tabs(4)
        Navtab.ClientSideCommand = "InjuryTabSelected();"
        Navtab = TabStrip1.Tabs(5)
        Navtab.ClientSideCommand = "TheftTabSelected();"

        ' Resets the selection to the main tab on every request, postbacks included.
        TabStrip1.SelectedTab = TabStrip1.Tabs(0)

        'set the command for TabStrip2 to swicth the screen/hide and show TabStrip2 tabs when it is hidden.
        Navtab = TabStrip2.Tabs(0)
        ' TabStrip2 holds three fire sub-tabs (main, automation, action) and TabStrip3 holds two
        ' injury sub-tabs. Each index used here must exist or the assignment throws.
        Navtab.ClientSideCommand = "FireMainTabSelected();"
        Navtab = TabStrip2.Tabs(1)
        'Added Fire Suppression System default code to tabstrip
        Navtab.ClientSideCommand = "FireAutomationTabSelected();"
        Navtab = TabStrip2.Tabs(2)
        Navtab.ClientSideCommand = "FireActionTabSelected();"

        Navtab = TabStrip3.Tabs(0)
        Navtab.ClientSideCommand = "InjuredPersonTabSelected();"
        Navtab = TabStrip3.Tabs(1)
        Navtab.ClientSideCommand = "InjurySceneTabSelected();"

        Dim Script As String
        Dim groupId As Integer

        ' Registered under the key HideTabs, so ShowHideTabs runs once after the page renders.
        Script = "<script type=""text/javascript"" language=""javascript"">ShowHideTabs();</script>"
        RegisterStartupScript("HideTabs", Script)

        ' These handlers return the script function's result. When the function returns false, the
        ' browser cancels the button's postback.
        btnAddIncident.Attributes.Add("onclick", "return AddIncident_Click();")
        btnAddCostItem.Attributes.Add("onclick", "return AddCost_Click();")
        cbHateCrimeRelated.Attributes.Add("onclick", "return ShowHideHateCrime()")
        btnHateCrimeIncidents.Attributes.Add("onclick", "return AddHateCrime_Click()")
        ' Each ToggleVisiblity call gets the rendered ClientID of the checkbox and of the region
        ' it controls, plus a numeric argument. Using ClientIDs lets the script find both elements
        ' inside their naming containers.
        cbFireExtinguisherUsed.Attributes.Add("onclick", "ToggleVisiblity('" & cbFireExtinguisherUsed.ClientID & "','" & DivFireExtinguisher.ClientID & "',138);")
        cbFireCouldhavebeenPrevented.Attributes.Add("onclick", "ToggleVisiblity('" & cbFireCouldhavebeenPrevented.ClientID & "','" & DivFirePrevented.ClientID & "',28);")
        cbFirewasOutUponArrival.Attributes.Add("onclick", "ToggleVisiblity('" & cbFirewasOutUponArrival.ClientID & "','" & DivcbFirewasOutUponArrival.ClientID & "',44);")
        cbRepairRequestNeeded.Attributes.Add("onclick", "ToggleVisiblity('" & cbRepairRequestNeeded.ClientID & "','" & DivcbRepairRequestNeeded.ClientID & "',60);")
        ' The well-lit checkbox uses ToggleVisiblityOpposite instead of ToggleVisiblity; the
        ' retail-theft checkbox controls pnlTheftcb.
        cbAccidentAreaWasWellLit.Attributes.Add("onclick", "ToggleVisiblityOpposite('" & cbAccidentAreaWasWellLit.ClientID & "','" & DivWellLit.ClientID & "',60);")
        cbRetailTheft.Attributes.Add("onclick", "ToggleVisiblity('" & cbRetailTheft.ClientID & "','" & pnlTheftcb.ClientID & "',60);")

        ' Unlike the buttons above, this handler ignores the script's result and always returns
        ' false.
        btnAddOfficerWitness.Attributes.Add("onclick", "AddOfficerWitness_Click(); return false;")
        btnAddInjured.Attributes.Add("onclick", "return AddInjuredPerson_Click()")
        ' Passes the three drop-downs' client ids as one comma-separated list: street direction
        ' first, then street type, then manager on duty.
        Me.Location1.DropDownsList = Me.ddStreetDirection.DropDown.ClientID & "," & Me.ddStreetType.DropDown.ClientID & "," & Me.ddManagerOnDuty.DropDown.ClientID
        ' ddIncidentType is told about the incident cost drop-down the same way, by client id.
        Me.ddIncidentType.DropDownsList = Me.ddIncidentCost.DropDown.ClientID
        ' The groupid query value goes to Location1, ddIncidentType and the local groupId. The
        ' local is an Integer, so a non-numeric groupid throws InvalidCastException here. Without
        ' the parameter, groupId stays 0.
        If Not Request.Params("groupid") Is Nothing Then
            Me.Location1.groupId = Request.Params("groupid")
            Me.ddIncidentType.groupId = Request.Params("groupid")
            groupId = Request.Params("groupid")
        End If
        ' The pop-up for adding an entity receives groupId as text, which is "0" when no groupid
        ' parameter was sent.
        Me.hlnkAddNew.Attributes.Add("onclick", "OpenPopUp('" & groupId.ToString() & "','Reporting//Entitysingle.htm','Add Entity','Id=0&Type=100&ispopup=true','500','850','OnEntityClose')")

        ' Master must be a MasterPageReportOffline; any other master type makes this assignment
        ' throw InvalidCastException.
        MPR = Master
        MPR.IsScreenReadOnly = False
        MPR.PageUrl = "/Reporting/CaseReportMain.aspx"
        Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        Me.ddIncidentType.IsRequired = False
        ' Must run before any method that opens Sqlconnection1, which is why it comes before the
        ' first-request branch.
        Sqlconnection1.ConnectionString = [Application]("SQLConnectionString")

        If IsPostBack = False Then

            ' Panel backgrounds are cleared only on the first request.
            ResetBackColors()

            'set the form to be editable until we know otherwise
            _refNumberEditable = True

            ' The ViewState key "currentpage" starts at 1.
            ViewState.Add("currentpage", 1)

            ' VB string comparison treats a missing parameter (Nothing) as equal to String.Empty,
            ' so both an absent and an empty reportid take the new-report path.
            If (CBool(Request.Params("reportid") = String.Empty)) Then
                ' Stores the group as a boxed Integer, or Nothing when no groupid was sent.
                ' CreateNewCaseReport reads it back as @fk_Group.
                ViewState.Add("groupid", If(Request.Params("groupid") Is Nothing, Nothing, CObj(groupId)))
                ' CreateNewCaseReport inserts the row and places the new GUID in
                ' ViewState("reportid"), which the redirect URL below needs.
                CreateNewCaseReport()
                ' Redirects to this page with the new reportid, reporttype 103 and the group, so
                ' the next request takes the existing-report branch below.
                Response.Redirect("CaseReportMainOffline.aspx?reportid=" + ViewState("reportid").ToString() + "&reporttype=103&groupid=" & ViewState("groupid"))


                BuildDropdownLists()
            Else
                ViewState.Add("groupid", If(Request.Params("groupid") Is Nothing, Nothing, CObj(groupId)))
                ' New Guid throws FormatException when reportid is not a GUID string.
                ViewState.Add("reportid", New Guid(Request.Params("reportid")))
                ' The lists are loaded before the loaders below set SelectedValue on them.
                BuildDropdownLists()
                ' Besides filling the main fields, this stores InvestigationID. It also replaces
                ' ViewState("groupid") with the report's stored group, which InvestigationCheck
                ' and the list bindings later in Page_Load then use.
                LoadExistingCaseReport()
                ' The five section loaders are called unconditionally here, whatever the section
                ' checkboxes hold.
                LoadAlarmReport()
                LoadDamageReport()
                LoadFireReport()
                LoadInjuryReport()
                LoadTheftReport()
            End If
        Else
            ' On postbacks the edit status is re-read with the group from ViewState. After a load,
            ' that value is the report's own group.
            _refNumberEditable = ZenmerelReportData.GetReportReferenceEditStatus(ViewState("groupid"), Sqlconnection1, 0)
        End If


        'this needs to be here for postbacks.
        InvestigationCheck()

        SetupJSEventHandlers()
        ' Address visibility follows the EnableReportAddress setting on every request.
        HideShowReportAddress()
        MPR.GetScreenPermission()
        ' Page_PreRender calls this again, so anything an event handler changes in between is set
        ' back to editable before render.
        controlsreadonly(False)

        ' UCR panel visibility follows the UseUCRCodes setting on every request.
        ShowUCRCodes()


        ' The procedure text is built by concatenating the session user and the ViewState group.
        ' The list is bound only while it has no items.
        If ddManagerOnDuty.DropDown.Items.Count = 0 Then
            ddManagerOnDuty.TableName = "SQL:Exec GroupSupervisorList " & Session("userguid") & ", @fk_Group=" & ViewState("groupid")
            ddManagerOnDuty.DataBind()
        End If

        If Not Page.IsPostBack Then
            ' Both user lists use the same procedure and the same arguments.
            ddUserList.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & ViewState("groupid")
            ddUserList.DataBind()
            ddOfficerWitness.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & ViewState("groupid")
            ddOfficerWitness.DataBind()
        End If
        ' Runs on every request, postbacks included, so hdnXML is reset to the empty skeleton at
        ' this point each time.
        MakeInitialXML() 'CAS-10227

    End Sub




#Region "Private Methods"

    ''' <summary>
    ''' Builds the XML skeleton as one concatenated string. reporttype defaults to "103". Its
    ''' trimmed value and the ViewState group both go through Convert.ToInt32, so a non-numeric
    ''' reporttype throws FormatException while a missing group becomes 0.
    ''' </summary>
    Private Sub MakeInitialXML()
        Dim reptype As String
        If Not Request.QueryString("reporttype") Is Nothing Then
            reptype = Request.QueryString("reporttype")
        Else
            reptype = "103"
        End If
        ' Only ampersands in the report and group names are escaped, as &amp;, before they go into
        ' attributes. Elements backed by lists carry Id="-1", the value the drop-downs here use
        ' for no selection. WasFireExtCorrectType starts as Yes, and each section's Has...Info
        ' flag starts as False.
        hdnXML.Value = ("<ReportMainInfo IsNewReport=""True"" ReportId="""" ReportName=""" & ZENMERELGlobals.GetReportName(Convert.ToInt32(reptype.Trim())).Replace("&", "&amp;") & """ GroupId=""" & ViewState("groupid") & """ GroupName=""" & _
        ZENMERELGlobals.GetGroupName(Convert.ToInt32(ViewState("groupid"))).Replace("&", "&amp;") & """ ReportType=""" & reptype & """ IsFinished=""False"" ReportStatus=""102"" IsDeleted=""False"" RecorderId=""" & Session("userguid") & """ > " & _
                          vbTab & "<CaseMainInfo>" & _
                          vbTab & vbTab & "<CaseNumber></CaseNumber>" & _
                          vbTab & vbTab & "<Prefix></Prefix>" & _
                          vbTab & vbTab & "<Reference></Reference>" & _
                          vbTab & vbTab & "<IsConfidential></IsConfidential>" & _
                          vbTab & vbTab & "<IsJuvenileRelated></IsJuvenileRelated>" & _
                          "      <IsDomesticViolenceRelated></IsDomesticViolenceRelated>" & _
                          "      <ReportRecorder Id=""-1""></ReportRecorder>" & _
                          vbTab & vbTab & "<Synopsis></Synopsis>" & _
                          vbTab & vbTab & "<IncidentDiscoveredAt><Date></Date><Time></Time></IncidentDiscoveredAt>" & _
                          vbTab & vbTab & "<IncidentOccuredBetween>" & _
                          "          <StartDate></StartDate>" & _
                          "          <EndDate></EndDate>" & _
                          vbTab & vbTab & vbTab & "<StartTime></StartTime>" & _
                          vbTab & vbTab & vbTab & "<EndTime></EndTime>" & _
                          vbTab & vbTab & "</IncidentOccuredBetween>" & _
                          vbTab & vbTab & "<Disposition Id=""-1""></Disposition>" & _
                          vbTab & vbTab & "<Location Id=""-1"" > </Location>" & _
                          vbTab & vbTab & "<SpecificLocation>" & _
                          vbTab & vbTab & vbTab & "<StreetNumber></StreetNumber>" & _
                          vbTab & vbTab & vbTab & "<Direction Id=""-1""></Direction>" & _
                          vbTab & vbTab & vbTab & "<StreetName></StreetName>" & _
                          vbTab & vbTab & vbTab & "<StreetType Id=""-1""></StreetType>" & _
                          vbTab & vbTab & vbTab & "<Appartment></Appartment>" & _
                          vbTab & vbTab & "</SpecificLocation>" & _
                          vbTab & vbTab & "<IsSupervisiorNotified Id=""-1""></IsSupervisiorNotified>" & _
                          vbTab & vbTab & "<SupervisorOnDuty Id=""-1""></SupervisorOnDuty>" & _
                          "      <ReportIncidents></ReportIncidents>" & _
                          "      <IncidentCost></IncidentCost>" & _
                          vbTab & vbTab & "<UCRInformation>" & _
                          vbTab & vbTab & vbTab & "<UCRRelatedCode Id=""-1""></UCRRelatedCode>" & _
                          vbTab & vbTab & vbTab & "<UCRDisposition Id=""-1""></UCRDisposition>" & _
                          vbTab & vbTab & vbTab & "<ExceptionallyClearedType  Id=""-1""></ExceptionallyClearedType>" & _
                          vbTab & vbTab & "</UCRInformation>" & _
                          "      <HateCrimeIncidents IsHateCrimeRelated=""""></HateCrimeIncidents>" & _
                          vbTab & "</CaseMainInfo>" & _
                          vbTab & "<AlarmInfo HasAlarmInfo=""False"" > " & _
                          vbTab & vbTab & "<FalseAlarm></FalseAlarm>" & _
                          vbTab & vbTab & "<AlarmLocation></AlarmLocation>" & _
                          vbTab & vbTab & "<OfficerArrivedTime>" & _
                          "          <Date></Date> " & _
                          "          <Time></Time> " & _
                          "      </OfficerArrivedTime>" & _
                          vbTab & vbTab & "<KeyholderArrivedTime>" & _
                          "      <Date></Date>" & _
                          "       <Time></Time>" & _
                          "     </KeyholderArrivedTime>" & _
                          vbTab & vbTab & "<KeyholderDepartureTime>" & _
                          "       <Date></Date>" & _
                          "       <Time></Time>" & _
                          "      </KeyholderDepartureTime>" & _
                          vbTab & vbTab & "<AlarmType Id=""-1""></AlarmType>" & _
                          vbTab & vbTab & "<AlarmTrigger></AlarmTrigger>" & _
                          vbTab & vbTab & "<AlarmStarter Id=""-1""></AlarmStarter>" & _
                          vbTab & vbTab & "<KeyholdersName Id=""-1""></KeyholdersName>" & _
                          vbTab & vbTab & "<KeyholderIdType Id=""-1""></KeyholderIdType>" & _
                          vbTab & vbTab & "<IDNumberInfo></IDNumberInfo>" & _
                          vbTab & "</AlarmInfo>" & _
                          vbTab & "<DamageInfo HasDamageInfo=""False"">" & _
                          vbTab & vbTab & "<DamageLocation></DamageLocation>" & _
                          vbTab & vbTab & "<DamagedItems></DamagedItems>" & _
                          vbTab & vbTab & "<EstDamageAmount></EstDamageAmount>" & _
                          vbTab & vbTab & "<SourceOfDamage></SourceOfDamage>" & _
                          vbTab & vbTab & "<PersonResponsible Id=""-1"" ></PersonResponsible>" & _
                          vbTab & vbTab & "<WasDamageOnPurpose Id=""-1"" ></WasDamageOnPurpose>" & _
                          vbTab & "</DamageInfo>" & _
                          vbTab & "<FireInfo HasFireInfo=""false"">" & _
                          vbTab & "    <TimeFireDeptArrived>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeFireDeptArrived>" & _
                          vbTab & "    <TimeFireControlled>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeFireControlled>" & _
                          vbTab & vbTab & "<StructureType Id=""-1""></StructureType>" & _
                          vbTab & vbTab & "<IgnitionLocation></IgnitionLocation>" & _
                          vbTab & vbTab & "<IgnitionSource></IgnitionSource>" & _
                          vbTab & vbTab & "<EstDamageAmount></EstDamageAmount>" & _
                          vbTab & vbTab & "<DamagedPropertyDesc></DamagedPropertyDesc>" & _
                          vbTab & vbTab & "<PersonStartedFire Id=""-1""></PersonStartedFire>" & _
                          vbTab & vbTab & "<IsArsonSuspected Id=""-1""></IsArsonSuspected>" & _
                          vbTab & vbTab & "<AlarmNature Id=""-1""></AlarmNature>" & _
                          vbTab & vbTab & "<AlarmMethod Id=""-1""></AlarmMethod>" & _
                          vbTab & vbTab & "<PersonReported Id=""-1""></PersonReported>" & _
                          vbTab & vbTab & "<AlarmPoint></AlarmPoint>" & _
                          vbTab & vbTab & "<AllClear></AllClear>" & _
                          vbTab & vbTab & "<WasFireDeptNotified></WasFireDeptNotified>" & _
                          vbTab & vbTab & "<WasSecurityDeptNotified></WasSecurityDeptNotified>" & _
                          vbTab & vbTab & "<WasMaintenanceNotified></WasMaintenanceNotified>" & _
                          vbTab & vbTab & "<WasAnyoneInjured Id=""-1""></WasAnyoneInjured>" & _
                          vbTab & vbTab & "<DamagedItems></DamagedItems>" & _
                          vbTab & vbTab & "<ItemRepairRequestNeeded></ItemRepairRequestNeeded>" & _
                          vbTab & vbTab & "<SubmitDate>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </SubmitDate>" & _
                          vbTab & vbTab & "<SmokeSource></SmokeSource>" & _
                          vbTab & vbTab & "<WasFireOutOnArrival></WasFireOutOnArrival>" & _
                          vbTab & vbTab & "<FireExtinguishedBy></FireExtinguishedBy>" & _
                          vbTab & vbTab & "<WasFireExtUsed></WasFireExtUsed>" & _
                          vbTab & vbTab & "<FireExtType Id=""-1""></FireExtType>" & _
                          vbTab & vbTab & "<WasFireExtCorrectType Id=""-1"">Yes</WasFireExtCorrectType>" & _
                          vbTab & vbTab & "<FireExtLocation></FireExtLocation>" & _
                          vbTab & vbTab & "<WasFireExtReplaced Id=""-1""></WasFireExtReplaced>" & _
                          vbTab & vbTab & "<WasFirePreventable></WasFirePreventable>" & _
                          vbTab & vbTab & "<HowWasFirePreventable></HowWasFirePreventable>" & _
                          vbTab & "</FireInfo>" & _
                          vbTab & "<InjuryInfo HasInjuryInfo=""False"">" & _
                          "      <InjuredPersons></InjuredPersons> " & _
                          vbTab & vbTab & "<FirstAidOfficer Id=""-1""></FirstAidOfficer>" & _
                          vbTab & vbTab & "<SceneOfficer Id=""-1""></SceneOfficer>" & _
                          vbTab & vbTab & "<SceneNotExaminedExplain></SceneNotExaminedExplain>" & _
                          vbTab & vbTab & "<LocationOfInjury></LocationOfInjury>" & _
                          vbTab & vbTab & "<WasOffenderInvolved Id=""-1""></WasOffenderInvolved>" & _
                          vbTab & vbTab & "<Offender Id=""-1""></Offender>" & _
                          vbTab & vbTab & "<WasWellLit></WasWellLit>" & _
                          vbTab & vbTab & "<WellLitExplanation></WellLitExplanation>" & _
                          vbTab & vbTab & "<FirstAidGiven></FirstAidGiven>" & _
                          vbTab & vbTab & "<ContributingFactors></ContributingFactors>" & _
                          vbTab & vbTab & "<SurfaceType Id=""-1""></SurfaceType>" & _
                          vbTab & vbTab & "<SurfaceDamage></SurfaceDamage>" & _
                          vbTab & vbTab & "<SurfaceCondition></SurfaceCondition>" & _
                          vbTab & vbTab & "<ForeignMaterial></ForeignMaterial>" & _
                          vbTab & vbTab & "<Lighting Id=""-1""></Lighting>" & _
                          vbTab & vbTab & "<Weather Id=""-1""></Weather>" & _
                          vbTab & vbTab & "<Temperature></Temperature>" & _
                          vbTab & "</InjuryInfo>" & _
                          vbTab & "<TheftInfo HasTheftInfo=""False"">" & _
                          vbTab & vbTab & "<IsRetailTheft></IsRetailTheft>" & _
                          vbTab & vbTab & "<LocationFirstObserved></LocationFirstObserved>" & _
                          vbTab & vbTab & "<TimeFirstObserved>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeFirstObserved>" & _
                          vbTab & vbTab & "<LocationOfConcealment></LocationOfConcealment>" & _
                          vbTab & vbTab & "<TimeOfConcealment>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeOfConcealment>" & _
                          vbTab & vbTab & "<LocationOfApprehension></LocationOfApprehension>" & _
                          vbTab & vbTab & "<TimeOfApprehension>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeOfApprehension>" & _
                          vbTab & vbTab & "<ApprehendedBy Id=""-1""></ApprehendedBy>" & _
                          vbTab & vbTab & "<MoneyOnPerson></MoneyOnPerson>" & _
                          vbTab & vbTab & "<TimeSubjectEnteredOffice></TimeSubjectEnteredOffice>" & _
                          vbTab & vbTab & "<TimeSubjectLeftOffice></TimeSubjectLeftOffice>" & _
                          vbTab & vbTab & "<StolenItemDescription></StolenItemDescription>" & _
                          vbTab & vbTab & "<StolenItemValue></StolenItemValue>" & _
                          vbTab & vbTab & "<Subject Id=""-1"" ></Subject>" & _
                          vbTab & vbTab & "<PoliceCaseNumber></PoliceCaseNumber>" & _
                          "      <OfficeWitnesses></OfficeWitnesses>" & _
                          vbTab & "</TheftInfo>" & _
                          "</ReportMainInfo>")
    End Sub

#End Region

    ''' <summary>
    ''' On the first request for an existing report, registers a script that focuses the date box.
    ''' When refreshp is Y (in any case, since it is upper-cased), it also registers a
    ''' refreshchildparent call, at most once, under the key "refresh".
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        If Request.Params("reportid") <> String.Empty AndAlso Not IsPostBack Then
            ClientScript.RegisterStartupScript(GetType(String), "Startup", "<script Language='javascript'>setfocus('dtIncidentReportTime:DateBox');</script>")
            If Not Request.Params("refreshp") Is Nothing Then
                If Request.Params("refreshp").ToString.ToUpper = "Y" Then
                    If Not ClientScript.IsStartupScriptRegistered("refresh") Then
                        ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>onLoad=refreshchildparent();</script>")
                    End If
                End If
            End If
        End If
        ' Runs after this request's event handlers, so the editable state set here is the one that
        ' renders.
        controlsreadonly(False)
    End Sub

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Runs at PreRenderComplete, after the PreRender stage, so the hidden ReverseSubmit button is
    ''' the state that renders.
    ''' </summary>
    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.ReverseSubmit, False)
    End Sub

#End Region

    ''' <summary>
    ''' The button appears only when ViewState holds an investigation id. That id may be DBNull,
    ''' because LoadExistingCaseReport stores the raw fk_Investigation column. Or evaluates both
    ''' sides, which is harmless here. The button stays enabled until
    ''' HasBeenReviewedForInvestigation returns True.
    ''' </summary>
    Private Sub InvestigationCheck()

        If Me.ViewState("InvestigationID") Is DBNull.Value Or Me.ViewState("InvestigationID") Is Nothing Then
            btnMarkAsRead.Visible = False
        Else
            btnMarkAsRead.Visible = True

            Dim InvestigationBoolean As Boolean = HasBeenReviewedForInvestigation()

            If InvestigationBoolean = True Then

                btnMarkAsRead.Enabled = False
            Else
                btnMarkAsRead.Enabled = True
            End If
        End If

        'If the user has no read permission then hide the Mark as Read Button
        Dim UPermission As New JalteNor.ZENMERELPermissions(Session("userguid"), Application("SQLConnectionString"))
        ' The permission check runs last and can hide the button whatever the investigation checks
        ' decided.
        Dim ReadPermission As Boolean = UPermission.GetRolePermission(UserRoleType.ReportRead)
        If ReadPermission Then

        Else
            btnMarkAsRead.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Reaches the content placeholder through the page's first control and looks up AddressTable
    ''' by id; if the table is not found, nothing changes. The setting is upper-cased, and any value
    ''' other than TRUE or FALSE leaves the markup defaults. TRUE shows the table and the input
    ''' cells H1 to H4. FALSE hides those input cells and all five header cells, but not the table
    ''' itself.
    ''' </summary>
    Private Sub HideShowReportAddress()
        Dim cnt As Control
        Dim ReportAddress As System.Web.UI.HtmlControls.HtmlTable

        cnt = Me.Page.Controls.Item(0).FindControl("ContentPlaceHolder1")
        ReportAddress = cnt.FindControl("AddressTable")

        If Not ReportAddress Is Nothing Then
            Dim getsetting As String = UCase(ZENMERELGlobals.LoadSystemSetting("EnableReportAddress", True, Nothing))
            If getsetting = "TRUE" Then
                ReportAddress.Visible = True
                ReportAddress.FindControl("H1").Visible = True
                ReportAddress.FindControl("H2").Visible = True
                ReportAddress.FindControl("H3").Visible = True
                ReportAddress.FindControl("H4").Visible = True
            ElseIf getsetting = "FALSE" Then
                ReportAddress.FindControl("H1").Visible = False
                ReportAddress.FindControl("H2").Visible = False
                ReportAddress.FindControl("H3").Visible = False
                ReportAddress.FindControl("H4").Visible = False
                ReportAddress.FindControl("AH1").Visible = False
                ReportAddress.FindControl("AH2").Visible = False
                ReportAddress.FindControl("AH3").Visible = False
                ReportAddress.FindControl("AH4").Visible = False
                ReportAddress.FindControl("AH5").Visible = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs the DataGet procedure for one setting name and returns the scalar upper-cased. ToUpper
    ''' is late-bound on the returned Object, so the setting must exist as non-null text. The
    ''' connection is closed in Finally either way.
    ''' </summary>
    Private Function GetSystemSetting(ByVal SettingName As String) As Object

        Dim cmdval As New SqlCommand()
        Dim myconn As New SqlConnection(Application("SQLConnectionString"))
        With cmdval
            .Connection = myconn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                myconn.Open()
                .Parameters(0).Value = SettingName
                Return .ExecuteScalar().ToUpper()
            Finally
                myconn.Close()
            End Try
        End With

    End Function


    ''' <summary>
    ''' Records that the current user reviewed this report for the investigation
    ''' (InvestigationReviewUpdate with HasReviewed set to 1) and disables the button. It then
    ''' closes the browser window through a startup script. Both ViewState ids must be set, and And
    ''' evaluates both conditions.
    ''' </summary>
    Private Sub btnMarkAsRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMarkAsRead.Click

        If Not Me.ViewState("InvestigationID") Is Nothing And Not Me.ViewState("reportid") Is Nothing Then

            Dim command As SqlClient.SqlCommand
            Dim connection As New SqlClient.SqlConnection()
            command = New SqlClient.SqlCommand()

            connection.ConnectionString = Application("SQLConnectionString")

            command.CommandText = "dbo.[InvestigationReviewUpdate]"
            command.CommandType = CommandType.StoredProcedure
            command.Connection = connection

            command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            command.Parameters.Add(New SqlClient.SqlParameter("@fk_Investigation", SqlDbType.UniqueIdentifier, 16))
            command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            command.Parameters.Add(New SqlClient.SqlParameter("@HasReviewed", SqlDbType.Bit, 1))

            ' @fk_User is declared Int, so the session value named userguid is passed here as an
            ' integer user id.
            command.Parameters(0).Value = Session("userguid") 'UserID Integer
            command.Parameters(1).Value = Me.ViewState("InvestigationID") 'Investigation Guid
            command.Parameters(2).Value = Me.ViewState("reportid") 'Report Guid
            command.Parameters(3).Value = 1 'Boolean True

            connection.Open()
            command.ExecuteNonQuery()
            connection.Close()

            Me.btnMarkAsRead.Enabled = False

            ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>window.close(); </script>")

        End If

    End Sub


    Private Sub SetupJSEventHandlers()

    End Sub


#Region " Code to make controls read / write only "

    ''' <summary>
    ''' Applies one read-only flag to the input controls of every section: True locks them and False
    ''' unlocks them. Text boxes, pickers and drop-downs use IsReadOnly; checkboxes and buttons use
    ''' Enabled = Not value. Both calls in this file pass False.
    ''' </summary>
    Private Sub controlsreadonly(ByVal value As Boolean)

        'CONTROL ITEMS THAT CAN BE SET TO READ ONLY

        Me.ddUserList.IsReadOnly = value
        If Not (value) Then
            ' When unlocking, the case number's read-only state comes from
            ' GetReportReferenceEditStatus for the group. CType turns a missing group (Nothing)
            ' into 0.
            Me.tbCaseNumber.IsReadOnly = ZenmerelReportData.GetReportReferenceEditStatus(CType(ViewState("groupid"), Integer), Sqlconnection1, 0)
        Else
            Me.tbCaseNumber.IsReadOnly = value
        End If
        Me.tbStreetName.IsReadOnly = value
        Me.tbStreetNumber.IsReadOnly = value
        Me.tbAptSuite.IsReadOnly = value
        Me.ddStreetDirection.IsReadOnly = value
        Me.ddStreetType.IsReadOnly = value
        Me.cbAttempted.IsReadOnly = value
        Me.cbAlarm.Enabled = Not value
        Me.cbDamage.Enabled = Not value
        Me.cbFire.Enabled = Not value
        Me.cbInjury.Enabled = Not value
        Me.cbTheft.Enabled = Not value
        Me.ddDisposition.IsReadOnly = value
        Me.tbReportSynopsis.IsReadOnly = value
        Me.cbDomesticViolence.Enabled = Not value
        Me.ddManagerOnDuty.IsReadOnly = value
        Me.ddManagerNotified.IsReadOnly = value
        Me.ddUCRRelatedCode.IsReadOnly = value
        Me.ddUCRDisposition.IsReadOnly = value
        Me.ddExceptionallyClearedType.IsReadOnly = value
        Me.cbHateCrimeRelated.Enabled = Not value
        Me.ddHateCrimeIncidents.IsReadOnly = value
        Me.cbIsJuvenileRelated.Enabled = Not value
        Me.cbIsConfidential.Enabled = Not value

        ' ALARM input controls

        Me.tmID.IsReadOnly = value
        Me.dtID.IsReadOnly = value
        Me.tmIOB.IsReadOnly = value
        Me.dtIOB.IsReadOnly = value
        Me.tmIOE.IsReadOnly = value
        Me.dtIOE.IsReadOnly = value
        Me.cbFalseAlarm.Enabled = Not value
        Me.tbAlarmTrigger.IsReadOnly = value
        Me.tbLocationofAlarm.IsReadOnly = value
        Me.ddAlarmType.IsReadOnly = value
        Me.ddAlarmStartedBy.IsReadOnly = value
        Me.ddKeyholder.IsReadOnly = value
        Me.tmKeyAr.IsReadOnly = value
        Me.tmKeyDep.IsReadOnly = value
        Me.tmOffAr.IsReadOnly = value
        Me.ddKeyHoldersIDType.IsReadOnly = value
        Me.tbIDNumber.IsReadOnly = value

        ' FIRE input controls

        Me.dpArrived.IsReadOnly = value
        Me.dpDeptArrived.IsReadOnly = value
        Me.dpFireControlled.IsReadOnly = value
        Me.tbDamageLocation.IsReadOnly = value
        Me.tbWhatwasDamaged.IsReadOnly = value
        Me.tbEstDamage.IsReadOnly = value
        Me.tbCauseofDamage.IsReadOnly = value
        Me.ddPersonCausingDamage.IsReadOnly = value
        Me.ddDamageonPurpose.IsReadOnly = value
        Me.tbIgnitionLocation.IsReadOnly = value
        Me.tbIgnitionSource.IsReadOnly = value
        Me.ddStructureType.IsReadOnly = value
        Me.tmFDCont.IsReadOnly = value
        Me.tmFDArr.IsReadOnly = value
        Me.tmAllC.IsReadOnly = value
        Me.tbEstDamageAmount.IsReadOnly = value
        Me.cbFirewasOutUponArrival.Enabled = Not value
        Me.tbItemsthatwereDamaged.IsReadOnly = value
        Me.ddPersonWhoStartedFire.IsReadOnly = value
        Me.ddArsonSuspected.IsReadOnly = value
        Me.ddNatureofAlarm.IsReadOnly = value
        Me.ddMethodofAlarm.IsReadOnly = value
        Me.ddFireReportedBy.IsReadOnly = value
        Me.tbAlarmPoint.IsReadOnly = value
        Me.cbFireDepartmentNotified.Enabled = Not value
        Me.cbSecurityDepartmentNotified.Enabled = Not value
        Me.cbMaintenanceNotified.Enabled = Not value

        ' Damage input controls
        Me.ddWasAnyoneInjured.IsReadOnly = value
        Me.tbWhatWasBurnedDamaged.IsReadOnly = value
        Me.cbRepairRequestNeeded.Enabled = Not value
        Me.tmRS.IsReadOnly = value
        Me.dtRS.IsReadOnly = value
        Me.tbSmokeSmellLocation.IsReadOnly = value
        Me.tbWhoExtinguishedFire.IsReadOnly = value
        Me.cbFireExtinguisherUsed.Enabled = Not value
        Me.ddExtinguisherType.IsReadOnly = value
        Me.ddWasittheCorrectExtinguisherType.IsReadOnly = value
        Me.ddWasitReplaced.IsReadOnly = value
        Me.tbWherewasExtinguisherTakenFrom.IsReadOnly = value
        Me.cbFireCouldhavebeenPrevented.Enabled = Not value
        Me.tbHow.IsReadOnly = value
        Me.dpKeyHolderArrived.IsReadOnly = value
        Me.dpKeyHolderDepTime.IsReadOnly = value
        Me.ddOfficerGivingFirstAid.IsReadOnly = value

        ' Injury input controls

        Me.cbAccidentAreaWasWellLit.Enabled = Not value
        Me.ddSceneofAccidentExaminedBy.IsReadOnly = value
        Me.tbExplainWhyNotWellLit.IsReadOnly = value
        Me.tbAccidentSceneWasNotExamined.IsReadOnly = value
        Me.tbFirstAidRendered.IsReadOnly = value
        Me.tbLocationofInjury.IsReadOnly = value
        Me.ddOffenderInvolved.IsReadOnly = value
        Me.ddOffender.IsReadOnly = value
        Me.ddSurfaceType.IsReadOnly = value
        Me.tbSurfaceCondition.IsReadOnly = value
        Me.tbForeignMaterials.IsReadOnly = value
        Me.ddLighting.IsReadOnly = value
        Me.ddWeather.IsReadOnly = value
        Me.tbTemperature.IsReadOnly = value
        Me.tbContributingFactors.IsReadOnly = value
        Me.tbSurfaceDamage.IsReadOnly = value

        Me.ddWhoWasInjured.IsReadOnly = value

        'THEFT Input Controls
        Me.ddApprehendedBy.IsReadOnly = value
        Me.tmOffIn.IsReadOnly = value
        Me.tmOffOut.IsReadOnly = value
        Me.tbAmountMoneyonPerson.IsReadOnly = value
        Me.ddSubjectsName.IsReadOnly = value
        Me.tbPoliceCaseNumber.IsReadOnly = value
        Me.tbWhatwasStolen.IsReadOnly = value
        Me.tbStolenItemsValue.IsReadOnly = value
        Me.tbConcealment.IsReadOnly = value
        Me.tbApprehension.IsReadOnly = value
        Me.tbFirstObservedTime.IsReadOnly = value
        Me.cbRetailTheft.Enabled = Not value
        Me.ddOfficerWitness.IsReadOnly = value
        Me.tmFO.IsReadOnly = value
        Me.dtFO.IsReadOnly = value
        Me.tmConc.IsReadOnly = value
        Me.dtConc.IsReadOnly = value
        Me.tmApp.IsReadOnly = value
        Me.dtApp.IsReadOnly = value

        ' The add buttons for incidents, injured persons, officer witnesses, hate crimes and cost
        ' items follow the same flag.
        Me.btnAddIncident.Enabled = Not value
        Me.btnAddInjured.Enabled = Not value
        Me.btnAddOfficerWitness.Enabled = Not value
        Me.btnHateCrimeIncidents.Enabled = Not value
        Me.tbIncidentCost.IsReadOnly = value
        Me.ddIncidentCost.IsReadOnly = value
        Me.btnAddCostItem.Enabled = Not value
    End Sub
#End Region

    ''' <summary>
    ''' Returns True while the master page is not read-only.
    ''' </summary>
    Public Function IsShowRepeaterDelete() As Boolean
        Return MPR.IsScreenReadOnly = False
    End Function

    ''' <summary>
    ''' Maps a tri-state drop-down to a database value: -1 gives DBNull, 0 gives False and any other
    ''' value gives True. For example, a SelectedValue of 1 yields True.
    ''' </summary>
    Private Function GetBooleanValue(ByVal dd As ZENMERELDropDown) As Object
        If dd.SelectedValue = -1 Then
            Return DBNull.Value
        ElseIf dd.SelectedValue = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Adds the selected officer as a theft observer of this report through
    ''' ReportTheftObserverInsert. With -1 selected it returns before touching the database. The
    ''' report id is re-parsed from ViewState text into a Guid.
    ''' </summary>
    Private Sub OfficerWitnessInsert()
        If ddOfficerWitness.SelectedValue = -1 Then Exit Sub
        Dim objCommand As New SqlCommand
        Dim objParameter As SqlParameter
        Dim intUserID As Integer
        Dim intOfficerID As Integer
        Dim gidReportID As Guid

        With objCommand
            .CommandText = "dbo.[ReportTheftObserverInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me.Sqlconnection1

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Officer", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            intUserID = CInt(Session("userguid"))
            intOfficerID = ddOfficerWitness.SelectedValue
            gidReportID = New Guid(Me.ViewState("reportid").ToString)

            .Parameters(0).Value = intUserID
            .Parameters(1).Value = intOfficerID
            .Parameters(2).Value = gidReportID

            Try
                Me.Sqlconnection1.Open()
                .ExecuteNonQuery()
                Me.Sqlconnection1.Close()
            Finally
                If Me.Sqlconnection1.State = ConnectionState.Open Then
                    Me.Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Callback entry from the client. Parameter "1" inserts the currently selected officer. Any
    ''' other parameter is parsed with Integer.Parse as an officer id and deleted through
    ''' ReportTheftObserverDelete, so a non-numeric parameter throws FormatException. In both cases
    ''' the selection is reset to -1.
    ''' </summary>
    Protected Sub Callback2_Callback(ByVal sender As Object, ByVal e As ComponentArt.Web.UI.CallBackEventArgs)

        If e.Parameter = "1" Then
            OfficerWitnessInsert()
        Else
            Dim gidReportID As Guid = New Guid(Me.ViewState("reportid").ToString)
            Dim objCommand As New SqlCommand
            Dim objParameter As SqlParameter

            With objCommand
                .CommandText = "dbo.[ReportTheftObserverDelete]"
                .CommandType = CommandType.StoredProcedure
                .Connection = Me.Sqlconnection1

                objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
                .Parameters.Add(objParameter)

                objParameter = New SqlParameter("@fk_Officer", SqlDbType.Int, 4)
                .Parameters.Add(objParameter)

                objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
                .Parameters.Add(objParameter)

                .Parameters(0).Value = Session("userguid")
                .Parameters(1).Value = Integer.Parse(e.Parameter)
                .Parameters(2).Value = gidReportID

                Try
                    Me.Sqlconnection1.Open()
                    .ExecuteNonQuery()
                    Me.Sqlconnection1.Close()
                Finally
                    If Me.Sqlconnection1.State = ConnectionState.Open Then
                        Me.Sqlconnection1.Close()
                    End If
                End Try
            End With
        End If
        ddOfficerWitness.DropDown.SelectedValue = "-1"
    End Sub

    ''' <summary>
    ''' Writes the record date twice. The label shows the client date from GetClientDate. The
    ''' database receives a second GetClientDate call, stored as a SmallDateTime, which keeps minute
    ''' precision. Sqlconnection1 is replaced with a new connection here.
    ''' </summary>
    Sub UpdateReportDateTime()
        Dim clientDate As Date = GetClientDate()
        lbl_RecordDate.Text = formatZENMERELDateTime(clientDate, False)
        Dim gidReportID As Guid
        With New SqlCommand
            Me.Sqlconnection1 = New SqlConnection(CType(Application("SQLConnectionString"), String))
            .CommandText = "dbo.[ReportRecordDateUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me.Sqlconnection1
            With .Parameters
                .Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
                .Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 4))
                With .Item(0)
                    gidReportID = New Guid(ViewState.Item("reportid").ToString)
                    .Value = gidReportID
                End With
                .Item(1).Value = GetClientDate()
            End With
            Try
                Me.Sqlconnection1.Open()
                .ExecuteNonQuery()
                Me.Sqlconnection1.Close()
            Finally
                If Me.Sqlconnection1.State = ConnectionState.Open Then
                    Me.Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Reads the HideJuvenileRecords setting. A DBNull value gives False. If there is no row,
    ''' ExecuteScalar returns Nothing, which Convert.ToBoolean also turns into False. Any text other
    ''' than True or False makes Convert.ToBoolean throw FormatException.
    ''' </summary>
    Private Function GetJuvenileSetting() As Boolean
        Dim objCommand As SqlCommand
        Dim objValue As Object

        objCommand = New SqlCommand
        objCommand.CommandText = "dbo.[DataGet]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = Me.Sqlconnection1

        Try
            objCommand.Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            objCommand.Parameters(0).Value = "HideJuvenileRecords"
            'handle situation when data not found in database
            Me.Sqlconnection1.Open()
            objValue = objCommand.ExecuteScalar()
            If objValue Is DBNull.Value Then Return False

            Return Convert.ToBoolean(objValue)
        Finally
            If Me.Sqlconnection1.State = ConnectionState.Open Then
                Me.Sqlconnection1.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Asks InvestigationUserHasReviewed whether this user reviewed the report for the
    ''' investigation held in ViewState. Only the first row is read: no row gives False, HasReviewed
    ''' 0 gives False, and any other value gives True.
    ''' </summary>
    Private Function HasBeenReviewedForInvestigation() As Boolean
        Dim objConnection As New SqlConnection
        Dim objCommand As New SqlCommand
        Dim objParameter As SqlParameter
        Dim objDataReader As SqlDataReader
        Dim blnReturnValue As Boolean

        objConnection.ConnectionString = CType(Application("SQLConnectionString"), String)

        With objCommand
            .CommandText = "dbo.[InvestigationUserHasReviewed]"
            .CommandType = CommandType.StoredProcedure
            .Connection = objConnection

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Investigation", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = ViewState("InvestigationID")
            .Parameters(2).Value = ViewState("reportid")

            objConnection.Open()

            objDataReader = .ExecuteReader
            objDataReader.Read()

            If objDataReader.HasRows Then
                If objDataReader("HasReviewed") = 0 Then
                    blnReturnValue = False
                Else
                    blnReturnValue = True
                End If
            Else
                blnReturnValue = False
            End If

            objConnection.Close()
        End With

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Creates the report row. The GUID is generated here and stored in ViewState("reportid")
    ''' before the insert, so the redirect in Page_Load can use it. The same command object then
    ''' reads the tracking number, and UpdateReportDateTime stamps the record date last.
    ''' </summary>
    Private Sub CreateNewCaseReport()
        Dim strReportNumber As String
        Dim objConnection As New SqlConnection
        Dim objCommand As New SqlCommand
        Dim objParameter As SqlParameter

        objConnection.ConnectionString = CType(Application("SQLConnectionString"), String)

        With objCommand
            .CommandText = "dbo.[ReportNew]"
            .CommandType = CommandType.StoredProcedure
            .Connection = objConnection

            ' Parameter 0 receives the procedure's return value. The others are filled by index 1
            ' to 5, so the order of the Add calls matters.
            objParameter = New SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_ReportType", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 50)
            .Parameters.Add(objParameter)

            .Parameters(1).Value = Session("userguid")

            .Parameters(2).Value = Guid.NewGuid()
            Me.ViewState.Add("reportid", .Parameters(2).Value)

            ' 103 is the same report type that Page_Load puts in the redirect URL and that
            ' MakeInitialXML uses as its default.
            .Parameters(3).Value = 103
            .Parameters(4).Value = Me.ViewState("groupid")
            ' The new reference number is built for the groupid query value and the client date.
            ' That date is converted to text and back through the current culture, so fractions of
            ' a second are dropped.
            strReportNumber = ZenmerelReportData.GetNewReportReferenceNumber(CType(Request.Params("groupid"), Integer), objConnection, CType(GetClientDate().ToString, Date))
            .Parameters(5).Value = strReportNumber

            'Added for display purposes,
            'later when saved the default reference number will be strReportNumber
            'if tbCaseNumber is modified
            tbCaseNumber.Text = strReportNumber

            Try
                objConnection.Open()
                .ExecuteNonQuery()

                'get the TrackingNumber
                .CommandText = "dbo.[ReportTrackingNumberGet]"
                .Parameters.Clear()
                objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
                .Parameters.Add(objParameter)
                .Parameters(0).Value = Me.ViewState("reportid")
                If tbCaseNumber.Text.Length = 0 Then
                    lblCaseNumber.Text = CType(.ExecuteScalar(), String)
                Else
                    lblCaseNumber.Text = tbCaseNumber.Text
                End If
                objConnection.Close()
            Finally
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            End Try
        End With

        ' Runs after the insert, so the row to update already exists. It opens its own connection.
        UpdateReportDateTime()
    End Sub

    ''' <summary>
    ''' Loads the main case fields with CaseReportGet and a single Read. Nullable foreign keys
    ''' select -1 when null; nullable flags are left untouched when null. Besides the form fields,
    ''' it stores InvestigationID and the report's group in ViewState for later steps.
    ''' </summary>
    Private Sub LoadExistingCaseReport()
        Dim objCommand As New SqlCommand
        Dim objDataReader As SqlDataReader = Nothing
        Dim objParameter As SqlParameter
        Dim strURL As String

        With objCommand
            .CommandText = "dbo.[CaseReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me.Sqlconnection1

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            With .Parameters
                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            End With
            Try
                Me.Sqlconnection1.Open()
                objDataReader = .ExecuteReader

                If objDataReader.Read() Then
                    If objDataReader.Item(0) IsNot DBNull.Value Then
                        ' Column 0 is read by position as the record date, so the column order of
                        ' the procedure's result matters here.
                        lbl_RecordDate.Text = formatZENMERELDateTime(objDataReader.Item(0), True)
                    End If
                    If objDataReader("DateReported") IsNot DBNull.Value Then 'tmID As TimePackage
                        tmID.xDateTime = CType(objDataReader("DateReported"), Date)
                    End If
                    If objDataReader("OccurredBefore") IsNot DBNull.Value Then 'tmIOE As TimePackage
                        tmIOE.xDateTime = CType(objDataReader("OccurredBefore"), Date)
                    End If
                    If objDataReader("OccurredAfter") IsNot DBNull.Value Then 'tmIOB As TimePackage
                        tmIOB.xDateTime = CType(objDataReader("OccurredAfter"), Date)
                    End If

                    If objDataReader("StreetNumber") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbStreetNumber.Text = CType(objDataReader("StreetNumber"), String)
                    End If
                    If objDataReader("fk_Direction") IsNot DBNull.Value Then 'ddName As ZENMERELDropDown
                        Me.ddStreetDirection.SelectedValue = CType(objDataReader("fk_Direction"), Integer)
                    End If

                    If objDataReader("Street") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbStreetName.Text = CType(objDataReader("Street"), String)
                    End If
                    If objDataReader("fk_StreetType") IsNot DBNull.Value Then 'ddName As ZENMERELDropDown
                        Me.ddStreetType.SelectedValue = CType(objDataReader("fk_StreetType"), Integer)
                    End If
                    If objDataReader("Apartment") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbAptSuite.Text = CType(objDataReader("Apartment"), String)
                    End If

                    Me.ddDisposition.SelectedValue = CType(objDataReader("fk_Disposition"), Integer)

                    If objDataReader("IsDomesticViolence") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbDomesticViolence.Checked = CType(objDataReader("IsDomesticViolence"), Boolean)
                    End If

                    If objDataReader("IsJuvenileRelated") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbIsJuvenileRelated.Checked = CType(objDataReader("IsJuvenileRelated"), Boolean)
                    End If

                    If objDataReader("IsConfidential") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbIsConfidential.Checked = CType(objDataReader("IsConfidential"), Boolean)
                    End If

                    ' With a reference number, both the text box and the label get it. Without
                    ' one, only the label changes, showing the TrackingNumber, and the text box
                    ' keeps its value.
                    If objDataReader("ReferenceNumber") IsNot DBNull.Value Then
                        Me.tbCaseNumber.Text = CType(objDataReader("ReferenceNumber"), String)
                        Me.lblCaseNumber.Text = CType(objDataReader("ReferenceNumber"), String)
                    Else
                        Me.lblCaseNumber.Text = CType(objDataReader("TrackingNumber"), String)
                    End If

                    If objDataReader("IsHateCrime") IsNot DBNull.Value Then
                        Me.cbHateCrimeRelated.Checked = CType(objDataReader("IsHateCrime"), Boolean)
                        ' The hate-crime repeater panel is made visible only for a true flag. A
                        ' false flag leaves its visibility as it was.
                        If CType(objDataReader("IsHateCrime"), Boolean) Then Me.pnlHateCrimeRepeater.Visible = True
                    End If
                    If objDataReader("fk_UcrIncidentCode") Is DBNull.Value Then
                        Me.ddUCRRelatedCode.SelectedValue = -1
                    Else
                        Me.ddUCRRelatedCode.SelectedValue = CType(objDataReader("fk_UcrIncidentCode"), Integer)
                    End If
                    If objDataReader("fk_UcrExceptionalClearCode") Is DBNull.Value Then
                        Me.ddExceptionallyClearedType.SelectedValue = -1
                    Else
                        Me.ddExceptionallyClearedType.SelectedValue = CType(objDataReader("fk_UcrExceptionalClearCode"), Integer)
                    End If
                    If objDataReader("fk_UcrDispositionCode") Is DBNull.Value Then
                        Me.ddUCRDisposition.SelectedValue = -1
                    Else
                        Me.ddUCRDisposition.SelectedValue = CType(objDataReader("fk_UcrDispositionCode"), Integer)
                    End If

                    Me.tbReportSynopsis.Text = CType(objDataReader("Synopsis"), String)

                    If objDataReader("IsAlarmRelated") IsNot DBNull.Value Then
                        Me.cbAlarm.Checked = CType(objDataReader("IsAlarmRelated"), Boolean)
                    End If
                    If objDataReader("IsDamageRelated") IsNot DBNull.Value Then
                        Me.cbDamage.Checked = CType(objDataReader("IsDamageRelated"), Boolean)
                    End If
                    If objDataReader("IsFireRelated") IsNot DBNull.Value Then
                        Me.cbFire.Checked = CType(objDataReader("IsFireRelated"), Boolean)
                    End If
                    If objDataReader("IsInjuryRelated") IsNot DBNull.Value Then
                        Me.cbInjury.Checked = CType(objDataReader("IsInjuryRelated"), Boolean)
                    End If
                    If objDataReader("IsTheftRelated") IsNot DBNull.Value Then
                        Me.cbTheft.Checked = CType(objDataReader("IsTheftRelated"), Boolean)
                    End If

                    If objDataReader("fk_SupervisorOnDuty") Is DBNull.Value Then
                        Me.ddManagerOnDuty.SelectedValue = -1
                    Else
                        Me.ddManagerOnDuty.SelectedValue = CType(objDataReader("fk_SupervisorOnDuty"), Integer)
                    End If

                    If objDataReader("IsSupervisorNotified") Is DBNull.Value Then
                        Me.ddManagerNotified.SelectedValue = -1
                    Else
                        ' IIf turns the flag into 1 or 0, so True gives 1, matching the yes/no
                        ' values of the drop-down.
                        Me.ddManagerNotified.SelectedValue = CType(IIf(CType(objDataReader("IsSupervisorNotified"), Boolean), 1, 0), Integer)
                    End If

                    'Use to rebuild the hyperlink for the invesigation
                    If Not MPR.IsScreenReadOnly Then
                        strURL = "&i=y"
                    End If

                    ' Stored as read, so it can be DBNull. InvestigationCheck treats DBNull and
                    ' Nothing alike.
                    Me.ViewState.Add("InvestigationID", objDataReader("fk_Investigation"))

                    ' Replaces the group taken from the query string with the report's stored
                    ' group.
                    Me.ViewState.Add("groupid", objDataReader("fk_Group"))
                    objDataReader.Close()
                End If

            Finally
                If Not objDataReader Is Nothing Then
                    If Not objDataReader.IsClosed Then
                        objDataReader.Close()
                    End If
                End If
                If Me.Sqlconnection1.State = ConnectionState.Open Then
                    Me.Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub


#Region ""

    ' ####################################################################################################################

    Private Sub CreateNewTheftReport()

        'prevent "The parameterized query '(@fk_User int,@fk_Report uniqueidentifier' expects the parameter " - on error
        Dim tmpMoneyonPerson = Format(tbAmountMoneyonPerson.Text, "Currency")
        Dim tmpStoleM = Format(tbStolenItemsValue.Text, "Currency")


        ' Saves the theft section through TheftInfoReportUpdate. Parameters are filled by index 0
        ' to 16 in the order they are added. Any left without a Value are sent as DEFAULT by
        ' ADO.NET, so the procedure relies on its defaults for them. That covers empty pickers,
        ' drop-downs at -1, and empty or non-numeric money text.
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        SqlCmd.CommandText = "dbo.[TheftInfoReportUpdate]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        'added 7/3/2006
        SqlCmd.Parameters.Add(New SqlParameter("@fk_ApprehendedBy", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeSubjectEnteredOffice", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeSubjectLeftOffice", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@MoneyOnPerson", SqlDbType.Money, 4))
        'end 7/3/2006
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Subject", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@PoliceCaseNumber", SqlDbType.VarChar, 30))
        SqlCmd.Parameters.Add(New SqlParameter("@StolenItemDescription", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@StolenItemValue", SqlDbType.Money, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@LocationOfConcealment", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeOfConcealment", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@LocationOfApprehension", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeOfApprehension", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@LocationFirstObserved", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeFirstObserved", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@IsRetailTheft", SqlDbType.Bit))

        With SqlCmd.Parameters()
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)

            'begin 7/7/2006
            If ddApprehendedBy.SelectedValue <> -1 Then
                .Item(2).Value = ddApprehendedBy.SelectedValue
            End If

            ' An empty time picker (xIsEmpty) leaves its parameter unset.
            If tmOffIn.xIsEmpty Then
            Else
                .Item(3).Value = tmOffIn.xDateTime
            End If

            If tmOffOut.xIsEmpty Then
            Else
                .Item(4).Value = tmOffOut.xDateTime
            End If

            If tbAmountMoneyonPerson.Text = "" Then

            Else
                ' IsNumeric guards the Decimal conversion. For example, "12.50" is sent as 12.5,
                ' while "abc" leaves the parameter unset and shows "Invalid Characters" in
                ' personmoneylbl.
                If IsNumeric(tbAmountMoneyonPerson.Text) Then

                    .Item(5).Value = CDec(tbAmountMoneyonPerson.Text)
                    personmoneylbl.Text = ""
                Else
                    personmoneylbl.Text = "Invalid Characters"
                End If
            End If
            'end 7/7/2006

            If ddSubjectsName.SelectedValue <> -1 Then
                .Item(6).Value = ddSubjectsName.SelectedValue
            End If
            If (tbPoliceCaseNumber.Text.Length > 0) Then
                .Item(7).Value = tbPoliceCaseNumber.Text
            End If
            If (tbWhatwasStolen.Text.Length > 0) Then
                .Item(8).Value = tbWhatwasStolen.Text
            End If

            If tbStolenItemsValue.Text = "" Then

            Else
                If IsNumeric(tbStolenItemsValue.Text) Then

                    .Item(9).Value = CDec(tbStolenItemsValue.Text)
                    stolenmoneylbl.Text = ""
                Else
                    stolenmoneylbl.Text = "Invalid Characters"
                End If
            End If


            If (tbConcealment.Text.Length > 0) Then
                .Item(10).Value = tbConcealment.Text
            End If
            If tmConc.xIsEmpty Then
            Else
                .Item(11).Value = tmConc.xDateTime
            End If
            If (tbApprehension.Text.Length > 0) Then
                .Item(12).Value = tbApprehension.Text
            End If
            If tmApp.xIsEmpty Then
            Else
                .Item(13).Value = tmApp.xDateTime
            End If
            If (tbFirstObservedTime.Text.Length > 0) Then
                .Item(14).Value = tbFirstObservedTime.Text
            End If
            If tmFO.xIsEmpty Then
            Else
                .Item(15).Value = tmFO.xDateTime
            End If
            ' IsRetailTheft is always sent, so an unchecked box stores False rather than a
            ' default.
            .Item(16).Value = cbRetailTheft.Checked
        End With
        Try
            Sqlconnection1.Open()
            SqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ' ####################################################################################################################

    Private Sub LoadTheftReport()

        'prevent "The parameterized query '(@fk_User int,@fk_Report uniqueidentifier' expects the parameter " - on error
        Dim dbltmpApp
        Dim dbltmpStoleM

        Dim tmpMoneyonPerson = Format(tbAmountMoneyonPerson.Text, "Currency")
        Dim tmpStoleM = Format(tbStolenItemsValue.Text, "Currency")

        Dim SqlRecordset As SqlDataReader
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        ' Loads the theft section with TheftInfoReportGet and a single Read. Time fields are set
        ' only when not null. Money columns are shown through Format with "Currency", which
        ' follows the current culture; under en-US, 12.5 shows as $12.50.
        SqlCmd.CommandText = "dbo.[TheftInfoReportGet]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SqlCmd.Parameters()(0).Value = Session("userguid")
        SqlCmd.Parameters()(1).Value = New Guid(ViewState("reportid").ToString)

        Try
            Sqlconnection1.Open()
            SqlRecordset = SqlCmd.ExecuteReader()
            If SqlRecordset.Read() Then
                ' dbltmpApp holds StolenItemValue and dbltmpStoleM holds MoneyOnPerson; the
                ' assignments below use them in that pairing.
                dbltmpApp = SqlRecordset("StolenItemValue")
                dbltmpStoleM = SqlRecordset("MoneyOnPerson")

                ddApprehendedBy.SelectedValue = SqlRecordset("fk_ApprehendedBy")
                If SqlRecordset("TimeSubjectEnteredOffice") Is System.DBNull.Value Then

                Else
                    tmOffIn.xDateTime = SqlRecordset("TimeSubjectEnteredOffice")
                End If
                If SqlRecordset("TimeSubjectLeftOffice") Is System.DBNull.Value Then

                Else
                    tmOffOut.xDateTime = SqlRecordset("TimeSubjectLeftOffice")
                End If
                If SqlRecordset("MoneyOnPerson") Is System.DBNull.Value Then
                    tbAmountMoneyonPerson.Text = ""
                Else
                    tbAmountMoneyonPerson.Text = Format(dbltmpStoleM, "Currency")
                End If

                ddSubjectsName.SelectedValue = SqlRecordset("fk_Subject")
                tbPoliceCaseNumber.Text = SqlRecordset("PoliceCaseNumber")
                tbWhatwasStolen.Text = SqlRecordset("StolenItemDescription")

                If SqlRecordset("StolenItemValue") Is System.DBNull.Value Then
                    tbStolenItemsValue.Text = ""
                Else
                    tbStolenItemsValue.Text = Format(dbltmpApp, "Currency")
                End If
                tbConcealment.Text = SqlRecordset("LocationOfConcealment")
                If SqlRecordset("TimeOfConcealment") Is System.DBNull.Value Then
                Else
                    tmConc.xDateTime = SqlRecordset("TimeOfConcealment")
                End If

                If SqlRecordset("TimeOfApprehension") Is System.DBNull.Value Then
                Else
                    tmApp.xDateTime = SqlRecordset("TimeOfApprehension")
                End If

                If SqlRecordset("TimeFirstObserved") Is System.DBNull.Value Then
                Else
                    tmFO.xDateTime = SqlRecordset("TimeFirstObserved")
                End If

                tbApprehension.Text = SqlRecordset("LocationOfApprehension")
                tbFirstObservedTime.Text = SqlRecordset("LocationFirstObserved")
                If SqlRecordset("IsRetailTheft") Is System.DBNull.Value Then
                Else
                    cbRetailTheft.Checked = SqlRecordset("IsRetailTheft")
                End If
                If cbRetailTheft.Checked = True Then
                End If
            End If
            SqlRecordset.Close()

        Finally
            ' VB starts SqlRecordset as Nothing, so this check also covers ExecuteReader throwing
            ' before the assignment.
            If Not SqlRecordset Is Nothing Then
                If Not SqlRecordset.IsClosed Then SqlRecordset.Close()
            End If
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ' ####################################################################################################################

    Private Sub InsertHateCrime()
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        ' Adds the selected hate-crime type to this report. The connection is closed in Finally,
        ' and the drop-down is then reset to -1.
        SqlCmd.CommandText = "dbo.[ReportHateCrimeInsert]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))

        SqlCmd.Parameters()(0).Value = Session("userguid")
        SqlCmd.Parameters()(1).Value = New Guid(ViewState("reportid").ToString)
        SqlCmd.Parameters()(2).Value = ddHateCrimeIncidents.SelectedValue

        Try
            Sqlconnection1.Open()

            SqlCmd.ExecuteNonQuery()
        Finally
            Sqlconnection1.Close()
        End Try
        ddHateCrimeIncidents.SelectedValue = -1

    End Sub


    ' ##########################################################################################################################################################################

    Private Function IncludeUCR() As Boolean
        Dim SqlCommand As System.Data.SqlClient.SqlCommand
        Dim blUCRCodes As Object
        '' Set a command object for the query
        SqlCommand = New SqlCommand
        ' Reads UseUCRCodes by assigning to the function name. DBNull gives False; otherwise
        ' Convert.ToBoolean decides, and a missing row (Nothing) also gives False.
        SqlCommand.CommandText = "dbo.[DataGet]"  '' The stored procedure to execute
        SqlCommand.CommandType = CommandType.StoredProcedure '' the command object performs a stored procedure
        SqlCommand.Connection = Sqlconnection1
        Try
            SqlCommand.Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            SqlCommand.Parameters(0).Value = "UseUCRCodes"

            Sqlconnection1.Open()
            blUCRCodes = SqlCommand.ExecuteScalar()
            If blUCRCodes Is System.DBNull.Value Then
                IncludeUCR = False
            Else
                IncludeUCR = Convert.ToBoolean(blUCRCodes)
            End If

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Function


    ' ####################################################################################################################

    Sub BuildDropdownLists()
        ' Converts the ViewState group with CLng, so Nothing gives 0. It also re-formats reportid
        ' through Guid, so a malformed id throws FormatException before any list is configured.
        Dim strGroupID As String = CLng(ViewState("groupid")).ToString()
        Dim strReportID As String = New Guid(ViewState("reportid").ToString).ToString()

        ' Each source is set as SQL:Exec text before LoadData runs below. User lists get the
        ' session user and group. Contact lists get the report id with an empty contact type.
        ' ddWhoWasInjured gets ReportUnInjuredPersonsList for the user and report.
        ddApprehendedBy.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & strGroupID
        ddOfficerGivingFirstAid.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & strGroupID
        ddSceneofAccidentExaminedBy.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & strGroupID
        ddDisposition.TableName = "SQL:Exec dispositionlist 103"
        ddSubjectsName.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddAlarmStartedBy.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddKeyholder.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddPersonCausingDamage.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddPersonWhoStartedFire.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddOffender.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddWhoWasInjured.TableName = "SQL:Exec ReportUnInjuredPersonsList " & Session("userguid") & ", '" & strReportID & "'"

        Dim SqlRecordset As SqlDataReader


        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        SqlCmd.CommandText = "dbo.[ReportUnInjuredPersonsList]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With SqlCmd.Parameters()
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With


        Try
            Sqlconnection1.Open()
            SqlRecordset = SqlCmd.ExecuteReader()

            SqlRecordset.Close()
        Finally

            If Not SqlRecordset Is Nothing Then
                If Not SqlRecordset.IsClosed Then SqlRecordset.Close()
            End If
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
        ' ddFireReportedBy uses the same contact source; it is set here, still before any LoadData
        ' call.
        ddFireReportedBy.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"

        ' Every list given a TableName above is loaded after its source was set, so it reads the
        ' source built for this report and group.
        ddAlarmType.LoadData()
        ddAlarmStartedBy.LoadData()
        ddApprehendedBy.LoadData()
        ddApprehendedBy.LoadData()
        ddArsonSuspected.LoadData()
        ddDamageonPurpose.LoadData()
        ddDisposition.LoadData()
        ddExceptionallyClearedType.LoadData()
        ddExtinguisherType.LoadData()
        ddFireReportedBy.LoadData()
        ddHateCrimeIncidents.LoadData()
        ddKeyholder.LoadData()
        ddKeyHoldersIDType.LoadData()
        ddLighting.LoadData()
        ddManagerNotified.LoadData()
        ddMethodofAlarm.LoadData()
        ddNatureofAlarm.LoadData()
        ddOffender.LoadData()
        ddOffenderInvolved.LoadData()
        ddOfficerGivingFirstAid.LoadData()
        ddPersonCausingDamage.LoadData()
        ddPersonWhoStartedFire.LoadData()
        ddSceneofAccidentExaminedBy.LoadData()
        ddStreetDirection.LoadData()
        ddStreetType.LoadData()
        ddStructureType.LoadData()
        ddSubjectsName.LoadData()
        ddSurfaceType.LoadData()
        ddUCRDisposition.LoadData()
        ddUCRRelatedCode.LoadData()
        ddWasAnyoneInjured.LoadData()
        ddWasitReplaced.LoadData()
        ddWasittheCorrectExtinguisherType.LoadData()
        ddWeather.LoadData()
        ddWhoWasInjured.LoadData()


    End Sub

    ''' <summary>
    ''' The same DataGet lookup, returned upper-cased so callers compare against "TRUE". The
    ''' upper-casing is late-bound on the scalar, so the setting must exist as text.
    ''' </summary>
    Private Function LoadSystemSetting(ByVal FieldText As String) As String

        Dim SqlCmd As System.Data.SqlClient.SqlCommand
        Dim SqlConn As System.Data.SqlClient.SqlConnection

        SqlCmd = New System.Data.SqlClient.SqlCommand
        SqlConn = New SqlConnection(Application("SQLConnectionString"))
        With SqlCmd
            .Connection = SqlConn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            .Parameters.Add("@dataType", SqlDbType.VarChar, 50)

            SqlConn.Open()

            .Parameters(0).Value = FieldText

            LoadSystemSetting = .ExecuteScalar().ToUpper()

            SqlConn.Close()
        End With

    End Function

    ' ##########################################################################################################################################################################

    Private Function GetIncidentEmailAddresses(ByVal FinishAddresses As Boolean) As String
        ' Returns the first column of the first row from ReportIncidentEmailAddressesGet, with
        ' FinishAddresses sent as bit 1 or 0. DBNull gives "". A SqlException is caught, and the
        ' function then returns Nothing. CloseConnection ties the connection to the reader, and
        ' Finally closes it in any case.
        Dim SqlConn As New SqlConnection(Application("SQLConnectionString"))
        Dim SqlCmd As New SqlCommand
        Dim SqlRa As SqlDataReader

        With SqlCmd
            .CommandText = "dbo.[ReportIncidentEmailAddressesGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConn

            .Parameters.Add("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@GetFinish", SqlDbType.Bit, 1)

            .Parameters(0).Value = New Guid(ViewState("reportid").ToString)
            .Parameters(1).Value = IIf(FinishAddresses, 1, 0)
        End With

        Try
            SqlConn.Open()
            SqlRa = SqlCmd.ExecuteReader(CommandBehavior.CloseConnection)
            SqlRa.Read()
            If Not SqlRa(0) Is DBNull.Value Then
                GetIncidentEmailAddresses = SqlRa(0)
            Else
                GetIncidentEmailAddresses = ""
            End If
            SqlRa.Close()
            SqlConn.Close()

        Catch ex As SqlException
        Finally
            If Not (SqlConn.State = ConnectionState.Closed) Then
                SqlConn.Close()
            End If
        End Try

    End Function

    ' ####################################################################################################################

    Private Sub GenerateReportPDFFile()

        ' Runs the report for this report id, with digital media and supplemental reports included
        ' and juvenile contacts hidden. It then exports the result to Data\Reports\<reportid>.pdf
        ' under the current request's directory, creating that folder if needed.
        ' MPR_ReportMarkComplete rebuilds the same path to attach and delete the file.
        Dim R As New UberReport
        Dim PdfExport As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
        R.CONNECTIONSTRING = Application("SQLConnectionString")
        R.SESSIONID = Session.SessionID
        R.FK_USER = Session("userguid")
        R.IncludeDigitalMedia = True
        R.HideJuvenileContacts = True
        R.IncludeSupplementalReports = True
        R.pkReport = New Guid(ViewState("reportid").ToString)
        R.ServerMappedPath = Server.MapPath("~")

        R.Run()

        Dim ReportDataDirectory As String = Server.MapPath("") & "\Data\Reports"
        If Not System.IO.Directory.Exists(ReportDataDirectory) Then
            System.IO.Directory.CreateDirectory(ReportDataDirectory)
        End If

        Dim ReportFileName As String = ReportDataDirectory & "\" & ViewState("reportid").ToString & ".pdf"

        PdfExport.Export(R.Document, ReportFileName)

    End Sub


    ' ##########################################################################################################################################################################

    Private Sub ResetBackColors()

        ' Sets the backgrounds of the eleven section panels to transparent.
        pnlMain.BackColor = Color.Transparent
        pnlAlarm.BackColor = Color.Transparent
        pnlDamage.BackColor = Color.Transparent
        pnlFire.BackColor = Color.Transparent
        pnlFireMain.BackColor = Color.Transparent
        pnlFireAction.BackColor = Color.Transparent
        pnlFireAutomation.BackColor = Color.Transparent
        pnlInjury.BackColor = Color.Transparent
        pnlInjuryScene.BackColor = Color.Transparent
        pnlInjuredPerson.BackColor = Color.Transparent
        pnlTheft.BackColor = Color.Transparent
    End Sub

    ' ####################################################################################################################

    Private Sub ShowUCRCodes()
        ' Shows lblUCR and pnlUCR when UseUCRCodes reads TRUE, hides them for FALSE, and leaves
        ' them as they are for any other text. The connection is closed in Finally.
        Dim SqlCommand As System.Data.SqlClient.SqlCommand
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim blUCRCodes As Object

        SqlCommand = New SqlCommand
        SqlConnection = New SqlConnection(Application("SQLConnectionString"))
        With SqlCommand
            .Connection = SqlConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                SqlConnection.Open()

                .Parameters(0).Value = "UseUCRCodes"
                blUCRCodes = .ExecuteScalar().ToUpper()
                If blUCRCodes = "TRUE" Then
                    lblUCR.Visible = True
                    pnlUCR.Visible = True
                ElseIf blUCRCodes = "FALSE" Then
                    lblUCR.Visible = False
                    pnlUCR.Visible = False
                End If

            Finally
                SqlConnection.Close()
            End Try
        End With

    End Sub

#End Region ' a good place to fold out
    ' ##########################################################################################################################################################################
    Public Sub AddIncident(ByVal SelectedValue As Integer)
        ' Inserts one incident of the given type, with the Attempted flag; -1 does nothing. The
        ' guard reads reportid from ViewState, but the inserted id is parsed from the reportid
        ' query value, so both must be present. A fresh connection replaces Sqlconnection1.
        Dim strReportID As String = ViewState("reportid").ToString()
        If strReportID <> "" Then
            Sqlconnection1 = New System.Data.SqlClient.SqlConnection(Application("SQLConnectionString"))
            Dim SqlCmd As New System.Data.SqlClient.SqlCommand

            If SelectedValue <> -1 Then
                SqlCmd.CommandText = "dbo.[ReportIncidentInsert]"
                SqlCmd.CommandType = CommandType.StoredProcedure
                SqlCmd.Connection = Sqlconnection1


                Dim UserID As Integer
                Dim ReportID As Guid
                SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
                SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
                SqlCmd.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))
                SqlCmd.Parameters.Add(New SqlParameter("@IsAttempted", SqlDbType.Bit))

                UserID = Session("userguid")
                ReportID = New Guid(Request.Params("reportid"))

                SqlCmd.Parameters()(0).Value = Session("userguid")
                SqlCmd.Parameters()(1).Value = New Guid(Request.Params("reportid"))
                SqlCmd.Parameters()(2).Value = SelectedValue
                SqlCmd.Parameters()(3).Value = cbAttempted.Checked
                Try
                    Sqlconnection1.Open()

                    SqlCmd.ExecuteNonQuery()
                    Sqlconnection1.Close()
                Finally
                    If Sqlconnection1.State = ConnectionState.Open Then
                        Sqlconnection1.Close()
                    End If
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Three master events (navigate-save, report-save and side-button save) all lead to
    ''' MPR_ReportSave.
    ''' </summary>
    Private Sub MPR_NavigateSave() Handles MPR.NavigateSave, MPR.ReportSave, MPR.SideButtonSaveClick
        MPR_ReportSave()
    End Sub

    ' ####################################################################################################################

    Private Sub MPR_ReportMarkComplete() Handles MPR.ReportMarkComplete

        ' The report is removed from review and marked complete before any mail settings are read,
        ' so a mail failure does not undo the completion.
        RemoveReportFromReview()
        ReportMarkCompleted(ViewState("reportid").ToString())

        Dim strEnableEmailPDFReport, strMailServer, strMailUserName, strMailPassword, strMailFrom As String

        ' Settings come back upper-cased, so a stored value of true in any case enables mailing.
        strEnableEmailPDFReport = LoadSystemSetting("EmailReportsAfterWrittenEnable")
        strMailServer = LoadSystemSetting("MailServer")
        strMailUserName = LoadSystemSetting("MailUserName")
        strMailPassword = LoadSystemSetting("MailPassword")
        strMailFrom = LoadSystemSetting("MailFrom")

        If strEnableEmailPDFReport = "TRUE" Then

            GenerateReportPDFFile()

            Dim ReportFileName As String = Server.MapPath("") & "\Data\Reports\" & ViewState("reportid").ToString & ".pdf"

            Dim MailMsg As New System.Web.Mail.MailMessage

            ' Recipients come from GetIncidentEmailAddresses(False), and the subject ends with the
            ' server's current date and time.
            MailMsg.To = GetIncidentEmailAddresses(False)
            MailMsg.From = strMailFrom
            MailMsg.Subject = "Enterprise Email PDF Report " & Date.Now
            MailMsg.BodyFormat = MailFormat.Text
            MailMsg.Body = ""
            MailMsg.Attachments.Add(New MailAttachment(ReportFileName))
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusername") = strMailUserName
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/sendpassword") = strMailPassword
            ' These CDO fields select sending through an SMTP server over the network (sendusing
            ' 2) with basic authentication (smtpauthenticate 1), using the stored user name and
            ' password.
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusing") = 2
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate") = 1
            SmtpMail.SmtpServer = strMailServer

            Try
                ' The PDF is deleted only after a successful send. Any exception is swallowed and
                ' leaves the file in place.
                SmtpMail.Send(MailMsg)

                System.IO.File.Delete(ReportFileName)

            Catch ex As Exception
                Err.Clear()
            End Try

        End If
    End Sub

    ' ####################################################################################################################

    Private Sub RemoveReportFromReview()
        ' Deletes this report's review entry through ReviewReportDelete. The parameter is
        ' addressed by name rather than by index.
        Dim SqlConn As New SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim SqlCmd As New SqlCommand

        With SqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReviewReportDelete"
            .Connection = SqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier))

            .Parameters("@fk_Report").Value = New Guid(ViewState("reportid").ToString)
        End With

        SqlConn.Open()

        SqlCmd.ExecuteNonQuery()

        SqlConn.Close()

    End Sub


End Class
