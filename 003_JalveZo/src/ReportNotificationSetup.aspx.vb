Imports System
Imports System.Convert
Imports PeterBlum.PetersDatePackage
Imports Telerik.WebControls
Imports System.Web.UI.WebControls

Imports System.Data
Imports System.Data.SqlClient

Partial Public Class ReportNotificationSetup
    Inherits BasePage

    ''' <summary>
    ''' Overrides the base page's PreInit handler with an empty body; because MyBase is never
    ''' called, none of BasePage's PreInit logic runs for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' On the first request this builds the incident tree and fills both drop-downs with fixed
    ''' values. It binds the group's users and existing rules, and creates the empty
    ''' IncidentsDataTable in ViewState that later handlers read and change. On every request it
    ''' then switches between the email box and the user list to match the notification type.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'PeterBlum
        Globals.Page.Licensing = "YOUR-LICENSE-KEY"

        ' Tells the browser not to cache the page, so a fresh copy is requested each time.
        Response.CacheControl = "no-cache"
        ' Everything in this block runs only on the first request; groupid and IncidentsDataTable
        ' are kept in ViewState so they survive the postbacks that follow.
        If Not IsPostBack Then
            'Set RadTreeView Style
            RadTreeView2.SkinsPath = "~/App_Themes/" & ThemeName & "/Skins/" & Session("skinname") & "/Tree"

            '*** store viewstate values
            Me.ViewState.Add("groupid", Request.Params("groupid"))

            ' Binds the whole incident-type tree in one query; the arguments do not change which
            ' rows are loaded.
            LoadAllNodes(0, False)
            ' Names the client-side script function that runs after a tree node is clicked.
            RadTreeView2.AfterClientClick = "GetClientSelectedNodeValue"


            ' Values 0, 1 and 2 are what btnSave_Click stores as @ConditionType and what
            ' CheckRuleExists sends when it looks for existing rules.
            ddConditions.Items.Add(New ListItem("Case is not submitted", 0))
            ddConditions.Items.Add(New ListItem("Investigation is not Started", 1))
            ddConditions.Items.Add(New ListItem("Investigation is not Completed", 2))

            ' Value 0 means email and 1 means internal message; btnSave_Click turns these into the
            ' bit parameter with Convert.ToBoolean (0 gives False, 1 gives True).
            ddNotificationType.Items.Add(New ListItem("E-mail", 0))
            ddNotificationType.Items.Add(New ListItem("Internal Message Notification", 1))

            ' The user list must be bound before btnEdit_Click can select saved users by their
            ' pk_User value.
            BindUsersListBox()
            BindGrid()

            ' The three columns are the incident type key, the node's full path shown in the grid,
            ' and a "1"/"0" flag that gvIncidents_RowBound uses to paint the row red.
            If (Me.ViewState("IncidentsDataTable") Is Nothing) Then
                Dim aDataTable As New DataTable
                aDataTable.TableName = "IncidentsDataTable"
                aDataTable.Columns.Add(New DataColumn("pk_IncidentType", GetType(Integer)))
                aDataTable.Columns.Add(New DataColumn("IncidentType", GetType(String)))
                aDataTable.Columns.Add(New DataColumn("RuleExists", GetType(String)))
                Me.ViewState.Add("IncidentsDataTable", aDataTable)
            End If
        End If

        ' Runs on postbacks too, so the correct input control stays visible after any event;
        ' several handlers repeat this check after they change the selection.
        If ddNotificationType.SelectedValue = "0" Then
            lblEmail.Text = "Enter Email Id"
            txtEmails.Visible = True
            lbUsers.Visible = False
        Else
            lblEmail.Text = "Select Users"
            txtEmails.Visible = False
            lbUsers.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the users of the group held in ViewState("groupid") into lbUsers, showing firstname
    ''' and using pk_User as the value, then selects the first item.
    ''' </summary>
    Private Sub BindUsersListBox()
        ' Create Instance of Connection and Command Object
        Dim myCommand As New SqlCommand
        Dim myConnection As New SqlConnection
        myConnection.ConnectionString = Application("SQLConnectionString")
        myCommand.CommandText = "dbo.GetUsersByGroup"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = myConnection

        'Add Parameters
        myCommand.Parameters.Add(New SqlParameter("@groupid", SqlDbType.Int, 4))

        'Set Parameters
        myCommand.Parameters(0).Value = Me.ViewState("groupid")

        ' The connection is opened before Fill; Fill leaves a connection that was already open
        ' still open, so the Finally block has to close it.
        myConnection.Open()
        Dim myDataTable As New DataTable("DataTable")
        Dim myDapter As New SqlDataAdapter(myCommand)
        Try
        myDapter.Fill(myDataTable)

        ' Binding to Nothing first empties the old items before the new table is bound.
        lbUsers.DataSource = Nothing
        lbUsers.DataBind()

        lbUsers.DataSource = myDataTable
        lbUsers.DataTextField = "firstname"
        lbUsers.DataValueField = "pk_User"
        lbUsers.DataBind()
        lbUsers.SelectedIndex = 0

        Finally
        ' Close Connection
        myConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads every IncidentType row with a single call to TreeLoadAllNodes and lets RadTreeView2
    ''' build the hierarchy from the flat rows.
    ''' </summary>
    Private Sub LoadAllNodes(ByVal aParentId As Integer, ByVal UseTopLevel As Boolean)
        Dim conn As SqlConnection
        Dim cmd As SqlCommand
        Dim adapter As SqlDataAdapter
        Dim NextTable As DataTable
        Dim TableName As String = "IncidentType"

        ' No explicit Open here: when Fill is given a closed connection, it opens the connection
        ' and closes it again itself.
        conn = New SqlConnection(Page.Application("SQLConnectionString"))
        cmd = New SqlCommand
        NextTable = New DataTable("TreeTable")

        If aParentId <= 0 Then
            aParentId = 1
        End If

        ' Each row is placed under the row whose pk_IncidentType equals its ParentID. Node values
        ' are the keys, which FindNodeByValue depends on in btnEdit_Click and
        ' btnAddIncidents_Click.
        RadTreeView2.DataFieldParentID = "ParentID"
        RadTreeView2.DataFieldID = "pk_IncidentType"
        RadTreeView2.DataValueField = "pk_IncidentType"
        RadTreeView2.DataTextField = "IncidentType"

        With cmd
            .Connection = conn
            .CommandText = "dbo.[TreeLoadAllNodes]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters(0).Value = TableName

            adapter = New SqlDataAdapter(cmd)
            adapter.Fill(NextTable)

            RadTreeView2.DataSource = NextTable
            RadTreeView2.DataBind()
        End With
    End Sub

    Private Sub LoadChildNodes(ByVal Anode As RadTreeNode)
        Dim conn As SqlConnection
        Dim cmd As SqlCommand
        Dim adapter As SqlDataAdapter
        Dim NextTable As DataTable
        Dim TableName As String = "IncidentType"
        Dim mynode As RadTreeNode
        Dim Row As DataRow
        Dim lblcode As Label
        Dim lbldes As Label

        conn = New SqlConnection(Page.Application("SQLConnectionString"))
        cmd = New SqlCommand
        NextTable = New DataTable("TreeTable")

        With cmd
            .Connection = conn
            .CommandText = "dbo.[TreeLoadRootNodes]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentID", SqlDbType.Int, 4)
            .Parameters.Add("@UseTopLevel", SqlDbType.Bit, 1)

            .Parameters(0).Value = TableName
            .Parameters(1).Value = Anode.Value
            .Parameters(2).Value = False

            adapter = New SqlDataAdapter(cmd)
            adapter.Fill(NextTable)

            ' Clearing first stops a repeated expansion from adding the same children twice.
            Anode.Nodes.Clear()

            For Each Row In NextTable.Rows
                mynode = New RadTreeNode
                mynode.Text = CType(Row(TableName), String)
                mynode.Value = (CType(Row("pk_" & TableName), Integer)).ToString
                mynode.Category = "Child"
                mynode.PostBack = True
                ' Only rows reporting HasChildren > 0 get server-callback expansion; leaf nodes
                ' keep the default expand mode.
                If CType(Row("HasChildren"), Integer) > 0 Then
                    mynode.ExpandMode = ExpandMode.ServerSideCallBack
                End If
                Anode.Nodes.Add(mynode)

                ' Looks up the labels in the node's template; Label3 is written only when Label2
                ' is found.
                lblcode = mynode.FindControl("Label2")
                lbldes = mynode.FindControl("Label3")

                If Not lblcode Is Nothing Then
                    lblcode.Text = mynode.Text
                    ' A DBNull abbreviation shows as empty text.
                    If Row("abbreviation") IsNot System.DBNull.Value Then
                        lbldes.Text = CStr(Row("abbreviation"))

                    Else
                        lbldes.Text = ""
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Saves a rule in several steps. It inserts the setup with empty rule text and reads back the
    ''' new key, then adds one link row per incident in gvIncidents and, for internal messages, one
    ''' per selected user. It then writes the readable rule sentence and incident list. In update
    ''' mode it deletes the old rule last, so an edited rule is stored under a new key.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim NumDays As Integer
        Dim incidentSetupPkID As Integer
        Dim incidentsList As String = ""
        Dim Users As String = ""
        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))
        ' With no incidents in the grid, nothing is saved and only the error label is shown.
        If gvIncidents.Rows.Count > 0 Then
            Try
                lblErrorMsg.Visible = False
                'Save to the database
                Dim btnSave As Button = DirectCast(sender, Button)
                ' The button reads "Update" only after btnEdit_Click has switched the page into
                ' edit mode.
                Dim buttonText As String = btnSave.Text
                Dim row As Integer

                'Insert InctdentSetup
                cmd.CommandText = "dbo.InsertIncidentSetup"
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = conn

                ' Values are assigned by position below, so this order has to match the .Item
                ' indexes.
                cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 16))
                cmd.Parameters.Add(New SqlParameter("@Emails", SqlDbType.VarChar, 4000))
                cmd.Parameters.Add(New SqlParameter("@ConditionType", SqlDbType.Int, 4))
                cmd.Parameters.Add(New SqlParameter("@NumberofDays", SqlDbType.Int, 4))
                cmd.Parameters.Add(New SqlParameter("@NotificationType", SqlDbType.Bit))
                cmd.Parameters.Add(New SqlParameter("@IsInactive", SqlDbType.Bit))
                cmd.Parameters.Add(New SqlParameter("@RuleStatement", SqlDbType.VarChar, 4000))
                cmd.Parameters.Add(New SqlParameter("@IncidentsList", SqlDbType.VarChar, 4000))

                With cmd.Parameters
                    .Item(0).Value = Int32.Parse(ViewState("groupid"))
                    .Item(1).Value = txtEmails.Text.ToLower
                    .Item(2).Value = Int32.Parse(ddConditions.SelectedValue)
                    ' When txtDays.Text is String.Empty, NumDays becomes Int32.MaxValue
                    ' (2147483647), which is stored and also printed in the rule sentence; any
                    ' other non-numeric text makes Int32.Parse throw.
                    If txtDays.Text IsNot String.Empty Then
                        NumDays = Int32.Parse(txtDays.Text)
                    Else
                        NumDays = Int32.MaxValue
                    End If
                    .Item(3).Value = NumDays
                    .Item(4).Value = Convert.ToBoolean(Int32.Parse(ddNotificationType.SelectedValue))
                    .Item(5).Value = False
                    ' These are empty placeholders; UpdateIncidentSetup fills them once the
                    ' incident and user lists have been built below.
                    .Item(6).Value = ""
                    .Item(7).Value = ""
                End With

                conn.Open()
                ' The first column of the first result row is taken as the new setup key; if the
                ' procedure returns nothing or DBNull, the key stays 0 and the link inserts below
                ' use 0.
                Dim aggregateByResult As Object = cmd.ExecuteScalar()
                If (Not aggregateByResult Is System.DBNull.Value And Not IsNothing(aggregateByResult)) Then
                    incidentSetupPkID = CInt(aggregateByResult)
                End If

                'Insert into intdentSetupIncidents
                cmd = New SqlCommand
                cmd.CommandText = "dbo.InsertIncidentSetupIncidents"
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = conn

                cmd.Parameters.Add(New SqlParameter("@fk_IncidentSetup", SqlDbType.Int, 4))
                cmd.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))

                ' Inserts one link per grid row and builds a readable list at the same time: rows
                ' Fall, Burn and Cut give "Fall, Burn and Cut", and a single row gives just its
                ' name.
                For row = 0 To gvIncidents.Rows.Count - 1
                    If (incidentsList Is String.Empty) Then
                        incidentsList = gvIncidents.Rows(row).Cells(1).Text
                    ElseIf (row = gvIncidents.Rows.Count - 1) Then
                        incidentsList = incidentsList + " and " + gvIncidents.Rows(row).Cells(1).Text
                    Else
                        incidentsList = incidentsList + ", " + gvIncidents.Rows(row).Cells(1).Text
                    End If

                    With cmd.Parameters
                        .Item(0).Value = incidentSetupPkID
                        ' The key comes from DataKeys, so gvIncidents must declare pk_IncidentType
                        ' among its data keys.
                        .Item(1).Value = Int32.Parse(gvIncidents.DataKeys(gvIncidents.Rows(row).RowIndex).Item("pk_IncidentType").ToString)
                    End With
                    cmd.ExecuteNonQuery()
                Next

                'Insert into IncidentSetupInternalMessageUsers
                If ddNotificationType.SelectedValue = "1" Then
                    cmd = New SqlCommand
                    cmd.CommandText = "dbo.InsertIncidentSetupInternalMsgUsers"
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Connection = conn

                    cmd.Parameters.Add(New SqlParameter("@fk_IncidentSetup", SqlDbType.Int, 4))
                    cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))

                    Dim lbCount As Integer
                    ' The first pass finds the last selected index so the second pass can join
                    ' with " and " before it, e.g. selected Ann, Bob and Cy give "Ann, Bob and
                    ' Cy".
                    Dim lastSelected As Integer = -1
                    For lbCount = 0 To lbUsers.Items.Count - 1
                        If lbUsers.Items(lbCount).Selected Then lastSelected = lbCount
                    Next
                    For lbCount = 0 To lbUsers.Items.Count - 1
                        If lbUsers.Items(lbCount).Selected Then
                            If (Users Is String.Empty) Then
                                Users = lbUsers.Items(lbCount).Text
                            ElseIf (lbCount = lastSelected) Then
                                Users = Users + " and " + lbUsers.Items(lbCount).Text
                            Else
                                Users = Users + ", " + lbUsers.Items(lbCount).Text
                            End If

                            With cmd.Parameters
                                .Item(0).Value = incidentSetupPkID
                                .Item(1).Value = Int32.Parse(lbUsers.Items(lbCount).Value)
                            End With
                            cmd.ExecuteNonQuery()
                        End If
                    Next
                End If

                'Update IncidentSetup to include RuleStatement
                cmd = New SqlCommand
                cmd.CommandText = "dbo.UpdateIncidentSetup"
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = conn

                cmd.Parameters.Add(New SqlParameter("@pk_IncidentSetup", SqlDbType.Int, 4))
                cmd.Parameters.Add(New SqlParameter("@RuleStatement", SqlDbType.VarChar, 4000))
                cmd.Parameters.Add(New SqlParameter("@IncidentsList", SqlDbType.VarChar, 4000))

                With cmd.Parameters
                    .Item(0).Value = incidentSetupPkID
                    If (ddNotificationType.SelectedValue = "0") Then
                        ' For email rules the sentence reads "If <incidents> <condition> within
                        ' <days> number of days E-mail : " followed by the trimmed email text. The
                        ' addresses were saved lowercased above, but the sentence keeps their
                        ' original case.
                        .Item(1).Value = "If " + incidentsList + " " + ddConditions.SelectedItem.Text + " within " + NumDays.ToString + " number of days " + ddNotificationType.SelectedItem.Text + " : " + txtEmails.Text.Trim
                    Else
                        .Item(1).Value = "If " + incidentsList + " " + ddConditions.SelectedItem.Text + " within " + NumDays.ToString + " number of days " + ddNotificationType.SelectedItem.Text + " should be made to : " + Users
                    End If
                    .Item(2).Value = incidentsList
                End With
                cmd.ExecuteNonQuery()

                ' Runs only after the new rule is fully written, so if an earlier step throws, the
                ' old rule is left in place.
                If (buttonText = "Update") Then
                    DeleteRule(ToInt32(hfRulePkID.Value))
                    hfRulePkID.Value = String.Empty
                    btnSave.Text = "Save"
                    btnCancel.Visible = False
                End If

                ' After saving, the form is reset; BindUsersListBox selects the first user again.
                conn.Close()
                txtEmails.Text = ""
                txtDays.Text = ""
                ddConditions.SelectedIndex = 0
                ddNotificationType.SelectedIndex = 0

                BindUsersListBox()

                'Reset the Incidents gridview
                Dim aDataTable As New DataTable
                aDataTable.TableName = "IncidentsDataTable"
                aDataTable.Columns.Add(New DataColumn("pk_IncidentType", GetType(Integer)))
                aDataTable.Columns.Add(New DataColumn("IncidentType", GetType(String)))
                aDataTable.Columns.Add(New DataColumn("RuleExists", GetType(String)))
                Me.ViewState.Add("IncidentsDataTable", aDataTable)
                BindIncidentsGrid()

                BindGrid()
                ' The grid was just rebound to an empty table, so this hides the delete button.
                If (gvIncidents.Rows.Count = 0) Then
                    btnDeleteIncidents.Visible = False
                End If
            Finally
                ' Closes the connection whenever an exception leaves the block early; the
                ' exception still goes to the caller.
                If (conn.State = Data.ConnectionState.Open) Then
                    conn.Close()
                End If
            End Try
        Else
            lblErrorMsg.Visible = True
        End If

        ' Repeated here because the notification type was reset to 0 after a successful save.
        If ddNotificationType.SelectedValue = "0" Then
            lblEmail.Text = "Enter Email Id"
            txtEmails.Visible = True
            lbUsers.Visible = False
        Else
            lblEmail.Text = "Select Users"
            txtEmails.Visible = False
            lbUsers.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Loads every saved setup for the current group into gvMailNotification; it is called again
    ''' after saves, deletes and page changes.
    ''' </summary>
    Private Sub BindGrid()
        ' Create Instance of Connection and Command Object
        Dim myCommand As New SqlCommand
        Dim myConnection As New SqlConnection
        myConnection.ConnectionString = Application("SQLConnectionString")
        myCommand.CommandText = "dbo.GetAllIncidentSetups"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = myConnection

        'Add Parameters
        myCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))

        'Set Parameters
        myCommand.Parameters(0).Value = ViewState("groupid")

        myConnection.Open()
        Dim myDataTable As New DataTable("DataTable")
        Dim myDapter As New SqlDataAdapter(myCommand)
        Try
        myDapter.Fill(myDataTable)
        gvMailNotification.DataSource = myDataTable
        gvMailNotification.DataBind()

        Finally
        ' Close Connection
        myConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the clicked row's pk_IncidentSetup from DataKeys (the variable holds that key, not a
    ''' row index), deletes the rule and rebinds the list. It then calls btnCancel_Click so any edit
    ''' in progress is dropped and the form is cleared.
    ''' </summary>
    Protected Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Try
            ' reference the Button control
            Dim buttonDelete As ImageButton = TryCast(sender, ImageButton)
            ' reference the GridViewRow using NamingContainer
            Dim row As GridViewRow = TryCast(buttonDelete.NamingContainer, GridViewRow)
            ' get the rowindex of the row
            Dim rowIndex As Integer = Int32.Parse(gvMailNotification.DataKeys(row.RowIndex).Item("pk_IncidentSetup").ToString)

            DeleteRule(rowIndex)
            BindGrid()
            If ddNotificationType.SelectedValue = "0" Then
                lblEmail.Text = "Enter Email Id"
                txtEmails.Visible = True
                lbUsers.Visible = False
            Else
                lblEmail.Text = "Select Users"
                txtEmails.Visible = False
                lbUsers.Visible = True
            End If

            ' ImageClickEventArgs is passed on as the plain EventArgs that btnCancel_Click
            ' expects.
            Me.btnCancel_Click(sender, e)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Switches the page to update mode and keeps the rule key in hfRulePkID for btnSave_Click. It
    ''' then fills the condition, days, notification type, incidents and recipients from the stored
    ''' rule.
    ''' </summary>
    Protected Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Try
            btnSave.Text = "Update"
            btnCancel.Visible = True
            ' reference the Button control
            Dim buttonEdit As ImageButton = TryCast(sender, ImageButton)
            ' reference the GridViewRow using NamingContainer
            Dim row As GridViewRow = TryCast(buttonEdit.NamingContainer, GridViewRow)
            ' get the rowindex of the row
            Dim rowIndex As Integer = Int32.Parse(gvMailNotification.DataKeys(row.RowIndex).Item("pk_IncidentSetup").ToString)
            hfRulePkID.Value = rowIndex
            Dim aRow As DataTable
            Dim IncidentsDT As DataTable

            aRow = GetRule(rowIndex)
            If aRow.Rows.Count > 0 Then
                Dim incidentsList As String
                ' SelectedValue must match one of the fixed values 0 to 2 added in Page_Load.
                ddConditions.SelectedValue = aRow.Rows(0).Item("ConditionType")
                txtDays.Text = aRow.Rows(0).Item("NumberOfDays")
                ' Converts the stored bit to 0 or 1 to match the drop-down values.
                ddNotificationType.SelectedValue = ToInt32(aRow.Rows(0).Item("NotificationType"))
                'Populate IncidentsDataTable
                If (aRow.Rows(0).Item("IncidentList").ToString.Length > 0) Then
                    incidentsList = aRow.Rows(0).Item("IncidentList").ToString
                    Dim aArray = New ArrayList
                    ' IncidentList is read as comma-separated keys, e.g. "3,7" gives keys 3 and 7;
                    ' each key must exist as a node in RadTreeView2, because the found node's
                    ' Value and FullPath are read directly.
                    aArray.AddRange(incidentsList.Split(","))

                    IncidentsDT = Me.ViewState("IncidentsDataTable")
                    ' Empties the shared ViewState table in place before refilling it with the
                    ' rule's incidents.
                    IncidentsDT.Clear()

                    Dim i As Integer
                    For i = 0 To aArray.Count - 1
                        Dim incidenttypeText As String
                        incidenttypeText = aArray.Item(i).ToString
                        Dim pk_IncidentType As Integer = Int32.Parse(incidenttypeText)
                        Dim IncidentsRow As DataRow
                        Dim foundNode As RadTreeNode = RadTreeView2.FindNodeByValue(pk_IncidentType)
                        IncidentsRow = IncidentsDT.NewRow
                        IncidentsRow(0) = foundNode.Value
                        IncidentsRow(1) = foundNode.FullPath
                        ' Every loaded incident is flagged "1", so gvIncidents_RowBound shows it
                        ' red.
                        IncidentsRow(2) = 1
                        IncidentsDT.Rows.Add(IncidentsRow)
                    Next
                    gvIncidents.DataSource = IncidentsDT
                    gvIncidents.DataBind()
                    Me.ViewState.Add("IncidentsDataTable", IncidentsDT)
                    gvIncidents.Visible = True
                    If (IncidentsDT.Rows.Count > 0) Then
                        btnDeleteIncidents.Visible = True
                    End If
                End If
                ' The string SelectedValue is compared to the number 0 through VB's implicit
                ' conversion.
                If (ddNotificationType.SelectedValue = 0) Then
                    txtEmails.Text = aRow.Rows(0).Item("Emails")

                    txtEmails.Visible = True
                    lbUsers.Visible = False
                Else
                    ' UserList holds comma-separated pk_User values; each is trimmed, and values
                    ' not present in lbUsers are skipped.
                    Dim Users As String = aRow.Rows(0).Item("UserList").ToString
                    Dim Uarray = New ArrayList
                    Uarray.AddRange(Users.Split(","))

                    ' Removes the default first-user selection so that only the saved users end up
                    ' selected.
                    lbUsers.ClearSelection()

                    Dim x As Integer
                    For x = 0 To Uarray.Count - 1
                        Dim lbitem As ListItem = lbUsers.Items.FindByValue(Uarray.Item(x).ToString.Trim)
                        If (Not lbitem Is Nothing) Then
                            lbitem.Selected = True
                        End If

                    Next

                    txtEmails.Visible = False
                    lbUsers.Visible = True
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the rows GetIncidentSetup gives for one setup key; an empty table is returned when
    ''' none match, and btnEdit_Click checks for that.
    ''' </summary>
    Private Function GetRule(ByVal pk_IncidentSetup As Integer) As DataTable
        ' Create Instance of Connection and Command Object
        Dim myCommand As New SqlCommand
        Dim myConnection As New SqlConnection
        myConnection.ConnectionString = Application("SQLConnectionString")
        myCommand.CommandText = "dbo.GetIncidentSetup"

        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = myConnection

        'Add Parameters
        myCommand.Parameters.Add(New SqlParameter("@pk_IncidentSetup", SqlDbType.Int, 4))


        'Set Parameters
        myCommand.Parameters(0).Value = pk_IncidentSetup

        myConnection.Open()
        Dim myDataTable As New DataTable("DataTable")
        Dim myDapter As New SqlDataAdapter(myCommand)
        Try
        myDapter.Fill(myDataTable)
        Finally
        ' Close Connection
        myConnection.Close()
        End Try

        Return myDataTable
    End Function

    ''' <summary>
    ''' Runs DeleteIncidentSetup for one key; btnDelete_Click calls it, and btnSave_Click also calls
    ''' it to remove the old rule after an update.
    ''' </summary>
    Private Sub DeleteRule(ByVal pk_IncidentSetup As Integer)
        ' Create Instance of Connection and Command Object
        Dim myCommand As New SqlCommand
        Dim myConnection As New SqlConnection
        myConnection.ConnectionString = Application("SQLConnectionString")
        myCommand.CommandText = "dbo.DeleteIncidentSetup"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = myConnection

        'Add Parameters
        myCommand.Parameters.Add(New SqlParameter("@pk_IncidentSetup", SqlDbType.Int, 4))

        'Set Parameters
        myCommand.Parameters(0).Value = pk_IncidentSetup

        myConnection.Open()
        Try
        myCommand.ExecuteNonQuery()
        Finally
        ' Close Connection
        myConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' PageIndexChanging sets the new index first; rebinding here shows the rows of that page.
    ''' </summary>
    Protected Sub gvMailNotification_PageIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMailNotification.PageIndexChanged
        BindGrid()
    End Sub


    ''' <summary>
    ''' Stores the requested page so the rebind in PageIndexChanged uses it.
    ''' </summary>
    Protected Sub gvMailNotification_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gvMailNotification.PageIndexChanging
        gvMailNotification.PageIndex = e.NewPageIndex
    End Sub


    ''' <summary>
    ''' Shows the current ViewState incident table in gvIncidents.
    ''' </summary>
    Private Sub BindIncidentsGrid()
        Dim aDT As DataTable = Me.ViewState("IncidentsDataTable")
        gvIncidents.DataSource = aDT
        gvIncidents.DataBind()
    End Sub

    ''' <summary>
    ''' Paints the path cell red with white text when the row's RuleExists flag is "1", that is,
    ''' when an existing setup already links that incident type for the chosen condition.
    ''' </summary>
    Protected Sub gvIncidents_RowBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvIncidents.RowDataBound
        If (e.Row.RowType = DataControlRowType.DataRow) Then
            Dim dvIncidents As DataRowView
            dvIncidents = CType(e.Row.DataItem, DataRowView)
            If (dvIncidents.Item(2).ToString = "1") Then
                e.Row.Cells(1).BackColor = System.Drawing.Color.Red
                e.Row.Cells(1).ForeColor = System.Drawing.Color.White
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the hidden field holds a node key, adds that node and all its descendants to the
    ''' incident table and shows the grid. The key must match a tree node, since UpdateAllChildren
    ''' reads the node's children directly.
    ''' </summary>
    Protected Sub btnAddIncidents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddIncidents.Click

        If hdnNodeValue.Value IsNot String.Empty Then
            Dim pk_Node As Integer = Int32.Parse(hdnNodeValue.Value)
            Dim aNode As RadTreeNode = RadTreeView2.FindNodeByValue(pk_Node)
            'Check if it has Children. If it does the check to see if it has rules
            UpdateAllChildren(aNode)
            Dim aDT As DataTable = Me.ViewState("IncidentsDataTable")
            gvIncidents.DataSource = aDT
            gvIncidents.DataBind()

            gvIncidents.Visible = True
            btnDeleteIncidents.Visible = True

        End If

        If ddNotificationType.SelectedValue = "0" Then
            lblEmail.Text = "Enter Email Id"
            txtEmails.Visible = True
            lbUsers.Visible = False
        Else
            lblEmail.Text = "Select Users"
            txtEmails.Visible = False
            lbUsers.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Removes the checked rows from the ViewState table. Each removal shifts later table rows down
    ''' by one, so aIndex adjusts the position: with grid rows 1 and 3 checked, table rows 1 and
    ''' then 2 are removed. This depends on grid rows being in the same order as table rows.
    ''' </summary>
    Protected Sub btnDeleteIncidents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteIncidents.Click
        Try
            Dim aDT As DataTable = Me.ViewState("IncidentsDataTable")
            Dim aIndex As Integer = 0
            For Each gvRowValue As GridViewRow In gvIncidents.Rows
                Dim chkBox As CheckBox = CType(gvRowValue.FindControl("chkIncident"), CheckBox)
                If chkBox.Checked Then
                    aDT.Rows.RemoveAt(gvRowValue.RowIndex - aIndex)
                    aIndex = aIndex + 1
                End If
            Next
            Me.ViewState("IncidentsDataTable") = aDT

            gvIncidents.DataSource = aDT
            gvIncidents.DataBind()
            If (aDT.Rows.Count = 0) Then
                btnDeleteIncidents.Visible = False
            End If
            If ddNotificationType.SelectedValue = "0" Then
                lblEmail.Text = "Enter Email Id"
                txtEmails.Visible = True
                lbUsers.Visible = False
            Else
                lblEmail.Text = "Select Users"
                txtEmails.Visible = False
                lbUsers.Visible = True
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Adds a node and its whole subtree to the incident table, children first. For a node P with
    ''' children C1 and C2, the order is C1's subtree, then C2's, then P. Keys already in the table
    ''' are skipped, and each new row's RuleExists flag is computed for the current condition.
    ''' </summary>
    Private Sub UpdateAllChildren(ByVal node As RadTreeNode)

        For Each childNode As RadTreeNode In node.Nodes
            UpdateAllChildren(childNode)
        Next

        Dim aDT As DataTable = Me.ViewState("IncidentsDataTable")
        Dim aRow As DataRow
        aRow = aDT.NewRow
        ' The node's string value is converted to the table's Integer column when the row is
        ' filled.
        aRow.Item(0) = node.Value
        aRow.Item(1) = node.FullPath
        Dim bolExists As Boolean = False
        Dim aRow2 As DataRow
        For Each aRow2 In aDT.Rows
            If aRow2.Item(0).ToString = node.Value Then
                bolExists = True
            End If
        Next
        If Not bolExists Then
            If CheckRuleExists(ToInt32(aRow.Item(0))) Then
                aRow.Item(2) = "1"
            Else
                aRow.Item(2) = "0"
            End If
            aDT.Rows.Add(aRow)
            Me.ViewState("IncidentsDataTable") = aDT
        End If


    End Sub

    ''' <summary>
    ''' Asks the database whether any setup already links this incident type with the condition
    ''' currently selected in ddConditions; any result other than "0" counts as a match. The
    ''' procedure must return a value, because ToString is called on the result directly.
    ''' </summary>
    Private Function CheckRuleExists(ByVal pk_IncidentType As Integer) As Boolean
        Dim myCommand As New SqlCommand
        Dim myConnection As New SqlConnection
        Try
            myConnection.ConnectionString = Application("SQLConnectionString")
            myCommand.CommandText = "dbo.CheckIncidentSetupIncidentExists"
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Connection = myConnection
            'Add Parameters
            myCommand.Parameters.Add(New SqlParameter("@pk_IncidentType", SqlDbType.Int, 4))
            myCommand.Parameters.Add(New SqlParameter("@ConditionType", SqlDbType.Int, 4))
            'Set Parameters
            myCommand.Parameters(0).Value = pk_IncidentType
            ' Uses the drop-down's current value, which is why ChangeIncidentsGrid checks every
            ' row again when the condition changes.
            myCommand.Parameters(1).Value = Int32.Parse(ddConditions.SelectedValue)
            myConnection.Open()
            Dim aggregateByResult As Object = myCommand.ExecuteScalar()
            If (aggregateByResult.ToString <> "0") Then
                Return True
            End If
            Return False
        Finally
            If (myConnection.State = Data.ConnectionState.Open) Then
                myConnection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shows the email box for value "0" and the user list for value "1".
    ''' </summary>
    Protected Sub ddNotificationType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddNotificationType.SelectedIndexChanged

        If ddNotificationType.SelectedValue = "0" Then
            lblEmail.Text = "Enter Email Id"
            txtEmails.Visible = True
            lbUsers.Visible = False
        Else
            lblEmail.Text = "Select Users"
            txtEmails.Visible = False
            lbUsers.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' Changing the condition changes which existing rules count as matches, so all the flags are
    ''' recalculated.
    ''' </summary>
    Protected Sub ddConditions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddConditions.SelectedIndexChanged
        ChangeIncidentsGrid()
    End Sub

    ''' <summary>
    ''' Runs one CheckRuleExists query per listed incident and rebinds the grid so the red
    ''' highlighting follows the new condition.
    ''' </summary>
    Private Sub ChangeIncidentsGrid()
        Dim aDT As DataTable = Me.ViewState("IncidentsDataTable")
        Dim aRow As DataRow
        For Each aRow In aDT.Rows
            If (CheckRuleExists(ToInt32(aRow.Item(0)))) Then
                aRow.Item(2) = "1"
            Else
                aRow.Item(2) = "0"
            End If
        Next
        gvIncidents.DataSource = aDT
        gvIncidents.DataBind()


    End Sub

    ''' <summary>
    ''' Leaves update mode and clears the form: it empties the incident table in place, hides the
    ''' grid and its delete button, and resets both drop-downs to 0 with the email box showing.
    ''' </summary>
    Protected Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        btnSave.Text = "Save"
        btnCancel.Visible = False
        btnDeleteIncidents.Visible = False
        Dim aDT As DataTable = Me.ViewState("IncidentsDataTable")
        aDT.Clear()
        ' ViewState.Add on an existing key replaces the stored value.
        Me.ViewState.Add("IncidentsDataTable", aDT)
        gvIncidents.Visible = False
        ' The Integer 0 is converted to "0", which matches the first fixed condition.
        ddConditions.SelectedValue = 0
        txtDays.Text = String.Empty
        ddNotificationType.SelectedValue = 0
        txtEmails.Text = String.Empty

        lblEmail.Text = "Enter Email Id"
        txtEmails.Visible = True
        lbUsers.Visible = False

        lblErrorMsg.Visible = False
    End Sub
End Class
