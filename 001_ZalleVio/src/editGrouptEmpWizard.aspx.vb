' Edits one group's settings on a wizard page whose panels cover users, member groups, modules,
' review levels with their reviewers, and the file and address setup. On the first request the
' group id from the query string is kept in ViewState, and every list is filled from stored
' procedures through GetTable and Execute on the shared SQLConnection1. Adding and removing
' members is written at once, after a confirmation box. Level names and reviewers are edited only
' in ViewState ("LevelNameArray", "TableAssignedLevels") until BtnUpdate writes them with the
' modules and the file setup.
Imports Telerik.WebControls

Partial Class EditGroupWizard
    Inherits System.Web.UI.Page

    '''<summary>
    '''dtGroupViolation1 control.
    '''</summary>
    Protected WithEvents dtGroupViolation1 As Global.ZalleVio.ZENMERELTree

    '''<summary>
    '''dtGroupLocation control.
    '''</summary>
    Protected WithEvents dtGroupLocation As Global.ZalleVio.ZENMERELTree

    '''<summary>
    '''dtGroupIncident control.
    '''</summary>
    Protected WithEvents dtGroupIncident As Global.ZalleVio.ZENMERELTreeIncident

    '''<summary>
    '''tbURLPath control.
    '''</summary>
    Protected WithEvents tbURLPath As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''trURLPath control.
    '''</summary>
    Protected WithEvents trURLPath As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLUser control.
    '''</summary>
    Protected WithEvents trURLUser As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLPassword control.
    '''</summary>
    Protected WithEvents trURLPassword As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rbRemoteSite control.
    '''</summary>
    Protected WithEvents rbRemoteSite As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''tbStreetAddress control.
    '''</summary>
    Protected WithEvents tbStreetAddress As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbCity control.
    '''</summary>
    Protected WithEvents tbCity As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbState control.
    '''</summary>
    Protected WithEvents tbState As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbZip control.
    '''</summary>
    Protected WithEvents tbZip As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddBoloNumbering control.
    '''</summary>
    Protected WithEvents ddBoloNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddFieldNumbering control.
    '''</summary>
    Protected WithEvents ddFieldNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddFollowupNumbering control.
    '''</summary>
    Protected WithEvents ddFollowupNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddLostItemNumbering control.
    '''</summary>
    Protected WithEvents ddLostItemNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddRecoveredPropNumbering control.
    '''</summary>
    Protected WithEvents ddRecoveredPropNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddProfilingNumbering control.
    '''</summary>
    Protected WithEvents ddProfilingNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddTowedVehicleNumbering control.
    '''</summary>
    Protected WithEvents ddTowedVehicleNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddTrespassingNumbering control.
    '''</summary>
    Protected WithEvents ddTrespassingNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddEmergencyNumbering control.
    '''</summary>
    Protected WithEvents ddEmergencyNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddPermitNumbering control.
    '''</summary>
    Protected WithEvents ddPermitNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddWorkPlaceNumbering control.
    '''</summary>
    Protected WithEvents ddWorkPlaceNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''chkSelectAll control.
    '''</summary>
    Protected WithEvents chkSelectAll As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkFileConfig control.
    '''</summary>
    Protected WithEvents chkFileConfig As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''ZENMERELTxtReport control.
    '''</summary>
    Protected WithEvents ZENMERELTxtReport As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ZENMERELTxtBolo control.
    '''</summary>
    Protected WithEvents ZENMERELTxtBolo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ZENMERELTxtTasks control.
    '''</summary>
    Protected WithEvents ZENMERELTxtTasks As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ZENMERELTxtMsg control.
    '''</summary>
    Protected WithEvents ZENMERELTxtMsg As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''chkCopySettings control.
    '''</summary>
    Protected WithEvents chkCopySettings As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''ddCopyFromGroup control.
    '''</summary>
    Protected WithEvents ddCopyFromGroup As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnCopyGroup control.
    '''</summary>
    Protected WithEvents btnCopyGroup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''trCopyGroup control.
    '''</summary>
    Protected WithEvents trCopyGroup As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''chkIncludeFinalReviewer control.
    '''</summary>
    Protected WithEvents chkIncludeFinalReviewer As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''trPathNote control.
    '''</summary>
    Protected WithEvents trPathNote As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLWebExample control.
    '''</summary>
    Protected WithEvents trURLWebExample As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLFtpExample control.
    '''</summary>
    Protected WithEvents trURLFtpExample As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''btnTestFileConfig control.
    '''</summary>
    Protected WithEvents btnTestFileConfig As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblTestFileConfig control.
    '''</summary>
    Protected WithEvents lblTestFileConfig As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtWebSpinner control.
    '''</summary>
    Protected WithEvents txtWebSpinner As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtDispatchSpinner control.
    '''</summary>
    Protected WithEvents txtDispatchSpinner As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblDispatchLicenseNote control.
    '''</summary>
    Protected WithEvents lblDispatchLicenseNote As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWebLicenseNote control.
    '''</summary>
    Protected WithEvents lblWebLicenseNote As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnUp control.
    '''</summary>
    Protected WithEvents btnUp As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''btnDown control.
    '''</summary>
    Protected WithEvents btnDown As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton1 control.
    '''</summary>
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton2 control.
    '''</summary>
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''tbURLUserSSL control.
    '''</summary>
    Protected WithEvents tbURLUserSSL As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbURLPasswordSSL control.
    '''</summary>
    Protected WithEvents tbURLPasswordSSL As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbFtpSSL control.
    '''</summary>
    Protected WithEvents tbFtpSSL As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''trURLFtpExampleSSL control.
    '''</summary>
    Protected WithEvents trURLFtpExampleSSL As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLUserSSL control.
    '''</summary>
    Protected WithEvents trURLUserSSL As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLPasswordSSL control.
    '''</summary>
    Protected WithEvents trURLPasswordSSL As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hdnWebLicenseCnt control.
    '''</summary>
    Protected WithEvents hdnWebLicenseCnt As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdnDispatchLicCnt control.
    '''</summary>
    Protected WithEvents hdnDispatchLicCnt As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''rdo3Of9 control.
    '''</summary>
    Protected WithEvents rdo3Of9 As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''rdo2of5 control.
    '''</summary>
    Protected WithEvents rdo2of5 As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''ddInvestigation control.
    '''</summary>
    Protected WithEvents ddInvestigation As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''txtBenchMarkValue control.
    '''</summary>
    Protected WithEvents txtBenchMarkValue As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''txtEmailIds control.
    '''</summary>
    Protected WithEvents txtEmailIds As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''EmailSetupRow control.
    '''</summary>
    Protected WithEvents EmailSetupRow As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''btnTestEmailSetup control.
    '''</summary>
    Protected WithEvents btnTestEmailSetup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblTestEMailResult control.
    '''</summary>
    Protected WithEvents lblTestEMailResult As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Built for each request in Page_Init and shared by GetTable and Execute. Execute opens and
    ''' closes it itself, while GetTable leaves that to SqlDataAdapter.Fill, which opens a closed
    ''' connection and closes it again.
    ''' </summary>
    Protected WithEvents SQLConnection1 As System.Data.SqlClient.SqlConnection

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' The connection is only created here, not opened, so it exists before any Load or event
        ' handler runs on a postback.
        SQLConnection1 = New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
    End Sub

    ''' <summary>
    ''' All loading happens on the first request only. Postbacks rely on ViewState and on the
    ''' controls' own state for the group id, the level names and the reviewer table.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            ' The group id must be in the request. A missing "groupid" fails at ToString, and a
            ' non-numeric one fails in Integer.Parse, so the page cannot load without it.
            ViewState.Add("group", Integer.Parse(Request.Params("groupid").ToString))
            ddCopyFromGroup.TableName = "SQL:Exec GroupAllList " & Session("userguid").ToString
            ddRoleSelect.TableName = "SQL:Exec RoleList " & Session("userguid").ToString
            ' Gives eleven choices, 0 to 10, each using the number as both text and value.
            ' Choosing 0 makes BuildLevels hide the level-name and reviewer panels.
            For i As Integer = 0 To 10
                ddLevelCount.DropDown.Items.Add(New Telerik.WebControls.RadComboBoxItem(i, i))
            Next
            ' The wizard's steps: each entry of the Repeater shows one panel.
            Repeater.DataSource = New String() {"PnlAssignUsers", "PnlAssignGroups", "pnlGroupModules", "pnlReviewLevels", "PnlGroupAddress"}
            ' Repeater_ItemCommand compares the command argument with its own copy of these panel
            ' ids, so both lists must name the same panels.
            Repeater.DataBind()
            ' Label2 holds the group name, which the test e-mail body also reuses.
            Label2.Text = ZenmerelGlobals.GetGroupName(CInt(ViewState("group")))
            BindMembers()
            BindModules()
            ' LoadLevels must store "TableAssignedLevels" in ViewState before BuildLevels reaches
            ' BindLevelUsers, which reads that table.
            LoadLevels()
            LoadFileConfiguration()
        End If
    End Sub

#Region " Data "

    Private Function GetTable(ByVal procedure As String, ByVal ParamArray nameValues() As Object) As DataTable
        Dim cmd As New SqlClient.SqlCommand("dbo.[" & procedure & "]", SQLConnection1)
        Dim table As New DataTable
        cmd.CommandType = CommandType.StoredProcedure
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
        Next
        Dim adapter As New SqlClient.SqlDataAdapter(cmd)
        ' No explicit Open is needed here, because Fill opens and closes the closed connection
        ' around the query.
        adapter.Fill(table)
        Return table
    End Function

    ''' <summary>
    ''' Same name/value pair convention as GetTable, but for procedures whose results are not read.
    ''' </summary>
    Private Sub Execute(ByVal procedure As String, ByVal ParamArray nameValues() As Object)
        Dim cmd As New SqlClient.SqlCommand("dbo.[" & procedure & "]", SQLConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
        Next
        ' Finally closes the connection even when the procedure throws. The exception still
        ' reaches the calling handler, because nothing catches it here.
        Try
            SQLConnection1.Open()
            cmd.ExecuteNonQuery()
        Finally
            SQLConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The users and groups outside the group fill the pick lists; the members fill dlUsers and
    ''' dlGroups, each row with a check box for removal.
    ''' </summary>
    Private Sub BindMembers()
        ' The same procedure runs twice: @ReturnUsers True gives the users for DropDownList1, and
        ' False gives the groups for lbGroups. Both results use the Member and fk_Member columns.
        DropDownList1.DataSource = GetTable("MemberNotInGroupList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@ReturnUsers", True)
        DropDownList1.DataTextField = "Member"
        DropDownList1.DataValueField = "fk_Member"
        DropDownList1.DataBind()
        lbGroups.DataSource = GetTable("MemberNotInGroupList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@ReturnUsers", False)
        lbGroups.DataTextField = "Member"
        lbGroups.DataValueField = "fk_Member"
        lbGroups.DataBind()
        ' The current members come from GroupMemberList with the same True/False split. The
        ' ItemDataBound handlers read its Name, Member and pk_GroupMember columns.
        dlUsers.DataSource = GetTable("GroupMemberList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@ReturnUsers", True)
        dlUsers.DataBind()
        dlGroups.DataSource = GetTable("GroupMemberList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@ReturnUsers", False)
        dlGroups.DataBind()
        ' Counts are taken after binding, so the "no results" label shows only when neither users
        ' nor groups are members.
        lblNoResults.Visible = dlUsers.Items.Count + dlGroups.Items.Count = 0
    End Sub

    ''' <summary>Every module, checked where the group has it.</summary>
    Private Sub BindModules()
        ' Rows of GroupModuleList carry a pk_GroupModule for modules the group already has.
        Dim modules As DataTable = GetTable("GroupModuleList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"))
        For Each row As DataRow In GetTable("ModuleNotInGroupList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group")).Rows
            ' Modules not in the group are appended with DBNull as the first column. This assumes
            ' GroupModuleList returns pk_GroupModule, fk_Module and Module in that order. The null
            ' leaves the box unchecked and the hidden key empty, which BtnUpdate reads as "not yet
            ' in the group".
            modules.Rows.Add(DBNull.Value, row("pk_Module"), row("Module"))
        Next
        dlModules.DataSource = modules
        dlModules.DataBind()
    End Sub

    ''' <summary>The saved review levels with their names, and the reviewers of each level.</summary>
    Private Sub LoadLevels()
        ' Each name's position in the returned rows becomes its level number in BuildLevels. With
        ' three rows, the names become levels 1, 2 and 3.
        Dim levels As DataTable = GetTable("ReviewGroupLevelsGet", "@fk_Group", ViewState("group"))
        Dim names As New ArrayList
        For Each row As DataRow In levels.Rows
            names.Add(row("LevelName").ToString)
        Next
        ViewState("LevelNameArray") = names
        ViewState("TableAssignedLevels") = GetTable("ReviewersGet", "@fk_Group", ViewState("group"))
        ' The count list is set to the number of saved levels, for example "3", so it matches the
        ' rows built next.
        ddLevelCount.DropDown.SelectedValue = names.Count.ToString
        BuildLevels(names.Count)
    End Sub

    ''' <summary>
    ''' Builds one row per level from 1 to count. The names come from "LevelNameArray", and levels
    ''' without a name get "". With names {"A","B"} and count 4, the rows are (1,A), (2,B), (3,"")
    ''' and (4,""). The level picker is rebuilt with the same numbers.
    ''' </summary>
    Private Sub BuildLevels(ByVal count As Integer)
        Dim table As New DataTable
        Dim names As ArrayList = CType(ViewState("LevelNameArray"), ArrayList)
        table.Columns.Add("Level", GetType(Integer))
        table.Columns.Add("LevelText", GetType(String))
        ddLevelSelect.DropDown.Items.Clear()
        For i As Integer = 1 To count
            table.Rows.Add(i, If(i <= names.Count, names(i - 1), ""))
            ddLevelSelect.DropDown.Items.Add(New Telerik.WebControls.RadComboBoxItem("Level " & i, i))
        Next
        dlLevels.DataSource = table
        dlLevels.DataBind()
        ' With no levels there is nothing to name or assign, so both panels are hidden.
        pnlLevelNamesList.Visible = count > 0
        PnlAssignReviewers.Visible = count > 0
        BindLevelUsers()
    End Sub

    ''' <summary>The reviewers of the chosen level, and the other users of the group beside them.</summary>
    Private Sub BindLevelUsers()
        Dim reviewers As DataTable = CType(ViewState("TableAssignedLevels"), DataTable)
        ' With no level chosen, "0" is used. BuildLevels never offers level 0, so the assigned
        ' list stays empty.
        Dim level As String = If(ddLevelSelect.DropDown.SelectedValue = "", "0", ddLevelSelect.DropDown.SelectedValue)
        lbUsersAssignedToLevel.Items.Clear()
        lbGroupUsers.Items.Clear()
        ' DataTable.Select takes the level as filter text against the in-memory reviewer table,
        ' not the database, so unsaved assignments show here too.
        For Each row As DataRow In reviewers.Select("ReviewLevel = " & level)
            lbUsersAssignedToLevel.Items.Add(New ListItem(row("Name").ToString, row("fk_User").ToString))
        Next
        ' The candidates are re-read from the database each time. Users already assigned to the
        ' chosen level are left out, but a reviewer of another level is still offered.
        For Each row As DataRow In GetTable("GroupMemberList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@ReturnUsers", True).Rows
            If lbUsersAssignedToLevel.Items.FindByValue(row("fk_User").ToString) Is Nothing Then
                lbGroupUsers.Items.Add(New ListItem(row("Name").ToString, row("fk_User").ToString))
            End If
        Next
    End Sub

    ''' <summary>The level names as typed in dlLevels.</summary>
    Private Sub SnagLevelNames()
        ' Captures the names typed into dlLevels before any rebind replaces those text boxes. The
        ' ddLevelCount handler and BtnUpdate both call it first for this reason.
        Dim names As New ArrayList
        For Each item As DataListItem In dlLevels.Items
            names.Add(CType(item.FindControl("tbLevel"), JalteNor.ZENMERELTextBox).Text)
        Next
        ViewState("LevelNameArray") = names
    End Sub

    ''' <summary>Shows the group's saved file setup (or the default one) in the file inputs.</summary>
    Private Sub LoadFileConfiguration()
        Dim table As DataTable = GetTable("GroupFileConfigurationGet", "@fk_Group", ViewState("group"))
        ' With no saved row, the file inputs and access type keep whatever the markup gave them.
        If table.Rows.Count = 0 Then Exit Sub
        FileConfiguration.SelectedValue = CStr(table.Rows(0)("FileAccessType"))
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(CStr(table.Rows(0)("FileConfiguration")))
        ' Each pair maps an element name under the root to its text box. The names must match
        ' those FileConfigurationXml writes, or saved values will not come back.
        Dim boxes As Object(,) = {{"Path", tbpath}, {"UNCPath", tbUncPath}, {"UserName", tbUsername}, {"Password", tbPassword}, {"Domain", tbDomain}, {"URL", tbUrl}, {"FTP", tbFtp}}
        For i As Integer = 0 To boxes.GetUpperBound(0)
            Dim node As System.Xml.XmlNode = doc.DocumentElement.SelectSingleNode(CStr(boxes(i, 0)))
            ' A missing element leaves its box unchanged rather than clearing it.
            If node IsNot Nothing Then CType(boxes(i, 1), ZENMERELTextBox).Text = node.InnerText
        Next
    End Sub

    ''' <summary>
    ''' Builds a FileConfiguration element with one child per input from the current text boxes, for
    ''' example a "Path" child holding tbpath's text. Both the file test and the save use it, so the
    ''' test checks unsaved input.
    ''' </summary>
    Private Function FileConfigurationXml() As System.Xml.XmlElement
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml("<FileConfiguration/>")
        Dim values As String(,) = {{"Path", tbpath.Text}, {"UNCPath", tbUncPath.Text}, {"UserName", tbUsername.Text}, {"Password", tbPassword.Text}, {"Domain", tbDomain.Text}, {"URL", tbUrl.Text}, {"FTP", tbFtp.Text}}
        For i As Integer = 0 To values.GetUpperBound(0)
            ' AppendChild returns the appended element, so its text is set in the same statement.
            ' XmlDocument escapes that text when it is written out.
            doc.DocumentElement.AppendChild(doc.CreateElement(values(i, 0))).InnerText = values(i, 1)
        Next
        Return doc.DocumentElement
    End Function

#End Region

#Region " Members "

    Private Sub BtnAddToGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddToGrid1.Click
        ' These buttons only record which list is meant and show the confirmation. The insert
        ' itself runs in mbAdd1_Button1_Clicked, which reads "add" back from ViewState.
        ViewState("add") = "users"
        mbAdd1.Message = "Add the chosen user to the group?"
        mbAdd1.Visible = True
    End Sub

    Private Sub BtnAddToGrid2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddToGrid2.Click
        ViewState("add") = "groups"
        mbAdd1.Message = "Add the chosen groups to the group?"
        mbAdd1.Visible = True
    End Sub

    Private Sub BtnAddToLBUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddToLBUsers.Click
        ' The data list's id is stored, and mbDelete1_Button1_Clicked compares it with dlGroups.ID
        ' to choose the list.
        ViewState("delete") = dlUsers.ID
        mbDelete1.Message = "Remove the checked users from the group?"
        mbDelete1.Visible = True
    End Sub

    Private Sub BtnAddToLBGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddToLBGroups.Click
        ViewState("delete") = dlGroups.ID
        mbDelete1.Message = "Remove the checked groups from the group?"
        mbDelete1.Visible = True
    End Sub

    ''' <summary>Adds the chosen user (with the chosen role) or the chosen groups.</summary>
    Private Sub mbAdd1_Button1_Clicked() Handles mbAdd1.Button1_Clicked
        ' Nothing is inserted when no user is chosen, but the success message below still shows.
        If CStr(ViewState("add")) = "users" AndAlso DropDownList1.SelectedValue <> "" Then
            Execute("GroupMemberInsert", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@fk_Member", CInt(DropDownList1.SelectedValue), "@IsGroup", False)
            ' -1 in the role list means no role is to be given.
            If ddRoleSelect.SelectedValue <> -1 Then
                ' The member list is re-read to find the pk_GroupMember of the row just inserted,
                ' because GroupMemberInsert returns nothing here. Each row matching the user gets
                ' the role.
                For Each row As DataRow In GetTable("GroupMemberList", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@ReturnUsers", True).Select("fk_User = " & DropDownList1.SelectedValue)
                    Execute("GroupMemberRoleInsert", "@fk_User", Session("userguid"), "@fk_GroupMember", row("pk_GroupMember"), "@fk_Role", ddRoleSelect.SelectedValue)
                Next
            End If
        ElseIf CStr(ViewState("add")) = "groups" Then
            For Each item As ListItem In lbGroups.Items
                ' Every selected group is inserted, each as its own call with @IsGroup True.
                If item.Selected Then Execute("GroupMemberInsert", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@fk_Member", CInt(item.Value), "@IsGroup", True)
            Next
        End If
        lblOprMessage.Text = "The members have been added."
        ' Rebinding refreshes the pick lists, and BindLevelUsers lets a newly added user be
        ' offered as a reviewer.
        BindMembers()
        BindLevelUsers()
    End Sub

    Private Sub mbAdd1_Button2_Clicked() Handles mbAdd1.Button2_Clicked
        lblOprMessage.Text = "No members were added."
    End Sub

    Private Sub mbDelete1_Button1_Clicked() Handles mbDelete1.Button1_Clicked
        ' Any stored value other than dlGroups' id falls back to dlUsers.
        Dim list As DataList = If(CStr(ViewState("delete")) = dlGroups.ID, dlGroups, dlUsers)
        For Each item As DataListItem In list.Items
            If CType(item.FindControl("cbMember"), CheckBox).Checked Then
                ' hdnMember holds the pk_GroupMember written by the ItemDataBound handlers, so
                ' each checked row is deleted by its membership key.
                Execute("GroupMemberDelete", "@fk_User", Session("userguid"), "@fk_GroupMember", CInt(CType(item.FindControl("hdnMember"), HiddenField).Value))
            End If
        Next
        lblOprMessage.Text = "The checked members have been removed."
        BindMembers()
        BindLevelUsers()
    End Sub

    Private Sub mbDelete1_Button2_Clicked() Handles mbDelete1.Button2_Clicked
        lblOprMessage.Text = "No members were removed."
    End Sub

    Private Sub dlUsers_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlUsers.ItemDataBound
        ' Header, footer and separator rows have no data row, so only Item and AlternatingItem
        ' rows are filled.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim drv As DataRowView = CType(e.Item.DataItem, DataRowView)
            ' User rows show the Name column, while dlGroups_ItemDataBound shows the Member
            ' column.
            CType(e.Item.FindControl("cbMember"), CheckBox).Text = drv("Name").ToString
            CType(e.Item.FindControl("hdnMember"), HiddenField).Value = drv("pk_GroupMember").ToString
        End If
    End Sub

    Private Sub dlGroups_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlGroups.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim drv As DataRowView = CType(e.Item.DataItem, DataRowView)
            CType(e.Item.FindControl("cbMember"), CheckBox).Text = drv("Member").ToString
            CType(e.Item.FindControl("hdnMember"), HiddenField).Value = drv("pk_GroupMember").ToString
        End If
    End Sub

#End Region

#Region " Modules, review levels, files and e-mail "

    Private Sub dlModules_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlModules.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim drv As DataRowView = CType(e.Item.DataItem, DataRowView)
            Dim cb As CheckBox = CType(e.Item.FindControl("cbModule"), CheckBox)
            cb.Text = drv("Module").ToString
            ' Modules appended by BindModules carry DBNull here, so they start unchecked.
            cb.Checked = drv("pk_GroupModule") IsNot DBNull.Value
            ' DBNull.Value.ToString gives "". BtnUpdate tests this hidden value to choose between
            ' inserting and deleting.
            CType(e.Item.FindControl("hdnGroupModule"), HiddenField).Value = drv("pk_GroupModule").ToString
            CType(e.Item.FindControl("hdnModule"), HiddenField).Value = drv("fk_Module").ToString
        End If
    End Sub

    Private Sub dlLevels_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlLevels.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim drv As DataRowView = CType(e.Item.DataItem, DataRowView)
            CType(e.Item.FindControl("lblLevel"), Label).Text = "Level " & drv("Level")
            CType(e.Item.FindControl("tbLevel"), JalteNor.ZENMERELTextBox).Text = drv("LevelText").ToString
        End If
    End Sub

    Private Sub ddLevelCount_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddLevelCount.SelectedIndexChanged
        ' The typed names are captured first so that BuildLevels keeps them for the levels that
        ' remain.
        SnagLevelNames()
        Dim count As Integer = CInt(ddLevelCount.DropDown.SelectedValue)
        ' Reviewers of levels that no longer exist are dropped.
        Dim reviewers As DataTable = CType(ViewState("TableAssignedLevels"), DataTable)
        ' Select returns an array, so rows can be removed from the table while looping over it.
        ' Going from 3 levels to 2 drops every reviewer of level 3.
        For Each row As DataRow In reviewers.Select("ReviewLevel > " & count)
            reviewers.Rows.Remove(row)
        Next
        BuildLevels(count)
    End Sub

    Private Sub ddLevelSelect_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddLevelSelect.SelectedIndexChanged
        BindLevelUsers()
    End Sub

    ''' <summary>
    ''' Only the in-memory table changes; BtnUpdate writes it to the database.
    ''' </summary>
    Private Sub btnToAssignedUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToAssignedUsers.Click
        Dim reviewers As DataTable = CType(ViewState("TableAssignedLevels"), DataTable)
        For Each item As ListItem In lbGroupUsers.Items
            ' Values are added in the order ReviewLevel, fk_User, Name, which must match the
            ' column order of the ReviewersGet result. Nothing is added when no level is chosen.
            If item.Selected AndAlso ddLevelSelect.DropDown.SelectedValue <> "" Then reviewers.Rows.Add(CInt(ddLevelSelect.DropDown.SelectedValue), CInt(item.Value), item.Text)
        Next
        BindLevelUsers()
    End Sub

    Private Sub btnTolbGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTolbGroups.Click
        Dim reviewers As DataTable = CType(ViewState("TableAssignedLevels"), DataTable)
        For Each item As ListItem In lbUsersAssignedToLevel.Items
            If item.Selected Then
                ' Removes every row for that user at the chosen level, so a repeated assignment is
                ' removed in one pass.
                For Each row As DataRow In reviewers.Select("ReviewLevel = " & ddLevelSelect.DropDown.SelectedValue & " AND fk_User = " & item.Value)
                    reviewers.Rows.Remove(row)
                Next
            End If
        Next
        BindLevelUsers()
    End Sub

    Private Sub btnCopyGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyGroup.Click
        ' -1 means no source group is chosen.
        If ddCopyFromGroup.SelectedValue = -1 Then Exit Sub
        ' The copy is written to the database at once.
        Execute("GroupCopySettings", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@fk_FromGroup", ddCopyFromGroup.SelectedValue)
        lblOprMessage.Text = "The modules and review levels of " & ddCopyFromGroup.SelectedText & " have been copied."
        BindModules()
        ' LoadLevels replaces the ViewState level names and reviewers with the copied ones, so
        ' unsaved level edits are discarded.
        LoadLevels()
    End Sub

    ''' <summary>Writes, reads back and deletes a test file through the store the inputs describe.</summary>
    Private Sub btnTestFileConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestFileConfig.Click
        ' Fixed ASCII text, 23 bytes long, used as a known payload to check on the read-back.
        Dim testData() As Byte = System.Text.Encoding.ASCII.GetBytes("file configuration test")
        Dim fileLength As Integer
        Try
            ' The store is chosen from the access-type list and the XML built from the current
            ' inputs, so a setup can be tested before it is saved.
            Dim manager As DocumentManager = FileAccessFactory.GetDocumentObject(CInt(FileConfiguration.SelectedValue), FileConfigurationXml())
            manager.SetNewFile(testData, "filetest.jpg")
            Dim readBack() As Byte = manager.GetEncryptedFiles("filetest.jpg", fileLength)
            ' The test file is deleted before the comparison, so it is removed whatever the
            ' result. If writing or reading throws, this line is skipped.
            manager.DeleteFile("filetest.jpg")
            ' Only the first 23 bytes are compared, so a longer read-back still passes. A missing
            ' or shorter result gives the failure message.
            If readBack IsNot Nothing AndAlso readBack.Length >= testData.Length AndAlso System.Text.Encoding.ASCII.GetString(readBack, 0, testData.Length) = "file configuration test" Then
                lblTestFileConfig.Text = "The file configuration works."
            Else
                lblTestFileConfig.Text = "The test file could not be read back."
            End If
        Catch ex As Exception
            ' Any failure of the store ends here, and its message is HTML-encoded before it is
            ' shown.
            lblTestFileConfig.Text = Server.HtmlEncode(ex.Message)
        End Try
    End Sub

    ''' <summary>Sends a test message through the mail server of the system settings.</summary>
    Private Sub btnTestEmailSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestEmailSetup.Click
        Dim connection As String = CStr(Application("SQLConnectionString"))
        Try
            ' Host, port and sender come from the system settings by name. Val turns the port text
            ' into a number, giving 0 for text that does not start with digits.
            Dim smtp As New System.Net.Mail.SmtpClient(ZenmerelGlobals.LoadSystemSetting("MailServer", False, connection), CInt(Val(ZenmerelGlobals.LoadSystemSetting("MailPort", False, connection))))
            ' The text of txtEmailIds is passed as the recipients string, which SmtpClient.Send
            ' accepts as comma-separated addresses.
            smtp.Send(ZenmerelGlobals.LoadSystemSetting("MailFrom", False, connection), txtEmailIds.Text, "Test e-mail", "The e-mail setup of " & Label2.Text & " works.")
            lblTestEMailResult.Text = "The test e-mail has been sent."
        Catch ex As Exception
            lblTestEMailResult.Text = Server.HtmlEncode(ex.Message)
        End Try
    End Sub

#End Region

    Private Sub Repeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles Repeater.ItemCommand
        For Each panelId As String In New String() {"PnlAssignUsers", "PnlAssignGroups", "pnlGroupModules", "pnlReviewLevels", "PnlGroupAddress"}
            ' Only the panel whose id equals the command argument stays visible. An argument that
            ' matches no id hides all five panels.
            FindControl(panelId).Visible = (panelId = CStr(e.CommandArgument))
        Next
    End Sub

    ''' <summary>Saves the modules, the review levels with their reviewers and the file setup.</summary>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        ' Compares each box with its hidden key. A checked box without a key is inserted, an
        ' unchecked box with a key is deleted, and the rest are left alone.
        For Each item As DataListItem In dlModules.Items
            Dim groupModule As String = CType(item.FindControl("hdnGroupModule"), HiddenField).Value
            Dim checked As Boolean = CType(item.FindControl("cbModule"), CheckBox).Checked
            If checked AndAlso groupModule = "" Then
                Execute("GroupModuleInsert", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@fk_Module", CInt(CType(item.FindControl("hdnModule"), HiddenField).Value))
            ElseIf Not checked AndAlso groupModule <> "" Then
                Execute("GroupModuleDelete", "@fk_User", Session("userguid"), "@fk_GroupModule", CInt(groupModule))
            End If
        Next
        ' The typed names must be captured before the list is saved, because "LevelNameArray" may
        ' still hold older names.
        SnagLevelNames()
        ' Levels are cleared and inserted again, each level numbered by its position in the list.
        ' Each Execute is a separate call, so a failure partway leaves the earlier calls applied.
        Execute("ReviewGroupLevelsClear", "@fk_Group", ViewState("group"))
        Dim names As ArrayList = CType(ViewState("LevelNameArray"), ArrayList)
        For i As Integer = 1 To names.Count
            Execute("ReviewGroupLevelsInsert", "@ReviewLevel", i, "@fk_Group", ViewState("group"), "@LevelName", names(i - 1))
        Next
        ' Reviewers are also replaced as a whole from the ViewState table. This is the only place
        ' where the in-memory reviewer edits reach the database.
        Execute("ReviewersClear", "@fk_Group", ViewState("group"))
        For Each row As DataRow In CType(ViewState("TableAssignedLevels"), DataTable).Rows
            Execute("ReviewersInsert", "@fk_Group", ViewState("group"), "@ReviewLevel", row("ReviewLevel"), "@fk_User", row("fk_User"))
        Next
        ' The file setup is written only when chkFileConfig is checked; otherwise the saved setup
        ' is kept.
        If chkFileConfig.Checked Then
            Execute("GroupFileConfigurationUpdate", "@fk_User", Session("userguid"), "@fk_Group", ViewState("group"), "@FileAccessType", CInt(FileConfiguration.SelectedValue), "@FileConfiguration", FileConfigurationXml().OuterXml)
        End If
        lblOprMessage.Text = "The group has been updated."
        ' Rebinding gives newly inserted modules their pk_GroupModule in the hidden fields, so a
        ' second save deletes or keeps them instead of inserting them again.
        BindModules()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Leaves the page without saving, so unsaved module, level and reviewer edits are dropped.
        Response.Redirect("GroupChoose.aspx")
    End Sub

End Class
