' Shows and edits one group, identified by the groupid query value, through stored procedures on a
' single SQL connection. On the first request Page_Load saves the id in ViewState and fills the
' group's details, its members, its modules and its parent groups. Later postbacks read the id
' from ViewState, not the query string. Each loader opens the shared connection and reads with
' CloseConnection, so closing the reader frees the connection for the next loader. The edit button
' fills the logo list and reloads the details, the update button saves them and reloads the page,
' and the other buttons redirect with the group id.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI

Public Class Group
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
        ' A new connection object is made on every request, before Load runs, so each loader below
        ' can open it.
        SqlConnection1 = New SqlClient.SqlConnection
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If Not IsPostBack Then
            ' A missing groupid makes ToString fail and a non-numeric one makes Parse throw.
            ' Keeping the id in ViewState lets postbacks, which may not carry the query string,
            ' still know the group.
            ViewState.Add("group", Int32.Parse(Request.Params("groupid").ToString))

            GetGroupInfo()
            GetAssignedUsers()
            GetModulesInGroup()
            GetGroupMemberOf()
        End If
        ' This runs on every request, postbacks included, so the menu control always gets the
        ' current group id from ViewState.
        Dim Groupmenu1 As Control = FindControl("GroupMenu1")
        Dim GroupMenus As New GroupMenu
        GroupMenus = CType(Groupmenu1, GroupMenu)
        GroupMenus.GroupID = CInt(ViewState("group"))
    End Sub

    Private Sub GetGroupInfo()
        Dim sc As New SqlCommand
        Dim sdr As SqlDataReader

        sc.CommandText = "dbo.[GroupInformationGet]"
        sc.CommandType = CommandType.StoredProcedure
        sc.Connection = SqlConnection1

        ' Both parameters are Int, so the session value must convert to an integer.
        sc.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        sc.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))

        sc.Parameters(0).Value = ViewState("group")
        sc.Parameters(1).Value = Session("userguid")


        SqlConnection1.Open()
        ' CloseConnection ties the connection to the reader. The sdr.Close() at the end releases
        ' it, and the next loader can then call Open again.
        sdr = sc.ExecuteReader(CommandBehavior.CloseConnection)

        ' Only the first row is used, and its columns are read by position: 0 is the name, 1 the
        ' parent location, 2 the image id and 3 the description. With no rows, the controls keep
        ' their current values.
        If sdr.HasRows Then
            sdr.Read()
            WelcomeLabel.Text = sdr.Item(0)
            tbGroupName.Text = sdr.Item(0)
            ' A null parent leaves the dropdown's current selection alone.
            If Not sdr.Item(1) Is System.DBNull.Value Then
                ddlGroupParentLocation.SelectedValue = CInt(sdr.Item(1))
            End If

            If Not sdr.Item(2) Is System.DBNull.Value Then
                Me.ddlGroupLogo.SelectedValue = sdr(2).ToString
            Else
                ' A null image selects the first list entry. After btnEditGroup_Click that entry
                ' is the "(no picture)" row.
                Me.ddlGroupLogo.SelectedIndex = 0
            End If

            If Not sdr.Item(3) Is System.DBNull.Value Then
                tbgroupdescription.Text = sdr.Item(3)
            End If
        End If
        sdr.Close()

    End Sub

    Private Sub GetAssignedUsers()
        Dim sc As Object = New SqlCommand
        Dim sdr As SqlDataReader

        sc.CommandText = "dbo.[GroupMemberList]"
        sc.CommandType = CommandType.StoredProcedure
        sc.Connection = SqlConnection1

        sc.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sc.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))

        sc.Parameters.Item(0).Value = Session("userguid")
        sc.Parameters.Item(1).Value = ViewState("group")

        SqlConnection1.Open()
        sdr = sc.ExecuteReader(CommandBehavior.CloseConnection)

        ' HasRows only picks the caption. The repeater is still bound to the reader, so an empty
        ' result renders no items.
        If sdr.HasRows Then
            lblUsersInGroup.Text = "Members assigned to this group"
        Else
            lblUsersInGroup.Text = "No members have been assigned to this group"
        End If

        MembersInThisGroupRepeater.DataSource = sdr
        MembersInThisGroupRepeater.DataBind()
        sdr.Close()
    End Sub

    Private Sub GetModulesInGroup()
        Dim sc As New SqlCommand
        Dim sdr As SqlDataReader

        sc.CommandText = "dbo.[GroupModuleList]"
        sc.CommandType = CommandType.StoredProcedure
        sc.Connection = SqlConnection1

        sc.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sc.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))

        sc.Parameters(0).Value = Session("userguid")
        sc.Parameters(1).Value = ViewState("group")

        SqlConnection1.Open()
        sdr = sc.ExecuteReader(CommandBehavior.CloseConnection)

        If sdr.HasRows Then
            lblModulesInGroup.Text = "Modules In Group"
        Else
            lblModulesInGroup.Text = "No Modules have been assigned to group"
        End If

        ModulesInThisGroupRepeater.DataSource = sdr
        ModulesInThisGroupRepeater.DataBind()
        sdr.Close()

    End Sub

    Private Sub GetGroupMemberOf()
        Dim sc As New SqlCommand
        Dim sdr As SqlDataReader
        sc.CommandText = "dbo.[GroupParentGet]"
        sc.CommandType = CommandType.StoredProcedure
        sc.Connection = SqlConnection1

        sc.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))

        sc.Parameters(0).Value = ViewState("group")

        SqlConnection1.Open()
        sdr = sc.ExecuteReader(CommandBehavior.CloseConnection)

        If sdr.HasRows Then
            lblGroupsMemberOf.Text = "Groups this group is a member of"
        Else
            lblGroupsMemberOf.Text = "This group is not a child of any other group"
        End If

        GroupsMemberOfRepeater.DataSource = sdr
        GroupsMemberOfRepeater.DataBind()
        sdr.Close()

    End Sub


    Protected Sub ModulesInThisGroupRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)
    End Sub

    Protected Sub MembersInThisGroupRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles MembersInThisGroupRepeater.ItemCommand
        ' The clicked item's CommandArgument is passed as GROUPMEMBER, together with the current
        ' group id.
        Response.Redirect("GroupUser.aspx?GROUPID=" + ViewState("group").ToString + "&GROUPMEMBER=" + e.CommandArgument.ToString)

    End Sub

    Protected Sub GroupsMemberOfRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)
    End Sub

