' Lets a user pick one of three investigation reports and opens ViewReport.aspx in a new window
' with the matching query string. Page_Load records the current URL in session, wires the radio
' list to a client script and sets the group checkbox from the groupid query value. On the first
' request it also fills the officer dropdown. The button handler builds the report URL from the
' selected radio item, the checkbox, groupid, the chosen officer and the client date.
Imports JalteNor
Imports Keyoti.RapidSpell.Web.HtmlDialog.Resource.ImageLibrary
Imports ZENMERELGlobals
Public Class InvestigationReports
    Inherits BasePage

    ''' <summary>
    ''' The body is empty and does not call MyBase, so none of BasePage's own PreInit work runs for
    ''' this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    ' The id of the user of this session, as logon stores it.
    Private ReadOnly Property LoggedInUserId() As Integer
        Get
            ' With no session value, CInt of Nothing gives 0, so FillOfficers then selects no
            ' officer unless one has value 0.
            Return CInt(Session("userguid"))
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' This runs on every request, postbacks included.
        Session("SetIframeUrl") = Convert.ToString(Request.Url.AbsoluteUri)

        'Add javascript function on changing option in the RadioButtonList
        rdbtnReports.Attributes.Add("onclick", "OnChange();")

        CType(Master, MasterPageModule).WindowTitle = "Investigation Reports"


        ' With no groupid, the checkbox is forced on and locked, so every report then runs without
        ' a group filter. This is reapplied on each postback.
        If Request.QueryString("groupid") > 0 Then
            chkGroupIndependent.Enabled = True
        Else
            chkGroupIndependent.Enabled = False
            chkGroupIndependent.Checked = True
        End If


        If Not IsPostBack Then
            FillOfficers()
        End If

    End Sub

    Private Sub FillOfficers()

        Dim UsersTable As DataTable
        ' A groupid narrows the list to that group's users.
        If Request.QueryString("groupid") > 0 Then
            UsersTable = ZENMERELPermissions.GetAllUsersByRolePermission(Application("SQLConnectionString"), UserRoleType.MemberOfAgency, Request.QueryString("groupid"))
        Else
            UsersTable = ZENMERELPermissions.GetAllUsersByRolePermission(Application("SQLConnectionString"), UserRoleType.MemberOfAgency)
        End If

        ' Binding a DataTable uses its DefaultView, so this sort decides the order of the
        ' dropdown.
        UsersTable.DefaultView.Sort = "UserName Asc"
        ddOfficer.DropDown.DataTextField = "UserName"
        ddOfficer.DropDown.DataValueField = "fk_Member"
        ddOfficer.DropDown.DataSource = UsersTable
        ddOfficer.DropDown.DataBind()

        ' Preselects the logged-in user when they are in the list. Otherwise the dropdown keeps
        ' its default selection.
        Dim Item As Telerik.WebControls.RadComboBoxItem = ddOfficer.DropDown.FindItemByValue(LoggedInUserId.ToString())
        If Not Item Is Nothing Then
            Item.Selected = True
        End If

    End Sub

    Protected Sub btnSelectReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetReport.Click

        ' Item 0 is open investigations and item 1 is investigation types. Any other selection
        ' gives the officer caseload report.
        If rdbtnReports.Items(0).Selected Then
            trOfficer.Attributes.Add("style", "display:none")

            'Report On All Open Investigations
            If chkGroupIndependent.Checked Then
                ' An empty groupid asks for all groups. This report leaves out completed
                ' investigations, unlike the other two.
                OpenStandardWindow(Me, "../../ViewReport.aspx?rpt=OpenInvestigations&officerid=-1&includeCompleted=False&includeInProgress=True&groupid=&ReportRunOn=" & GetClientDate().ToString())
            Else
                OpenStandardWindow(Me, "../../ViewReport.aspx?rpt=OpenInvestigations&officerid=-1&includeCompleted=False&includeInProgress=True&groupid=" & Request.QueryString("groupid") & "&ReportRunOn=" & GetClientDate().ToString())
            End If
        ElseIf rdbtnReports.Items(1).Selected Then
            'Report On Investigation Types
            trOfficer.Attributes.Add("style", "display:none")

            If chkGroupIndependent.Checked Then
                OpenStandardWindow(Me, "../../ViewReport.aspx?rpt=InvestigationsType&officerid=-1&includeCompleted=True&includeInProgress=True&groupid=&ReportRunOn=" & GetClientDate().ToString())
            Else
                OpenStandardWindow(Me, "../../ViewReport.aspx?rpt=InvestigationsType&officerid=-1&includeCompleted=True&includeInProgress=True&groupid=" & Request.QueryString("groupid") & "&ReportRunOn=" & GetClientDate().ToString())
            End If

        Else
            'Report On Officers Caseload
            trOfficer.Attributes.Add("style", "display:")
            If chkGroupIndependent.Checked Then
                ' The Replace makes sure any apostrophe left by EscapeDataString goes out as %27,
                ' so "O'Neil" becomes "O%27Neil".
                OpenStandardWindow(Me, "../../ViewReport.aspx?rpt=InvestigationsOfficer&groupid=&officerid=" & ddOfficer.SelectedValue.ToString & "&officername=" & Uri.EscapeDataString(ddOfficer.SelectedText).Replace("'", "%27") & "&includeCompleted=True&includeInProgress=True&ReportRunOn=" & GetClientDate().ToString())
            Else
                OpenStandardWindow(Me, "../../ViewReport.aspx?rpt=InvestigationsOfficer&groupid=" & Request.QueryString("groupid") & "&officerid=" & ddOfficer.SelectedValue.ToString & "&officername=" & Uri.EscapeDataString(ddOfficer.SelectedText).Replace("'", "%27") & "&includeCompleted=True&includeInProgress=True&ReportRunOn=" & GetClientDate().ToString())
            End If

        End If


    End Sub


End Class
