' An ASP.NET page that lets a user move the members of one group into or out of one role. On the
' first request it stores the group and role ids from the request in ViewState, shows the group
' and role names, and binds two repeaters: group members not in the role, and members already in
' it. Clicking an item in either repeater, or Add All or Remove All, runs a stored procedure for
' each member id and then rebinds both lists from the database. Every database step shares one
' connection, which is opened and closed around each operation, and passes Session("userguid") as
' the acting user.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Public Class GroupModules
    Inherits System.Web.UI.Page


#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

        ' The connection is built in Init, before Load runs, because every data method below uses
        ' it. Its connection string comes from application state.
        Me.SqlConnection1 = New SqlConnection

        SqlConnection1.ConnectionString = CStr(Application("SQLConnectionString"))

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

        If IsPostBack = False Then
            ' The ids are stored only on the first request, and postbacks read them back from
            ' ViewState. Int32.Parse throws if either request parameter is missing or is not a
            ' number.
            Me.ViewState.Add("group", Int32.Parse(Request.Params("groupid").ToString))
            Me.ViewState.Add("role", Int32.Parse(Request.Params("roleid").ToString))
            ' Each of these three calls opens and closes the shared connection itself, so they
            ' must run one after another and not overlap.
            GetRoleName()
            GetExistingMembers()
            GetMembersinRole()
        End If
        'don't forget the menu!
        Dim menu As GroupMenu

        ' The menu is set on every request, postbacks included, because the group id survives in
        ' ViewState.
        menu = CType(Me.FindControl("GroupMenu1"), GroupMenu)
        menu.GroupID = Me.ViewState("group")
        'end menu

    End Sub

    ''' <summary>
    ''' One command object serves two scalar lookups, the group name and then the role name, while a
    ''' single connection stays open. Finally closes that connection even if a lookup throws.
    ''' </summary>
    Private Sub GetRoleName()

        Dim strGroupName As String
        Dim strRoleName As String

        Dim getRoleCommand As New SqlCommand
        getRoleCommand.CommandText = "dbo." & "[GroupNameGet]"
        getRoleCommand.CommandType = CommandType.StoredProcedure
        getRoleCommand.Connection = SqlConnection1
        getRoleCommand.Parameters.Add( _
        New SqlParameter("@fk_Group", SqlDbType.Int, 4))

        getRoleCommand.Parameters.Item(0).Value = Me.ViewState("group")
        SqlConnection1.Open()
        Try
        strGroupName = getRoleCommand.ExecuteScalar()

        'get role name
        getRoleCommand.Parameters.Clear()
        ' The parameters were cleared just above, so the one parameter added next is again at
        ' index 0.
        getRoleCommand.CommandText = "dbo." & "[GroupRoleGet]"
        getRoleCommand.CommandType = CommandType.StoredProcedure
        getRoleCommand.Connection = SqlConnection1
        getRoleCommand.Parameters.Add( _
        New SqlParameter("@fk_role", SqlDbType.Int, 4))
        getRoleCommand.Parameters.Item(0).Value = Me.ViewState("role")
        strRoleName = getRoleCommand.ExecuteScalar()
        Finally
        SqlConnection1.Close()
        End Try
        WelcomeLabel.Text = "Members with " & Server.HtmlEncode(strRoleName) & " role within " & Server.HtmlEncode(strGroupName)
    End Sub

    ''' <summary>
    ''' The CommandArgument of the clicked item carries the id that is passed on for deletion.
    ''' </summary>
    Protected Sub MembersInThisRoleRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)
        RemoveMemberFromRole(Int32.Parse(e.CommandArgument.ToString))
    End Sub

    ''' <summary>
    ''' If ArrayOfItems is given, index is ignored and each id in the array is deleted in turn over
    ''' one open connection. Otherwise only index is deleted. For example, Remove All with three
    ''' items passes -1 and three ids, which gives three procedure calls.
    ''' </summary>
    Private Sub RemoveMemberFromRole(ByVal index As Integer, Optional ByVal ArrayOfItems() As Integer = Nothing)

        Dim RemoveCommand As New SqlCommand
        RemoveCommand.CommandText = "dbo." & "[GroupMemberRoleDelete]"
        RemoveCommand.CommandType = CommandType.StoredProcedure
        RemoveCommand.Connection = SqlConnection1
        RemoveCommand.Parameters.Add( _
        New SqlParameter("@fk_User", SqlDbType.Int, 4))
        RemoveCommand.Parameters.Add( _
        New SqlParameter("@fk_GroupmemberRole", SqlDbType.Int, 4))


        ' Parameter 0 identifies the acting user and stays fixed. Parameter 1 is filled in below
        ' for each id.
        RemoveCommand.Parameters.Item(0).Value = Session("userguid")

        Try
        If Not ArrayOfItems Is Nothing Then
            Dim i As Integer

            SqlConnection1.Open()
            For i = 0 To ArrayOfItems.Length - 1
                ' The same command is reused for every id, and only the value of parameter 1
                ' changes between executions.
                RemoveCommand.Parameters.Item(1).Value = CInt(ArrayOfItems.GetValue(i))
                RemoveCommand.ExecuteNonQuery()
            Next

        Else
            RemoveCommand.Parameters.Item(1).Value = index
            SqlConnection1.Open()
            RemoveCommand.ExecuteNonQuery()

        End If
        Finally
        SqlConnection1.Close()
        End Try
        ' The lists are rebound only after Finally has closed the connection. Each Get method
        ' opens the connection again, and opening a SqlConnection that is already open throws.
        GetExistingMembers()
        GetMembersinRole()
    End Sub

    Protected Sub ExistingMembersRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)
        InsertMemberIntoRole(Int32.Parse(e.CommandArgument.ToString))
    End Sub

    ''' <summary>
    ''' This mirrors the removal method, but the role comes from ViewState and parameter 1 is the
    ''' group member id. Any exception is caught here, so the method still goes on to rebind both
    ''' lists.
    ''' </summary>
    Private Sub InsertMemberIntoRole(ByVal index As Integer, Optional ByVal ArrayOfItems() As Integer = Nothing)
        Dim InsertCommand As New SqlCommand
        InsertCommand.CommandText = "dbo." & "[GroupMemberRoleInsert]"
        InsertCommand.CommandType = CommandType.StoredProcedure
        InsertCommand.Connection = SqlConnection1
        InsertCommand.Parameters.Add( _
        New SqlParameter("@fk_User", SqlDbType.Int, 4))
        InsertCommand.Parameters.Add( _
        New SqlParameter("@fk_GroupMember", SqlDbType.Int, 4))
        InsertCommand.Parameters.Add( _
        New SqlParameter("@fk_Role", SqlDbType.Int, 4))


        InsertCommand.Parameters.Item(0).Value = Session("userguid")

        InsertCommand.Parameters.Item(2).Value = Me.ViewState("role")
        Try
            If Not ArrayOfItems Is Nothing Then
                Dim i As Integer
                SqlConnection1.Open()
                For i = 0 To ArrayOfItems.Length - 1
                    InsertCommand.Parameters.Item(1).Value = CInt(ArrayOfItems.GetValue(i))
                    InsertCommand.ExecuteNonQuery()
                Next

            Else
                InsertCommand.Parameters.Item(1).Value = index
                SqlConnection1.Open()
                InsertCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
        Finally
            ' The state is checked because the exception may have come before Open was reached.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

        GetExistingMembers()
        GetMembersinRole()

    End Sub

    ''' <summary>
    ''' CommandBehavior.CloseConnection makes closing the reader also close the shared connection,
    ''' leaving it ready for the next method. HasRows decides which panel, label text and Remove All
    ''' button are shown. The repeater is bound even when there are no rows.
    ''' </summary>
    Private Sub GetMembersinRole()

        Dim currentMembersCommand As New SqlCommand
        currentMembersCommand.CommandText = "dbo." & "[GroupRoleMembersList]"
        currentMembersCommand.CommandType = CommandType.StoredProcedure
        currentMembersCommand.Connection = SqlConnection1
        currentMembersCommand.Parameters.Add( _
        New SqlParameter("@fk_User", SqlDbType.Int, 4))
        currentMembersCommand.Parameters.Add( _
        New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        currentMembersCommand.Parameters.Add( _
        New SqlParameter("@fk_Role", SqlDbType.Int, 4))

        currentMembersCommand.Parameters.Item(0).Value = Session("userguid")
        currentMembersCommand.Parameters.Item(1).Value = Me.ViewState("group")
        currentMembersCommand.Parameters.Item(2).Value = Me.ViewState("role")
        SqlConnection1.Open()
        Dim myReader As SqlDataReader

        myReader = currentMembersCommand.ExecuteReader(CommandBehavior.CloseConnection)
        MembersinThisRoleStatusPanel.Visible = True

        If myReader.HasRows Then
            lblMembersInThisRole.Text = "Members currently assigned to this role:"
            MembersInThisRolePanel.Visible = True
            btnRemoveAll.Visible = True
        Else
            MembersInThisRolePanel.Visible = False
            lblMembersInThisRole.Text = "No members currently belong to this role."
            btnRemoveAll.Visible = False
        End If

        ' HasRows does not advance the reader, so DataBind still sees every row.
        MembersInThisRoleRepeater.DataSource = myReader
        MembersInThisRoleRepeater.DataBind()
        myReader.Close()
    End Sub

    ''' <summary>
    ''' This works like GetMembersinRole, but for group members not yet in the role, and it toggles
    ''' Add All instead of Remove All.
    ''' </summary>
    Private Sub GetExistingMembers()


        Dim availableMembersCommand As New SqlCommand
        availableMembersCommand.CommandText = "dbo." & "[GroupMemberNotInRoleList]"
        availableMembersCommand.CommandType = CommandType.StoredProcedure
        availableMembersCommand.Connection = SqlConnection1
        availableMembersCommand.Parameters.Add( _
        New SqlParameter("@fk_User", SqlDbType.Int, 4))
        availableMembersCommand.Parameters.Add( _
        New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        availableMembersCommand.Parameters.Add( _
        New SqlParameter("@fk_Role", SqlDbType.Int, 4))

        availableMembersCommand.Parameters.Item(0).Value = Session("userguid")
        availableMembersCommand.Parameters.Item(1).Value = Me.ViewState("group")
        availableMembersCommand.Parameters.Item(2).Value = Me.ViewState("role")

        SqlConnection1.Open()
        Dim myExistingReader As SqlDataReader

        myExistingReader = availableMembersCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ExistingMembersStatusPanel.Visible = True

        If myExistingReader.HasRows Then
            ExistingMembersPanel.Visible = True
            lblMembersInThisGroup.Text = "Members in this group not assigned to this role:"
            btnAddAll.Visible = True
        Else
            ExistingMembersPanel.Visible = False
            lblMembersInThisGroup.Text = "All available members have been assigned to this role."
            btnAddAll.Visible = False
        End If

        ExistingMembersRepeater.DataSource = myExistingReader
        ExistingMembersRepeater.DataBind()
        myExistingReader.Close()
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

    End Sub

    Private Sub btnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAll.Click

        ' The array is sized to the item count. With zero items its upper bound is -1, which gives
        ' an empty array, so the insert loop runs no times.
        Dim idTolimit(ExistingMembersRepeater.Items.Count - 1) As Integer
        Dim i As Integer = 0
        Dim itmX As RepeaterItem
        Dim lnkX As LinkButton

        For Each itmX In ExistingMembersRepeater.Items
            ' Each item's control at position 1 is expected to be the LinkButton whose
            ' CommandArgument holds the member id. CType throws if the item template puts a
            ' different control there.
            lnkX = CType(itmX.Controls(1), LinkButton)
            idTolimit.SetValue(Int32.Parse(lnkX.CommandArgument), i)
            i = i + 1
        Next
        ' Passing an array makes InsertMemberIntoRole ignore the -1 index.
        InsertMemberIntoRole(-1, idTolimit)
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click

        ' This is built the same way as in Add All, but from the members already in the role.
        Dim idTolimit(MembersInThisRoleRepeater.Items.Count - 1) As Integer
        Dim i As Integer = 0
        Dim itmX As RepeaterItem
        Dim lnkX As LinkButton

        For Each itmX In MembersInThisRoleRepeater.Items
            lnkX = CType(itmX.Controls(1), LinkButton)
            idTolimit.SetValue(Int32.Parse(lnkX.CommandArgument), i)
            i = i + 1
        Next
        ' Passing an array makes RemoveMemberFromRole ignore the -1 index.
        RemoveMemberFromRole(-1, idTolimit)
    End Sub
End Class