#Region " Button Handlers "

    Private Sub lblGoToModules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGoToModules.Click
        ' The group id comes from ViewState because this runs on a postback.
        Response.Redirect("GroupRoles.aspx?groupid=" + ViewState("group").ToString)

    End Sub

    Private Sub btnGoMemberAssignment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoMemberAssignment.Click
        Response.Redirect("GroupMemberAssignment.aspx?groupid=" + ViewState("group").ToString)
    End Sub

#End Region

    Private Sub btnEditGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditGroup.Click
        ' Getting the list of pictures
        Dim objDataTable As New DataTable
        ' The columns match the DataValueField and DataTextField names bound below.
        objDataTable.Columns.Add(New DataColumn("pk_Image", GetType(Guid)))
        objDataTable.Columns.Add(New DataColumn("Image", GetType(String)))

        Dim sc As New SqlCommand

        sc.CommandType = CommandType.StoredProcedure

        sc.CommandText = "dbo.[ImageList]"

        sc.Connection = SqlConnection1

        sc.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))

        sc.Parameters(0).Value = Session("userguid")

        SqlConnection1.Open()
        Dim sdr As SqlDataReader
        sdr = sc.ExecuteReader(CommandBehavior.CloseConnection)

        Dim Row As DataRow
        ' The placeholder row with Guid.Empty goes first, so it is index 0 in the list.
        ' btnUpdateGroup_Click reads Guid.Empty as "no image".
        Row = objDataTable.NewRow
        Row(0) = Guid.Empty
        Row(1) = "(no picture)"
        objDataTable.Rows.Add(Row)

        While sdr.Read
            Row = objDataTable.NewRow()
            Row(0) = sdr(0)
            Row(1) = sdr(1)
            objDataTable.Rows.Add(Row)
        End While
        sdr.Close()
        ' The count includes the placeholder. For example, two images from the database give 3
        ' rows and the list is shown, while no images leave 1 row and the list is hidden.
        If objDataTable.Rows.Count > 1 Then
            ddlGroupLogo.DataSource = objDataTable
            ddlGroupLogo.DataValueField = "pk_Image"
            ddlGroupLogo.DataTextField = "Image"
            ddlGroupLogo.DataBind()

            ddlGroupLogo.Visible = True
        Else
            ddlGroupLogo.Visible = False
        End If

        sdr.Close()

        ' This runs after the list is bound, so the group's stored image can be selected among the
        ' fresh items. It also reloads the name, parent and description.
        GetGroupInfo()

    End Sub

    Private Sub btnUpdateGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateGroup.Click
        ' checking that there is at least 1 character in the group name
        If tbGroupName.Text.Trim.Length < 1 Then
            Exit Sub
        End If


        Dim sc As New SqlCommand
        sc.CommandText = "dbo.[GroupUpdate]"
        sc.CommandType = CommandType.StoredProcedure
        sc.Connection = SqlConnection1

        ' The Values below are set by index, so the order of these Adds must match those indexes.
        sc.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sc.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        sc.Parameters.Add(New SqlParameter("@Group", SqlDbType.VarChar, 50))
        sc.Parameters.Add(New SqlParameter("@fk_Image", SqlDbType.UniqueIdentifier, 16))
        sc.Parameters.Add(New SqlParameter("@fk_parentLocation", SqlDbType.Int, 4))
        sc.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))

        sc.Parameters(0).Value = Session("userguid")
        sc.Parameters(1).Value = ViewState("group")
        sc.Parameters(2).Value = tbGroupName.Text

        ' An empty description is sent as a database null, not as an empty string.
        If tbgroupdescription.Text = String.Empty Then
            sc.Parameters(5).Value = System.DBNull.Value

        Else
            sc.Parameters(5).Value = tbgroupdescription.Text
        End If

        ' Picking the Guid.Empty placeholder leaves @fk_Image with no value set. Any other choice
        ' is parsed back from its string form into a Guid.
        If Not Me.ddlGroupLogo.SelectedValue = Guid.Empty.ToString Then
            sc.Parameters(3).Value = New Guid(Me.ddlGroupLogo.SelectedValue)
        End If

        ' A parent value of -1 leaves @fk_parentLocation unset. The string SelectedValue is
        ' compared with -1 through VB's implicit conversion.
        If Not ddlGroupParentLocation.SelectedValue = -1 Then
            sc.Parameters(4).Value = ddlGroupParentLocation.SelectedValue
        End If
        Try
            SqlConnection1.Open()
            sc.ExecuteNonQuery()
            ' Redirecting with groupid sends the browser to a fresh, non-postback request, and
            ' Page_Load reloads everything from the database. Response.Redirect ends the request
            ' by throwing, which the Catch rethrows, while the Finally still closes the
            ' connection.
            Response.Redirect("group.aspx?groupid=" + ViewState("group").ToString)
        Catch ex As Exception
            Throw
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If

        End Try

    End Sub

    Private Sub btnCancelEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelEdit.Click
        ' Cancel only clears the edit controls. No database call is made.
        tbGroupName.Text = String.Empty
        tbgroupdescription.Text = String.Empty
        ' An index of -1 clears the logo list's selection.
        Me.ddlGroupLogo.SelectedIndex = -1
        Me.ddlGroupParentLocation.ClearValue()
    End Sub
End Class
