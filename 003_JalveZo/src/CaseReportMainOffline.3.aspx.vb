Imports JalteNor
Imports ComponentArt.Web.UI
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports PeterBlum.PetersDatePackage
Imports CreateStructures

Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page

    Public WithEvents MPR As MasterPageReportOffline

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        cbAlarm.Attributes.Add("onClick", "CheckBoxClicked();")
        cbDamage.Attributes.Add("onClick", "CheckBoxClicked();")
        cbFire.Attributes.Add("onClick", "CheckBoxClicked();")
        cbInjury.Attributes.Add("onClick", "CheckBoxClicked();")
        cbTheft.Attributes.Add("onClick", "CheckBoxClicked();")

        Dim Navtab As ComponentArt.Web.UI.NavigationNode
        ' Tab indexes must match the order of tabs defined on the strip. A strip with fewer tabs
        ' throws on the missing index.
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

        ' The first tab is selected on every request, postbacks included.
        TabStrip1.SelectedTab = TabStrip1.Tabs(0)

        'set the command for TabStrip2 to swicth the screen/hide and show TabStrip2 tabs when it is hidden.
        Navtab = TabStrip2.Tabs(0)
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

        ' RegisterStartupScript emits the script at the end of the form, so ShowHideTabs runs
        ' after the tab markup exists.
        Script = "<script type=""text/javascript"" language=""javascript"">ShowHideTabs();</script>"
        RegisterStartupScript("HideTabs", Script)

        btnAddIncident.Attributes.Add("onclick", "return AddIncident_Click();")
        btnAddCostItem.Attributes.Add("onclick", "return AddCost_Click();")
        cbHateCrimeRelated.Attributes.Add("onclick", "return ShowHideHateCrime()")
        btnHateCrimeIncidents.Attributes.Add("onclick", "return AddHateCrime_Click()")
        ' Client IDs are passed because the rendered ids carry naming-container prefixes and
        ' differ from the server ids.
        cbFireExtinguisherUsed.Attributes.Add("onclick", "ToggleVisiblity('" & cbFireExtinguisherUsed.ClientID & "','" & DivFireExtinguisher.ClientID & "',138);")
        cbFireCouldhavebeenPrevented.Attributes.Add("onclick", "ToggleVisiblity('" & cbFireCouldhavebeenPrevented.ClientID & "','" & DivFirePrevented.ClientID & "',28);")
        cbFirewasOutUponArrival.Attributes.Add("onclick", "ToggleVisiblity('" & cbFirewasOutUponArrival.ClientID & "','" & DivcbFirewasOutUponArrival.ClientID & "',44);")
        cbRepairRequestNeeded.Attributes.Add("onclick", "ToggleVisiblity('" & cbRepairRequestNeeded.ClientID & "','" & DivcbRepairRequestNeeded.ClientID & "',60);")
        cbAccidentAreaWasWellLit.Attributes.Add("onclick", "ToggleVisiblityOpposite('" & cbAccidentAreaWasWellLit.ClientID & "','" & DivWellLit.ClientID & "',60);")
        cbRetailTheft.Attributes.Add("onclick", "ToggleVisiblity('" & cbRetailTheft.ClientID & "','" & pnlTheftcb.ClientID & "',60);")

        ' Returning false stops the button's postback every time. The other buttons post back only
        ' when their handler returns true.
        btnAddOfficerWitness.Attributes.Add("onclick", "AddOfficerWitness_Click(); return false;")
        btnAddInjured.Attributes.Add("onclick", "return AddInjuredPerson_Click()")
        ' This is a comma-separated list of client ids of the inner DropDown controls, not of the
        ' wrapper controls.
        Me.Location1.DropDownsList = Me.ddStreetDirection.DropDown.ClientID & "," & Me.ddStreetType.DropDown.ClientID & "," & Me.ddManagerOnDuty.DropDown.ClientID
        Me.ddIncidentType.DropDownsList = Me.ddIncidentCost.DropDown.ClientID
        If Not Request.Params("groupid") Is Nothing Then
            Me.Location1.groupId = Request.Params("groupid")
            Me.ddIncidentType.groupId = Request.Params("groupid")
            ' The string is converted implicitly to Integer, so groupid must be numeric or this
            ' throws. Without the parameter, groupId stays 0.
            groupId = Request.Params("groupid")
        End If
        ' With no groupid parameter this passes 0 as the group.
        Me.hlnkAddNew.Attributes.Add("onclick", "OpenPopUp('" & groupId.ToString() & "','Reporting//Entitysingle.htm','Add Entity','Id=0&Type=100&ispopup=true','500','850','OnEntityClose')")

        ' Master must be a MasterPageReportOffline. MPR is used right after this line.
        MPR = Master
        MPR.IsScreenReadOnly = False
        MPR.PageUrl = "/Reporting/CaseReportMain.aspx"
        Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        Me.ddIncidentType.IsRequired = False
        Sqlconnection1.ConnectionString = [Application]("SQLConnectionString")

        If IsPostBack = False Then

            ResetBackColors()

            'set the form to be editable until we know otherwise
            _refNumberEditable = True

            ViewState.Add("currentpage", 1)

            ' VB string equality treats Nothing as equal to String.Empty, so a missing reportid
            ' parameter and an empty one both start a new report.
            If (CBool(Request.Params("reportid") = String.Empty)) Then
                ' groupid is stored only when the query string carries it. Otherwise it is Nothing
                ' and the redirect appends an empty groupid value.
                ViewState.Add("groupid", If(Request.Params("groupid") Is Nothing, Nothing, CObj(groupId)))
                CreateNewCaseReport()
                ' Response.Redirect ends the current response, so the new report opens in a fresh
                ' GET request with reportid set and then takes the Else branch below.
                ' ViewState("reportid") must be set by CreateNewCaseReport before this line, or
                ' ToString fails.
                Response.Redirect("CaseReportMainOffline.aspx?reportid=" + ViewState("reportid").ToString() + "&reporttype=103&groupid=" & ViewState("groupid"))


                BuildDropdownLists()
            Else
                ViewState.Add("groupid", If(Request.Params("groupid") Is Nothing, Nothing, CObj(groupId)))
                ' reportid must be a GUID string or the Guid constructor throws a FormatException.
                ViewState.Add("reportid", New Guid(Request.Params("reportid")))
                BuildDropdownLists()
            End If
        Else
            ' Page fields are not kept between requests, so on postback the edit status is read
            ' again for the stored group.
            _refNumberEditable = ZenmerelReportData.GetReportReferenceEditStatus(ViewState("groupid"), Sqlconnection1, 0)
        End If


        'this needs to be here for postbacks.
        InvestigationCheck()

        SetupJSEventHandlers()
        HideShowReportAddress()
        MPR.GetScreenPermission()
        controlsreadonly(False)

        ShowUCRCodes()


        ' This list is bound whenever it is empty, including on postbacks. The user and witness
        ' lists below are bound only on the first load.
        If ddManagerOnDuty.DropDown.Items.Count = 0 Then
            ddManagerOnDuty.TableName = "SQL:Exec GroupSupervisorList " & Session("userguid") & ", @fk_Group=" & ViewState("groupid")
            ddManagerOnDuty.DataBind()
        End If

        If Not Page.IsPostBack Then
            ' Both lists use the same procedure and arguments, so they hold the same users.
            ddUserList.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & ViewState("groupid")
            ddUserList.DataBind()
            ddOfficerWitness.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & ViewState("groupid")
            ddOfficerWitness.DataBind()
        End If
        MakeInitialXML() 'CAS-10227

    End Sub

End Class
