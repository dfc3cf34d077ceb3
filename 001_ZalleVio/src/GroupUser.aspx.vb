''' <summary>
''' Code-behind for a page that shows, for one group member, the roles already assigned and the
''' roles still available, and lets the current user add or remove roles or remove the member from
''' the group. The group and member ids arrive in the first request's parameters, are parsed into
''' ViewState and are reused on every postback. Each data method opens the shared SqlConnection,
''' runs stored procedures and leaves it closed before the next method opens it again. Every method
''' except the name lookup passes Session("userguid") as the acting user, and after each add or
''' delete both repeaters are rebound so they reflect the change.
''' </summary>
Public Class GroupUser
    Inherits System.Web.UI.Page

    Protected WithEvents BannerPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Created afresh in Page_Init on each request and shared by every query method, so only one of
    ''' them may hold it open at a time.
    ''' </summary>
    Protected WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Protected WithEvents RolesListRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents RolesListPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents lblNoRolesAvailableToAssign As System.Web.UI.WebControls.Label
    Protected WithEvents lblRolesAvailableToAssign As System.Web.UI.WebControls.Label
    Protected WithEvents RolesListStatusPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents AssignedRolesRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents AssignedRolesPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents lblRolesAssignedToUser As System.Web.UI.WebControls.Label
    Protected WithEvents lblNoRulesAssignedToUser As System.Web.UI.WebControls.Label
    Protected WithEvents AssignedRolesStatusPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents btnRemoveUser As System.Web.UI.WebControls.LinkButton
    Protected WithEvents WelcomeLabel As System.Web.UI.WebControls.Label
    Protected WithEvents PagePanel As System.Web.UI.WebControls.Panel
    Protected WithEvents Title As System.Web.UI.WebControls.Label

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' The connection string comes from application state, so it must be set there before any
        ' request reaches this page.
        SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        SqlConnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
    End Sub

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If Not IsPostBack Then


            ' Ids are parsed only on the first request; a missing or non-numeric groupmember or
            ' groupid parameter throws here before any query runs. Postbacks read them back from
            ' ViewState instead.
            Me.ViewState.Add("groupmember", Integer.Parse(Request.Params("groupmember").ToString))
            Me.ViewState.Add("groupid", Integer.Parse(Request.Params("groupid").ToString))
            ' Each call must leave the connection closed, because the next one calls Open on the
            ' same object.
            GetGroupName()
            GetRoles()
            GetAssignedRoles()
        End If

        ' adding groupmenu here so we can pass it the group id.
        Dim groupmenuc As Control = FindControl("GroupMenu1")
        ' Runs on every request, postbacks included, so the control named GroupMenu1 always
        ' receives the group id held in ViewState.
        Dim tempgroupmenu As GroupMenu
        tempgroupmenu = CType(groupmenuc, GroupMenu)
        tempgroupmenu.GroupID = CType(Me.ViewState("groupid"), Integer)


    End Sub

    Private Sub GetGroupName()
        Dim groupname As String
        Dim cmd2 As New SqlClient.SqlCommand


        cmd2.CommandText = "dbo.[GroupNameGet]"
        cmd2.CommandType = CommandType.StoredProcedure
        cmd2.Connection = SqlConnection1
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        cmd2.Parameters(0).Value = Me.ViewState("groupid")
        ' One Open serves both scalar queries; Close comes only after the second.
        SqlConnection1.Open()
        groupname = cmd2.ExecuteScalar

        ' Clearing is required before reusing the command, otherwise the second procedure would
        ' also receive @fk_Group and index 0 would still point at that parameter.
        cmd2.Parameters.Clear()

        'get user name
        cmd2.CommandText = "dbo.[UserNameByGroupMemberGet]"
        cmd2.CommandType = CommandType.StoredProcedure
        cmd2.Connection = SqlConnection1
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_GroupMember", SqlDbType.Int, 4))
        cmd2.Parameters(0).Value = Me.ViewState("groupmember")
        Dim username As String = cmd2.ExecuteScalar
        ' Both names are HTML-encoded because they are database text placed into the label's
        ' markup.
        WelcomeLabel.Text = "Roles for " & Server.HtmlEncode(username) & " within " & Server.HtmlEncode(groupname)
        SqlConnection1.Close()

    End Sub


    Private Sub GetRoles()
        Dim dr1 As SqlClient.SqlDataReader
        Dim cmd2 As New SqlClient.SqlCommand

        cmd2.CommandText = "dbo.[RoleNotInGroupMemberList]"
        cmd2.CommandType = CommandType.StoredProcedure
        cmd2.Connection = SqlConnection1
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_GroupMember", SqlDbType.Int, 4))
        cmd2.Parameters(0).Value = Session("userguid")
        cmd2.Parameters(1).Value = Me.ViewState("groupmember")
        SqlConnection1.Open()

        ' CloseConnection makes dr1.Close also close SqlConnection1, which is why no explicit
        ' Close follows; without it the Open in GetAssignedRoles would throw on an already open
        ' connection.
        dr1 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
        ' HasRows is checked before DataBind, because binding reads through the forward-only
        ' reader.
        If dr1.HasRows Then
            lblRolesAvailableToAssign.Visible = True
            lblNoRolesAvailableToAssign.Visible = False
        Else
            lblRolesAvailableToAssign.Visible = False
            lblNoRolesAvailableToAssign.Visible = True
        End If

        RolesListRepeater.DataSource = dr1
        RolesListRepeater.DataBind()
        dr1.Close()

    End Sub


    Private Sub GetAssignedRoles()
        Dim dr2 As SqlClient.SqlDataReader
        Dim cmd2 = New SqlClient.SqlCommand

        cmd2.CommandText = "dbo.[GroupMemberRoleList]"
        cmd2.CommandType = CommandType.StoredProcedure
        cmd2.Connection = SqlConnection1
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_GroupMember", SqlDbType.Int, 4))
        cmd2.Parameters(0).Value = Session("userguid")
        cmd2.Parameters(1).Value = Me.ViewState("groupmember")
        SqlConnection1.Open()

        ' As in GetRoles, closing dr2 closes the connection as well.
        dr2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
        AssignedRolesRepeater.DataSource = dr2

        If dr2.HasRows Then
            lblRolesAssignedToUser.Visible = True
            lblNoRulesAssignedToUser.Visible = False
        Else
            lblRolesAssignedToUser.Visible = False
            lblNoRulesAssignedToUser.Visible = True
        End If

        AssignedRolesRepeater.DataBind()
        dr2.Close()

    End Sub

    Protected Sub AssignedRolesRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)

        Dim cmd2 As New SqlClient.SqlCommand

        cmd2.CommandText = "dbo.[GroupMemberRoleDelete]"
        cmd2.CommandType = CommandType.StoredProcedure
        cmd2.Connection = SqlConnection1
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_GroupmemberRole", SqlDbType.Int, 4))
        cmd2.Parameters(0).Value = Session("userguid")
        cmd2.Parameters(1).Value = Integer.Parse(e.CommandArgument.ToString)

        SqlConnection1.Open()
        cmd2.ExecuteNonQuery()

        ' Closed explicitly because there is no reader here to close it, and both refresh methods
        ' below call Open.
        SqlConnection1.Close()


        ' Both lists are rebound so they reflect the deletion within the same postback.
        GetAssignedRoles()
        GetRoles()


    End Sub


    ''' <summary>
    ''' Handles a command from an available-role row; CommandArgument carries the role id, which is
    ''' inserted for the member id stored in ViewState.
    ''' </summary>
    Protected Sub RolesListRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)

        Dim cmd2 As New SqlClient.SqlCommand

        cmd2.CommandText = "dbo.[GroupMemberRoleInsert]"
        cmd2.CommandType = CommandType.StoredProcedure
        cmd2.Connection = SqlConnection1
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_GroupMember", SqlDbType.Int, 4))
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_Role", SqlDbType.Int, 4))
        cmd2.Parameters(0).Value = Session("userguid")
        cmd2.Parameters(1).Value = Me.ViewState("groupmember")
        cmd2.Parameters(2).Value = Integer.Parse(e.CommandArgument.ToString)

        'try catch is there in case the exact role already exists
        Try
            SqlConnection1.Open()
            cmd2.ExecuteNonQuery()
        Catch excep As Exception
            ' this security role already exists for this group member
        Finally
            ' Open may itself have thrown, so Close runs only when the connection actually reached
            ' the Open state.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If

        End Try

        ' The lists are rebound even when the insert failed, so the page still shows the current
        ' data.
        GetRoles()
        GetAssignedRoles()


    End Sub

    ''' <summary>
    ''' Deletes the member from the group, then returns to the group's member assignment page.
    ''' </summary>
    Private Sub btnRemoveUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveUser.Click

        Dim cmd2 As New SqlClient.SqlCommand

        cmd2.CommandText = "dbo.[GroupMemberDelete]"
        cmd2.CommandType = CommandType.StoredProcedure
        cmd2.Connection = SqlConnection1
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd2.Parameters.Add(New SqlClient.SqlParameter("@fk_GroupMember", SqlDbType.Int, 4))
        cmd2.Parameters(0).Value = Session("userguid")
        cmd2.Parameters(1).Value = Me.ViewState("groupmember")
        Try
            SqlConnection1.Open()
            cmd2.ExecuteNonQuery()
        Catch excep As Exception
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

        ' The redirect happens whether or not the delete succeeded, because the empty Catch keeps
        ' any error from escaping; with groupid 5 the target is
        ' GroupMemberassignment.aspx?groupid=5.
        Response.Redirect("GroupMemberassignment.aspx?groupid=" & Me.ViewState("groupid").ToString)
    End Sub


End Class
