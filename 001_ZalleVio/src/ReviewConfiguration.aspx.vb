' Lets a user pick a group, choose how many review levels it has (0 to 10), name each level,
' assign group members to levels, and save the result through stored procedures. State between
' postbacks lives in ViewState: "TableAssignedLevels" is a DataTable of UserID/Name/Level rows,
' and "LevelNameArray" is an ArrayList of level names in level order. On the first request the
' page binds groups, members, an empty assignment table, the level-count list and then any saved
' levels. On later requests the handlers work on that shared state: changing the level count
' rebuilds the name boxes and clears assignments, the two move buttons shift users between the
' member list and the table, and submit validates before it clears and re-inserts the group's
' levels and reviewers.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Partial Class ReviewConfiguration
    Inherits System.Web.UI.Page

#Region "  Web Form Designer Generated Code  "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' Builds a page-level connection from the same application key that each data method below
        ' reads when it opens its own connection.
        SqlConnection1 = New System.Data.SqlClient.SqlConnection
        SqlConnection1.ConnectionString = Application.Item("SQLConnectionString")
    End Sub

#End Region


    ''' <summary>
    ''' The first-request steps run in order because each needs the one before it: a group must be
    ''' selected before members are queried by group id, the assignment table must be in ViewState
    ''' before LoadGroupReviewLevels fills it, and the 0–10 level items must exist before that
    ''' method selects the saved count.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack = False Then
            'hides or unhides certain page elements
            dlLevels.Visible = True
            Tabstrip1.SelectedTab = Tabstrip1.Tabs(0)

            'Show assign review levels panel
            pnlReviewLevels.Visible = True


            'Databind groups to be reviewed drop down
            DataBindddGroups()

            'Select the first group name to be selected by default
            If ddGroup.DropDown.Items.Count > 0 Then
                ' Selecting the group explicitly gives LoadUserofGroup and LoadGroupReviewLevels a
                ' group id to convert and query.
                ddGroup.DropDown.SelectedValue = ddGroup.DropDown.Items(0).Value
            End If

            'Load users of the group
            LoadUserofGroup()

            'build table to store 
            BuildUserAssignedLevelsTable()


            'Databind review level drop dodwn
            DatabinddLevel()

            'load group review Level Names and reviewers if they exist
            LoadGroupReviewLevels()
        End If

        'disable review level user assignment tab if no levels have been set
        If ddLevelCount.DropDown.SelectedValue = "0" Or ddLevelCount.DropDown.SelectedValue = "" Then
            ' Runs on every request, postbacks included, so the user-assignment tab follows the
            ' posted level count; an event handler that runs later in the same request
            ' (LoadGroupReviewLevels) can still override it.
            Tabstrip1.Tabs(1).Enabled = False
        Else
            Tabstrip1.Tabs(1).Enabled = True
        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

    End Sub


    ''' <summary>
    ''' Shows one panel or the other by matching the tab caption. ValidateForm calls this with
    ''' Nothing for both arguments after setting SelectedTab in code, so it must not read sender or
    ''' e.
    ''' </summary>
    Private Sub Tabstrip1_ItemSelected(ByVal sender As Object, ByVal e As ComponentArt.Web.UI.TabStripTabEventArgs) Handles Tabstrip1.ItemSelected

        Select Case Tabstrip1.SelectedTab.Text
            Case "Assign Review Levels"
                ' show review levels name div for each level
                ' hide assign levels to users div
                pnlReviewLevels.Visible = True
                PnlAssignReviewers.Visible = False
            Case "Assign Users"
                ' hide review levels for name div for each level
                ' show assign levels to uers div
                pnlReviewLevels.Visible = False
                PnlAssignReviewers.Visible = True
                ' Opening the user tab captures the names currently typed into the level boxes, so
                ' the level selector lists up-to-date names.
                SnagDLLevelText()
        End Select
    End Sub

    ''' <summary>
    ''' Fills the group drop-down from dbo.MemberNotInGroupList for the session user, passing -1 as
    ''' the group. Member is shown and fk_Member is the value that later code converts with CInt.
    ''' The reader is bound before the connection closes, and Finally closes it if the open or the
    ''' bind throws.
    ''' </summary>
    Private Sub DataBindddGroups()
        'Databind groups to be reviewed drop down
        Dim sqlconnectionGetActions As New System.Data.SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmdGetActions As New System.Data.SqlClient.SqlCommand
        With cmdGetActions
            .CommandText = "dbo.[MemberNotInGroupList]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = sqlconnectionGetActions
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add("@ReturnUsers", SqlDbType.Int, 4)
            ' Parameter indexes follow the order of the Add calls: 0 is @fk_User, 1 is @fk_Group
            ' and 2 is @ReturnUsers.
            .Parameters(0).Value = Session("userguid")
            .Parameters(2).Value = False
            .Parameters(1).Value = -1
        End With
        Try
            sqlconnectionGetActions.Open()
            ddGroup.DropDown.DataTextField = "Member"
            ddGroup.DropDown.DataValueField = "fk_Member"
            ddGroup.DropDown.DataSource = cmdGetActions.ExecuteReader
            ddGroup.DropDown.DataBind()
            sqlconnectionGetActions.Close()
        Finally
            If sqlconnectionGetActions.State <> ConnectionState.Closed Then
                sqlconnectionGetActions.Close()
            End If
        End Try


    End Sub

    ' Databind review level drop down
    Private Sub DatabinddLevel()
        ' Adds 0 through 10, eleven items whose text and value are both the number. A value of "3"
        ' means three levels, and "0" means no levels.
        Dim i As Integer
        ddLevelCount.DropDown.Items.Clear()
        For i = 0 To 10
            ddLevelCount.DropDown.Items.Add(New Telerik.WebControls.RadComboBoxItem(i, i))
        Next
    End Sub

    ''' <summary>
    ''' The order matters. SnagDLLevelText first saves the names typed into the existing boxes, and
    ''' BuildLevelTable then reuses them by position. Going from 3 to 2 levels keeps names 1 and 2;
    ''' going from 2 to 4 leaves levels 3 and 4 blank. ChangeNumLevels then drops every user
    ''' assignment.
    ''' </summary>
    Private Sub ddLevelCount_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddLevelCount.SelectedIndexChanged
        SnagDLLevelText()
        BuildLevelTable()
        ChangeNumLevels()
    End Sub

    Private Sub ddLevelSelect_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddLevelSelect.SelectedIndexChanged
        ' Rebinds the assigned-users list to the level just chosen.
        DataBindLevelUsers()
    End Sub

    ' if We change the total number of review levels for the group then clear all previously assigned reviewer data
    Private Sub ChangeNumLevels()
        Dim LevelTable As DataTable
        LevelTable = Me.ViewState("TableAssignedLevels")
        LevelTable.Rows.Clear()
        lbUsersAssignedToLevel.DataSource = LevelTable
        lbUsersAssignedToLevel.DataBind()

        ' Writes the emptied table back under the key that the other methods read.
        Me.ViewState("TableAssignedLevels") = LevelTable

        LoadUserofGroup()
    End Sub
    ' A group has been selected
    Private Sub ddGroup_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddGroup.SelectedIndexChanged
        ' LoadUserofGroup rebinds the full member list and BuildUserAssignedLevelsTable replaces
        ' the table with an empty one. LoadGroupReviewLevels then fills it with the new group's
        ' saved reviewers and removes them from the member list, and DataBindLevelUsers shows the
        ' selected level.
        LoadUserofGroup()
        BuildUserAssignedLevelsTable()
        LoadGroupReviewLevels()
        DataBindLevelUsers()
    End Sub

    'Build Table to store number of levels and each level Name
    Private Sub BuildLevelTable()
        Dim LevelPrimKey(0) As DataColumn, TableGroupLevels As New DataTable("TableGroupLevels")
        LevelPrimKey(0) = New DataColumn("Key", Type.GetType("System.Int32"))
        LevelPrimKey(0).AutoIncrement = True
        LevelPrimKey(0).AutoIncrementSeed = 1
        TableGroupLevels.Columns.Add(LevelPrimKey(0))
        TableGroupLevels.Columns.Add(New DataColumn("Level", Type.GetType("System.Int32")))
        TableGroupLevels.Columns.Add(New DataColumn("LevelText", Type.GetType("System.String")))

        Dim Row As DataRow, i As Integer
        Dim LevelNames As ArrayList = ViewState("LevelNameArray")
        If ddLevelCount.DropDown.SelectedValue <> "" And ddLevelCount.DropDown.SelectedValue <> "0" Then
            For i = 1 To CInt(ddLevelCount.DropDown.SelectedValue)
                Row = TableGroupLevels.NewRow
                Row("Level") = i

                If Not LevelNames Is Nothing Then
                    If i <= LevelNames.Count Then
                        Row("LevelText") = LevelNames(i - 1)
                    Else
                        Row("LevelText") = ""
                    End If
                Else
                    Row("LevelText") = ""
                End If


                TableGroupLevels.Rows.Add(Row)
            Next i
            dlLevels.DataSource = TableGroupLevels
            dlLevels.DataBind()
            pnlLevelNamesList.Visible = True
        Else
            pnlLevelNamesList.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The item and alternating templates use different control IDs (lbl1/tbLevel1 and
    ''' lbl2/tbLevel2), so each branch looks up its own pair. The label reads "Level n" and the box
    ''' starts with the saved name. Every method that reads the level boxes repeats this ID switch.
    ''' </summary>
    Private Sub dlLevels_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlLevels.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Then
            Dim drv As DataRowView = CType(e.Item.DataItem, DataRowView)
            Dim lbl1 As Label = e.Item.FindControl("lbl1")
            Dim tb1 As JalteNor.ZENMERELTextBox = e.Item.FindControl("tbLevel1")

            lbl1.Text = "Level " & drv("Level")
            tb1.Text = drv("LevelText")


        End If
        If e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim drv As DataRowView = CType(e.Item.DataItem, DataRowView)
            Dim lbl1 As Label = e.Item.FindControl("lbl2")
            Dim tb1 As JalteNor.ZENMERELTextBox = e.Item.FindControl("tbLevel2")

            lbl1.Text = "Level " & drv("Level")
            tb1.Text = drv("LevelText")


        End If
    End Sub
    'load users of the selected group
    Private Sub LoadUserofGroup()

        Dim TableMembersOfGroup As New DataTable
        Dim MemKey(0) As DataColumn

        ' Create an auto increment column.
        MemKey(0) = New DataColumn("Key", Type.GetType("System.Int32"))
        MemKey(0).AutoIncrement = True
        MemKey(0).AutoIncrementSeed = 1
        TableMembersOfGroup.Columns.Add(MemKey(0))
        TableMembersOfGroup.Columns.Add(New DataColumn("UserID", Type.GetType("System.String")))
        TableMembersOfGroup.Columns.Add(New DataColumn("Name", Type.GetType("System.String")))

        Dim sqlconnectionGetActions As New System.Data.SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmdGetActions As New System.Data.SqlClient.SqlCommand
        With cmdGetActions
            .CommandText = "dbo.[GroupMemberList]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = sqlconnectionGetActions
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add("@ReturnUsers", SqlDbType.Int, 4)
            .Parameters(0).Value = Session("userguid")
            ' Requires a group to be selected; the empty value cannot be converted.
            .Parameters(1).Value = CInt(ddGroup.DropDown.SelectedValue)
            .Parameters(2).Value = True
        End With
        Try
            sqlconnectionGetActions.Open()
            Dim dtrGetActions As System.Data.SqlClient.SqlDataReader = cmdGetActions.ExecuteReader
            Dim drNewMemberRow As DataRow
            TableMembersOfGroup.Rows.Clear()

            While dtrGetActions.Read
                drNewMemberRow = TableMembersOfGroup.NewRow
                ' Reader columns 1 and 2 are the procedure's second and third columns. Table
                ' column 0 is the auto-increment key, so it is left to fill itself.
                drNewMemberRow.Item(1) = dtrGetActions.Item(1)
                drNewMemberRow.Item(2) = dtrGetActions.Item(2)
                TableMembersOfGroup.Rows.Add(drNewMemberRow)
            End While


            dtrGetActions.Close()

            sqlconnectionGetActions.Close()
            lbGroupUsers.DataValueField = "UserID"
            lbGroupUsers.DataTextField = "Name"
            lbGroupUsers.DataSource = TableMembersOfGroup
            lbGroupUsers.DataBind()

        Finally
            If sqlconnectionGetActions.State <> ConnectionState.Closed Then
                sqlconnectionGetActions.Close()
            End If
        End Try

    End Sub


    Private Sub btnSubmitNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmitNewItem.Click
        ' Saving happens only inside ValidateForm, and only when no error was found.
        ValidateForm()

    End Sub
    ''' <summary>
    ''' Runs two checks: every level name box must be non-empty, and each level from 1 to the count
    ''' must have at least one row in the assignment table. strError keeps the last message set. If
    ''' a name is missing and a level also lacks a user, the level message and the second tab win,
    ''' because that check runs later. Save runs only when Error1 stays False.
    ''' </summary>
    Private Sub ValidateForm()
        Dim i As Integer
        Dim DLitm As DataListItem
        Dim strError As String
        Dim LevelNameDefinded As Boolean
        Dim Level As Integer
        Dim Error1 As Boolean = False
        Dim tbLevel As JalteNor.ZENMERELTextBox
        'Validate that all fields of the group levels textbooks contain text
        '***********************************************************
        For Each DLitm In dlLevels.Items
            If DLitm.ItemType = ListItemType.AlternatingItem Or DLitm.ItemType = ListItemType.Item Then
                If DLitm.ItemType = ListItemType.AlternatingItem Then
                    tbLevel = DLitm.FindControl("tbLevel2")
                Else
                    tbLevel = DLitm.FindControl("tbLevel1")
                End If
                If tbLevel.Text = "" Then
                    Error1 = True
                    strError = "ERROR: Please enter a level name for all levels in the Assign Level Names list on the right."

                    ' flip user to first tab
                    Tabstrip1.SelectedTab = Tabstrip1.Tabs(0)
                    ' Calls the tab handler directly so the panel visibility matches the tab
                    ' selected in code.
                    Tabstrip1_ItemSelected(Nothing, Nothing)
                End If
                i += 1
            End If
        Next DLitm

        ' Validate that All levels of the group have users assigned to them... At least one user per level
        '************************************************************************************
        Dim LevelTable As DataTable = Me.ViewState("TableAssignedLevels")
        ' The loop below scans Rows by index, and sorting the DefaultView does not change the
        ' order of Rows.
        LevelTable.DefaultView.Sort = "Level Asc"
        ' With a count of 3 and rows at levels 1 and 3, no row matches level 2, so the flag stays
        ' False. The message names level 2, the second tab is shown and the loop stops.
        For LevelNumber As Integer = 1 To CInt(ddLevelCount.DropDown.SelectedValue)
            For Level = 0 To LevelTable.Rows.Count - 1

                If LevelTable.Rows(Level)("Level") = LevelNumber Then
                    LevelNameDefinded = True
                End If

            Next Level

            ' if the level number is not defined then show an error message
            If Not LevelNameDefinded Then
                strError = "ERROR: Please assign a user to level " & LevelNumber & ". You will not be able to save or use the review level system for this group until atleast one user is assigned to each review level."
                Error1 = True
                ' flip uer to second tab
                Tabstrip1.SelectedTab = Tabstrip1.Tabs(1)
                Tabstrip1_ItemSelected(Nothing, Nothing)
                Exit For
            End If
            ' Resets the flag so that a match for one level does not carry over to the next.
            LevelNameDefinded = False

        Next
        lblError.Text = strError
        lblError.Visible = Error1
        If Not lblError.Visible = True Then
            ' The label is visible only when Error1 was set, so save runs only on a clean pass.
            SaveGroupReviewLevels()
        End If
    End Sub

    ''' <summary>
    ''' Adds a row for each selected member at the level chosen in ddLevelSelect, then removes those
    ''' members from the member list. Removal is queued until after the For Each, because changing
    ''' Items while enumerating it would break the enumerator.
    ''' </summary>
    Private Sub btnToAssignedUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToAssignedUsers.Click
        Dim LevelTable As DataTable = Me.ViewState("TableAssignedLevels")
        Dim LiProcessQueue As New ArrayList
        Dim LiItem As ListItem
        Dim ProcessRow As DataRow
        For Each LiItem In lbGroupUsers.Items
            If LiItem.Selected Then
                ProcessRow = LevelTable.NewRow
                ProcessRow("UserID") = LiItem.Value
                ProcessRow("Name") = LiItem.Text
                ' Requires a level to be selected in ddLevelSelect.
                ProcessRow("Level") = CInt(ddLevelSelect.DropDown.SelectedValue)
                LevelTable.Rows.Add(ProcessRow)
                LiProcessQueue.Add(LiItem)
            End If
        Next
        Dim i As Integer
        For i = 0 To LiProcessQueue.Count - 1
            lbGroupUsers.Items.Remove(LiProcessQueue.Item(i))
        Next
        LevelTable.DefaultView.Sort = "Name ASC"
        Me.ViewState("TableAssignedLevels") = LevelTable
        DataBindLevelUsers()
    End Sub


    ''' <summary>
    ''' Moves selected assigned users back: each user's row is deleted from the table and the user
    ''' is re-added to the member list. The assigned list is then rebound from the table and the
    ''' member list is sorted by name.
    ''' </summary>
    Private Sub btnTolbGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTolbGroups.Click
        Dim LevelTable As DataTable = Me.ViewState("TableAssignedLevels")
        Dim LiProcessQueue As New ArrayList
        Dim LiItem As ListItem
        For Each LiItem In lbUsersAssignedToLevel.Items
            If LiItem.Selected Then
                ' Removing table rows inside this loop is fine because the loop enumerates listbox
                ' items, not table rows. FindRowByUserID returns the first row with that user id
                ' across all levels.
                LevelTable.Rows.Remove(FindRowByUserID(CInt(LiItem.Value)))
                LiProcessQueue.Add(LiItem)
                lbGroupUsers.Items.Add(New ListItem(LiItem.Text, LiItem.Value))
            End If
        Next

        LevelTable.DefaultView.Sort = "Name ASC"
        Me.ViewState("TableAssignedLevels") = LevelTable
        DataBindLevelUsers()
        SortListbox(lbGroupUsers)

    End Sub
    ''' <summary>
    ''' Copies the items into a Text/Value table, with Value converted to Int32, sorts a DataView by
    ''' Text and rebinds. For example, "Zed" and "Amy" come back as "Amy", "Zed". Every item value
    ''' must be numeric for CInt.
    ''' </summary>
    Private Sub SortListbox(ByVal LB As ListBox)
        Dim Table As New DataTable("TableLB")
        Dim DCText As New DataColumn("Text", System.Type.GetType("System.String"))
        Dim DCValue As New DataColumn("Value", System.Type.GetType("System.Int32"))
        Table.Columns.Add(DCText)
        Table.Columns.Add(DCValue)

        Dim Row As DataRow, i As Integer
        For i = 0 To LB.Items.Count - 1
            Row = Table.NewRow
            Row(0) = LB.Items(i).Text
            Row(1) = CInt(LB.Items(i).Value)

            Table.Rows.Add(Row)
        Next

        Dim DV As New DataView(Table)
        DV.Sort = "Text"
        ' Bind ListBox 
        LB.DataSource = DV
        LB.DataTextField = "Text"
        LB.DataValueField = "Value"
        LB.DataBind()

    End Sub

    ''' <summary>
    ''' Creates the empty assignment table (an auto key, UserID Int32, Name, Level Int32) and stores
    ''' it in ViewState, replacing any earlier one. The other methods read this key and expect it to
    ''' exist.
    ''' </summary>
    Private Sub BuildUserAssignedLevelsTable()
        Dim LevelPrimKey(0) As DataColumn, TableAssignedLevels As New DataTable("TableAssignedLevels")
        LevelPrimKey(0) = New DataColumn("Key", Type.GetType("System.Int32"))
        LevelPrimKey(0).AutoIncrement = True
        LevelPrimKey(0).AutoIncrementSeed = 1
        TableAssignedLevels.Columns.Add(LevelPrimKey(0))
        TableAssignedLevels.Columns.Add(New DataColumn("UserID", Type.GetType("System.Int32")))
        TableAssignedLevels.Columns.Add(New DataColumn("Name", Type.GetType("System.String")))
        TableAssignedLevels.Columns.Add(New DataColumn("Level", Type.GetType("System.Int32")))
        Me.ViewState("TableAssignedLevels") = TableAssignedLevels
    End Sub

    ''' <summary>
    ''' Shows only the users of the selected level, sorted by name. If level "2" is selected, the
    ''' filter is "Level=2". When no level is selected, the listbox keeps its current items.
    ''' </summary>
    Private Sub DataBindLevelUsers()
        'Get the text of the selected level and Databind the users of the level
        If ddLevelSelect.DropDown.SelectedValue <> "" Then
            Dim LevelTable As DataTable = Me.ViewState("TableAssignedLevels")
            Dim DataView As DataView = LevelTable.DefaultView
            DataView.Sort = "Name ASC"
            DataView.RowFilter = "Level=" & ddLevelSelect.DropDown.SelectedValue
            lbUsersAssignedToLevel.DataTextField = "Name"
            lbUsersAssignedToLevel.DataValueField = "UserID"
            lbUsersAssignedToLevel.DataSource = DataView
            lbUsersAssignedToLevel.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Scans Rows in table order and returns the first row whose UserID equals the argument, or
    ''' Nothing when no row matches.
    ''' </summary>
    Private Function FindRowByUserID(ByVal UserID As Integer) As DataRow
        Dim iNumRows As Integer
        Dim Table As DataTable = Me.ViewState("TableAssignedLevels")
        For iNumRows = 0 To Table.Rows.Count - 1
            If Table.Rows(iNumRows)("UserID") = UserID Then
                Return Table.Rows(iNumRows)
            End If
        Next
        Return Nothing
    End Function

    'Save the Review Group levels and users for each level
    Private Sub SaveGroupReviewLevels()
        ' Delete Current Group Review Levels and assigned users for the group
        Dim sqlconnectionGetActions As New System.Data.SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmdGetActions As New System.Data.SqlClient.SqlCommand
        With cmdGetActions
            .CommandText = "dbo.[ReviewGroupLevelsClear]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = sqlconnectionGetActions
            .Parameters.Add("@fk_Group", System.Data.SqlDbType.Int, 4)
            .Parameters(0).Value = CInt(ddGroup.DropDown.SelectedValue)
        End With
        Try
            sqlconnectionGetActions.Open()
            'Delete Current Group Review Levels and assigned users for the group
            cmdGetActions.ExecuteNonQuery()
            ' Each procedure takes different parameters, so the collection is cleared and rebuilt.
            ' CommandType stays StoredProcedure across all of them.
            cmdGetActions.Parameters.Clear()
            'Save the group review names and each level
            cmdGetActions.CommandText = "dbo.[ReviewGroupLevelsInsert]"
            cmdGetActions.Parameters.Add("@ReviewLevel", System.Data.SqlDbType.Int, 4)
            cmdGetActions.Parameters.Add("@fk_Group", System.Data.SqlDbType.Int, 4)
            cmdGetActions.Parameters.Add("@LevelName", System.Data.SqlDbType.VarChar, 50)
            ' Loop through the DL items and save names ordered by the current item count which represents the level *********************************

            Dim i As Integer = 1
            ' Reads Text rather than SelectedValue; both hold the number because each item's text
            ' equals its value.
            If ddLevelCount.DropDown.Text <> "0" And ddLevelCount.DropDown.Text <> "" Then
                Dim DLitm As DataListItem
                For Each DLitm In dlLevels.Items
                    Dim tbLevel As JalteNor.ZENMERELTextBox
                    If DLitm.ItemType = ListItemType.AlternatingItem Or DLitm.ItemType = ListItemType.Item Then
                        If DLitm.ItemType = ListItemType.Item Then
                            tbLevel = DLitm.FindControl("tbLevel1")
                        Else
                            tbLevel = DLitm.FindControl("tblevel2")
                        End If
                        ' The level number is the item's position among data items, not its label,
                        ' so names are saved as levels 1..N in list order.
                        cmdGetActions.Parameters(0).Value = i
                        cmdGetActions.Parameters(1).Value = CInt(ddGroup.DropDown.SelectedValue)
                        cmdGetActions.Parameters(2).Value = tbLevel.Text
                        cmdGetActions.ExecuteNonQuery()
                        i += 1
                    End If
                Next DLitm
            End If

            ' In each group review name, link the name to each user assigned to that review level ********************************************************************

            ' clear previous review users
            cmdGetActions.CommandText = "dbo.[ReviewersClear]"
            cmdGetActions.Parameters.Clear()
            cmdGetActions.Parameters.Add("@fk_Group", System.Data.SqlDbType.Int, 4)
            cmdGetActions.Parameters(0).Value = CInt(ddGroup.DropDown.SelectedValue)
            cmdGetActions.ExecuteNonQuery()

            ' start from level 1 and add the user associated with that level
            If ddLevelCount.DropDown.Text <> "0" And ddLevelCount.DropDown.Text <> "" Then
                Dim row As Integer
                cmdGetActions.CommandText = "dbo.[ReviewersInsert]"
                cmdGetActions.Parameters.Clear()
                cmdGetActions.Parameters.Add("@fk_Group", System.Data.SqlDbType.Int, 4)
                cmdGetActions.Parameters.Add("@ReviewLevel", System.Data.SqlDbType.Int, 4)
                cmdGetActions.Parameters.Add("@fk_User", System.Data.SqlDbType.Int, 4)
                Dim TableReviewersForLevel As DataTable = Me.ViewState("TableAssignedLevels")
                ' The loop bound is Rows.Count but rows are read through DefaultView, which puts
                ' inserts in level order. This needs the view to carry no RowFilter in the current
                ' request, or the two counts could differ.
                TableReviewersForLevel.DefaultView.Sort = "Level Asc"
                For row = 0 To TableReviewersForLevel.Rows.Count - 1
                    cmdGetActions.Parameters(0).Value = CInt(ddGroup.DropDown.SelectedValue)
                    cmdGetActions.Parameters(1).Value = TableReviewersForLevel.DefaultView.Item(row)("Level")
                    cmdGetActions.Parameters(2).Value = TableReviewersForLevel.DefaultView.Item(row)("UserID")
                    cmdGetActions.ExecuteNonQuery()
                Next row
            End If

        Catch emySQLException As System.Data.SqlClient.SqlException
            lblError.Text = "ERROR: The review levels for this group could not be saved. Please check the levels and reviewers and save again."
            lblError.Visible = True
        Finally
            If sqlconnectionGetActions.State <> ConnectionState.Closed Then
                sqlconnectionGetActions.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the saved level count and selects it, then builds that many name boxes. It fills the
    ''' boxes and LevelNameArray by position from the saved names, then rebuilds the assignment
    ''' table from the saved reviewers, removing each one from the member list. If no names are
    ''' returned, the user tab is disabled and the assignment table is left unchanged.
    ''' </summary>
    Private Sub LoadGroupReviewLevels()

        Dim sqlconnectionGetActions As New System.Data.SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmdGetActions As New System.Data.SqlClient.SqlCommand
        With cmdGetActions
            .CommandText = "dbo.[ReviewGroupLevelCount]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = sqlconnectionGetActions
            .Parameters.Add("@fk_Group", System.Data.SqlDbType.Int, 4)
            .Parameters(0).Value = ddGroup.DropDown.SelectedValue
        End With
        Try
            ' get the total number of levels for the selected group
            sqlconnectionGetActions.Open()
            ' The count is assigned as SelectedValue, so it must be one of the 0–10 items that
            ' Page_Load binds before this call.
            Dim TotalLevels As Integer = CInt(cmdGetActions.ExecuteScalar)
            'Select the correct number of levels and build the level table dataset
            ddLevelCount.DropDown.SelectedValue = TotalLevels
            ' BuildLevelTable runs before LevelNameArray is replaced, so the boxes may first show
            ' older names. The loop below overwrites them with this group's saved names.
            BuildLevelTable()

            'load previously saved review levels and names
            cmdGetActions.Parameters.Clear()
            cmdGetActions.CommandText = "dbo.[ReviewGroupLevelsGet]"
            cmdGetActions.Parameters.Add("@fk_Group", System.Data.SqlDbType.Int, 4)
            cmdGetActions.Parameters(0).Value = ddGroup.DropDown.SelectedValue
            Dim TableLevelNamesNumbers As New DataSet()
            Dim GetLevelNames As New SqlClient.SqlDataAdapter(cmdGetActions)
            GetLevelNames.Fill(TableLevelNamesNumbers)
            Dim TableLevelNames As DataTable = TableLevelNamesNumbers.Tables(0)
            Dim i As Integer
            Dim tbLevel As JalteNor.ZENMERELTextBox
            Dim LevelNameArrayList As New ArrayList
            If TableLevelNames.Rows.Count > 0 Then

                ' load and display the names of the review levels 
                Dim DLitm As DataListItem

                For Each DLitm In dlLevels.Items
                    If DLitm.ItemType = ListItemType.AlternatingItem Or DLitm.ItemType = ListItemType.Item Then
                        If DLitm.ItemType = ListItemType.AlternatingItem Then
                            tbLevel = DLitm.FindControl("tbLevel2")
                        Else
                            tbLevel = DLitm.FindControl("tbLevel1")
                        End If
                        ' Pairs the i-th returned row with the i-th level box, which assumes the
                        ' rows come back in level order with at least one per box.
                        LevelNameArrayList.Add(TableLevelNames.Rows(i)("LevelName"))
                        tbLevel.Text = Trim(TableLevelNames.Rows(i)("LevelName"))
                        i += 1
                    End If
                Next DLitm

                'Add the level names to the viewstate
                ViewState.Add("LevelNameArray", LevelNameArrayList)

                'Enable the Assign users tab if there are review Levelsfor this group
                Tabstrip1.Tabs(1).Enabled = True


                ' Load levels and users assigned

                cmdGetActions.Parameters.Clear()
                cmdGetActions.CommandText = "dbo.[ReviewersGet]"
                cmdGetActions.Parameters.Add("@fk_Group", System.Data.SqlDbType.Int, 4)
                cmdGetActions.Parameters(0).Value = ddGroup.DropDown.SelectedValue


                ' The reader stays open through the loop. LoadUserofGroup, if it runs, opens its
                ' own separate connection.
                Dim dtrGetActions As System.Data.SqlClient.SqlDataReader = cmdGetActions.ExecuteReader

                Dim LevelTable As DataTable = Me.ViewState("TableAssignedLevels")
                Dim DRNewAssinedLevel As DataRow
                ' clear the data table
                LevelTable.Rows.Clear()

                ' fill the review levelNames&num table
                Dim HighestLevel As Integer
                While dtrGetActions.Read
                    DRNewAssinedLevel = LevelTable.NewRow
                    DRNewAssinedLevel("Level") = dtrGetActions("ReviewLevel")
                    DRNewAssinedLevel("Userid") = dtrGetActions("fk_User")
                    DRNewAssinedLevel("Name") = dtrGetActions("Name")
                    LevelTable.Rows.Add(DRNewAssinedLevel)
                    'remove user from group users list
                    'if lbgroupusers has not been loaded yet then load it.

                    If lbGroupUsers.Items.Count = 0 Then
                        ' Loads the member list on first need, so there is something to remove
                        ' reviewers from.
                        LoadUserofGroup()
                    End If
                    'Remove the user from the assign users list if they were assigned to delete from the list
                    lbGroupUsers.Items.Remove(New ListItem(dtrGetActions("Name"), dtrGetActions("fk_User")))

                    ' Tracks the highest level seen. With reviewers at levels 1 and 3,
                    ' HighestLevel is 3, and the selector gets three items.
                    If dtrGetActions("ReviewLevel") > HighestLevel Then
                        HighestLevel = dtrGetActions("ReviewLevel")
                    End If
                End While

                'Databind the Level Names and Load the Listboxes
                ddLevelSelect.DropDown.Items.Clear()
                For i = 1 To HighestLevel
                    ' Items are labelled "Level n  -  " without names; SnagDLLevelText rebuilds
                    ' them with names when the Assign Users tab opens.
                    ddLevelSelect.DropDown.Items.Add(New Telerik.WebControls.RadComboBoxItem("Level " & i & "  -  ", i))
                Next
                Me.ViewState("TableAssignedLevels") = LevelTable

                ' Starts on level 1 and shows its users.
                ddLevelSelect.DropDown.SelectedValue = "1"
                DataBindLevelUsers()
            Else
                'if there are no levels yet then disable the assign users tab
                Tabstrip1.Tabs(1).Enabled = False

            End If

        Finally
            If sqlconnectionGetActions.State <> ConnectionState.Closed Then
                sqlconnectionGetActions.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Copies the current text of each level box into LevelNameArray in list order. It then
    ''' rebuilds ddLevelSelect as "Level n  -  name" with value n and tries to keep the level that
    ''' was selected. An ArrayList already in ViewState is cleared and reused.
    ''' </summary>
    Private Sub SnagDLLevelText()
        Dim LevelNames As ArrayList = Me.ViewState("LevelNameArray")


        If LevelNames Is Nothing Then
            LevelNames = New ArrayList
        End If
        LevelNames.Clear()
        Dim DLitm As DataListItem
        Dim tbLevel As JalteNor.ZENMERELTextBox
        Dim i As Integer
        For Each DLitm In dlLevels.Items
            If DLitm.ItemType = ListItemType.AlternatingItem Or DLitm.ItemType = ListItemType.Item Then
                If DLitm.ItemType = ListItemType.AlternatingItem Then
                    tbLevel = DLitm.FindControl("tbLevel2")
                Else
                    tbLevel = DLitm.FindControl("tbLevel1")
                End If
                LevelNames.Add(tbLevel.Text)
                If ddLevelCount.DropDown.SelectedValue = "0" Then
                    ' Clearing after each add leaves the list empty when the count is "0", so the
                    ' selector ends up with no items.
                    LevelNames.Clear()
                End If
                i += 1
            End If
        Next DLitm

        'Databind the Level Select
        Dim LevelSelect As String = ddLevelSelect.DropDown.SelectedValue
        ddLevelSelect.DropDown.Items.Clear()
        For i = 1 To LevelNames.Count
            ddLevelSelect.DropDown.Items.Add(New Telerik.WebControls.RadComboBoxItem("Level " & i & "  -  " & LevelNames.Item(i - 1), i))
        Next i
        If LevelNames.Count > 0 Then
            ' reselect the previously selected review level before the postback
            If LevelSelect <> "" Then
                ' A previous choice beyond the new item count is not reapplied. For example, level
                ' 4 selected with only 2 levels leaves the selector's own default.
                If CInt(LevelSelect) > ddLevelSelect.DropDown.Items.Count Then
                    LevelSelect = ddLevelSelect.DropDown.Items.Count
                Else
                    ddLevelSelect.DropDown.SelectedValue = LevelSelect
                End If
            End If
        End If

        ' Stores the names so that BuildLevelTable can refill the boxes by position on a later
        ' rebuild.
        Me.ViewState("LevelNameArray") = LevelNames
    End Sub

End Class
