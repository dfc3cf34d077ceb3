' Shows and edits which modules belong to one group, where the group id comes from the "groupid"
' request parameter. Each Load stores that id in ViewState, writes the group name into the welcome
' label, binds a repeater of modules not yet in the group and a repeater of modules already in it,
' and hands the id to the group menu. The add and remove command handlers run a stored procedure
' and then rebind both repeaters. Every method shares the single SqlConnection1 created in Init,
' so each one must leave it closed before the next calls Open.
Imports System.Data
Imports System.Data.SqlClient
Public Class GroupRoles
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' The connection is created once per request and then reused in turn by every query method
        ' below.
        SqlConnection1 = New SqlConnection
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included, so both repeaters are bound here before any
    ''' command handler runs. If "groupid" is missing, .ToString throws, and if it is not numeric,
    ''' Int32.Parse throws.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ViewState.Add("group", Int32.Parse(Request.Params("groupid").ToString))
        GetGroupName()
        Getmodules()
        GetModulesInGroup()
        ' The group menu's links carry this group.
        CType(Me.FindControl("GroupMenu1"), GroupMenu).GroupID = Me.ViewState("group")

    End Sub

    ''' <summary>
    ''' Reads the group's name with a scalar query and closes the shared connection itself
    ''' afterwards.
    ''' </summary>
    Private Sub GetGroupName()
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[GroupNameGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1

        cmd.Parameters.Add(New SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))
        cmd.Parameters(0).Value = ViewState("group")

        SqlConnection1.Open()
        Dim group As String
        group = cmd.ExecuteScalar
        ' The name is HTML-encoded before being placed into the label text.
        WelcomeLabel.Text = "Modules for " + Server.HtmlEncode(group)
        SqlConnection1.Close()

    End Sub

    ''' <summary>
    ''' Lists the modules already in the group. The status panel is always shown, and HasRows
    ''' decides whether the list panel or the "none" label appears.
    ''' </summary>
    Private Sub GetModulesInGroup()
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[GroupModuleList]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))

        cmd.Parameters(0).Value = Session("userguid")
        cmd.Parameters(1).Value = ViewState("group")

        SqlConnection1.Open()
        ' CloseConnection makes dr.Close also close SqlConnection1, which Getmodules needs because
        ' it opens the same connection next.
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ModulesInThisGroupStatusPanel.Visible = True
        If dr.HasRows Then
            lblModulesInThisGroup.Visible = True
            lblNoModulesInThisGroup.Visible = False
            ModulesInThisGroupPanel.Visible = True
        Else
            lblNoModulesInThisGroup.Visible = True
            lblModulesInThisGroup.Visible = False
            ModulesInThisGroupPanel.Visible = False
        End If

        ' The binding runs even when there are no rows, so the repeater is emptied instead of
        ' keeping stale items.
        ModulesInThisGroupRepeater.DataSource = dr
        ModulesInThisGroupRepeater.DataBind()
        dr.Close()

    End Sub

    ''' <summary>
    ''' Lists the modules that are not in the group, toggling its panels and labels the same way
    ''' GetModulesInGroup does.
    ''' </summary>
    Private Sub Getmodules()
        Dim dr As SqlDataReader

        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[ModuleNotInGroupList]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))

        cmd.Parameters(0).Value = Session("userguid")


        ' A missing group falls back to 0, although Page_Load always stores a group before this
        ' method runs.
        If ViewState("group") Is Nothing Then
            cmd.Parameters(1).Value = 0
        Else
            cmd.Parameters(1).Value = ViewState("group")
        End If

        AvailableModulesStatusPanel.Visible = True
        SqlConnection1.Open()
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If dr.HasRows Then
            lblAvailableModules.Visible = True
            lblNoAvailableModules.Visible = False
            AvailableModulesPanel.Visible = True
        Else
            lblAvailableModules.Visible = False
            lblNoAvailableModules.Visible = True
            AvailableModulesPanel.Visible = False
        End If

        AvailableModulesRepeater.DataSource = dr
        AvailableModulesRepeater.DataBind()
        dr.Close()
    End Sub


    ''' <summary>
    ''' Adds the module whose id is the command argument to the current group, with the session user
    ''' recorded as the actor.
    ''' </summary>
    Protected Sub AvailableModulesRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)

        Dim cmd As New SqlCommand

        ' i need the userid and the group id and the module id
        cmd.CommandText = "dbo.[GroupModuleInsert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Module", System.Data.SqlDbType.Int, 4))


        cmd.Parameters(0).Value = Session("userguid")
        cmd.Parameters(1).Value = ViewState("group")
        cmd.Parameters(2).Value = Int32.Parse(e.CommandArgument.ToString)

        ' Any exception from Open or the insert is caught and discarded, so the page still rebinds
        ' and shows the unchanged lists.
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        Finally
            ' The state check avoids closing a connection that was never opened when Open itself
            ' failed.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If

        End Try
        ' Rebinds both lists so the added module moves from the available list to the group's
        ' list.
        GetModulesInGroup()
        Getmodules()
    End Sub


    ''' <summary>
    ''' Deletes only for the "Remove" command, and its argument is the group-module link id. Both
    ''' lists are rebound after any command.
    ''' </summary>
    Protected Sub ModulesInThisGroupRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)
        If e.CommandName = "Remove" Then
            Dim cmd As New SqlCommand

            cmd.CommandText = "dbo.[GroupModuleDelete]"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = SqlConnection1

            cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
            cmd.Parameters.Add(New SqlParameter("@fk_GroupModule", System.Data.SqlDbType.Int, 4))


            cmd.Parameters(0).Value = Session("userguid")
            cmd.Parameters(1).Value = Int32.Parse(e.CommandArgument.ToString)


            SqlConnection1.Open()
            cmd.ExecuteNonQuery()
            SqlConnection1.Close()
        End If
        ' rebind grids
        Getmodules()
        GetModulesInGroup()
    End Sub

End Class
