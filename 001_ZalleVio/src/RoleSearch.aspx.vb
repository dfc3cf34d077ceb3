''' <summary>
''' Lists the members who hold a chosen role. On the first request, GetAllRoles loads every role
''' into a table kept in ViewState. The role dropdown is bound to that table and its first entry is
''' selected. BindRepeater then fills the result repeater through the MemberListByRole procedure.
''' Later postbacks from the dropdown or the sort checkbox only rerun BindRepeater with the current
''' selection and sort choice. Commands raised inside the repeater redirect to a user or group page.
''' </summary>
Public Class RoleSearch
    Inherits System.Web.UI.Page
    Protected WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Dim _ds As New DataSet
    Dim _DatabaseDS As DataSet
    Private ED As New ImageDecoder
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents ddRoleSearch As JalteNor.ZENMERELDropDown
    Protected WithEvents lblNoResults As System.Web.UI.WebControls.Label
    Protected WithEvents lblError As System.Web.UI.WebControls.Label
    Protected WithEvents SearchResultRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents cbSort As System.Web.UI.WebControls.CheckBox
    Protected WithEvents SearchResultsStatusPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents Title As System.Web.UI.WebControls.Label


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

        SqlConnection1 = New System.Data.SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If Not IsPostBack Then

            GetAllRoles()

            ddRoleSearch.DropDown.DataTextField = "MemberRole"
            ddRoleSearch.DropDown.DataValueField = "pk_MemberRole"
            ' GetAllRoles must have run before this line, because the data source is read back
            ' from the ViewState entry it adds.
            ddRoleSearch.DropDown.DataSource = ViewState("RolesTable")
            ddRoleSearch.DropDown.DataBind()
            ddRoleSearch.DropDown.AutoPostBack = True
            ' BindRepeater reads SelectedValue, so index 0 is selected first to give the initial
            ' results the first role listed.
            ddRoleSearch.DropDown.SelectedIndex = 0
            BindRepeater()
        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
    End Sub

    Private Sub cbSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSort.CheckedChanged
        BindRepeater()
    End Sub

    Private Sub ddRoleSearch_SelectedIndexChanged(ByVal o, ByVal e) Handles ddRoleSearch.SelectedIndexChanged
        BindRepeater()
    End Sub


    Private Sub GetAllRoles()
        Dim _SqlConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim _SqlCommand As New SqlClient.SqlCommand
        Dim TempTable As DataTable
        Dim RolesAdapter As SqlClient.SqlDataAdapter
        Try
            TempTable = New DataTable("MemberRole")
            _SqlCommand.CommandText = "dbo.[MemberRoleList]"
            _SqlCommand.CommandType = CommandType.StoredProcedure
            _SqlCommand.Connection = _SqlConnection
            RolesAdapter = New SqlClient.SqlDataAdapter(_SqlCommand)
            ' Fill opens the closed connection itself and closes it again afterwards, so the
            ' Finally block only acts if the connection is left open.
            RolesAdapter.Fill(TempTable)
            ' The table goes into ViewState under the key that Page_Load binds from.
            ViewState.Add("RolesTable", TempTable)
        Finally
            If _SqlConnection.State <> ConnectionState.Closed Then _SqlConnection.Close()
        End Try

    End Sub


    Private Sub BindRepeater()
        Dim _SqlConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim _SqlCommand As New SqlClient.SqlCommand
        Dim RolesInPage As New DataTable("TempTable")

        Dim FullListAdapter As SqlClient.SqlDataAdapter
        Try
            _SqlCommand.CommandText = "dbo.[MemberListByRole]"
            _SqlCommand.CommandType = CommandType.StoredProcedure
            _SqlCommand.Connection = _SqlConnection
            ' The parameters are then set by position, so index 0 and index 1 depend on this order
            ' of adding.
            _SqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_MemberRole", SqlDbType.Int, 4))
            _SqlCommand.Parameters.Add(New SqlClient.SqlParameter("@SortID", SqlDbType.Int, 4))
            ' SelectedValue holds the chosen item's pk_MemberRole. If no item is selected, the
            ' value is empty and CInt throws.
            _SqlCommand.Parameters(0).Value = CInt(ddRoleSearch.DropDown.SelectedValue)
            ' The checkbox is passed as SortID 1 when checked and 2 when not; MemberListByRole
            ' decides what each value means.
            If cbSort.Checked Then
                _SqlCommand.Parameters(1).Value = 1
            Else
                _SqlCommand.Parameters(1).Value = 2
            End If

            FullListAdapter = New SqlClient.SqlDataAdapter(_SqlCommand)
            FullListAdapter.Fill(RolesInPage)

            SearchResultRepeater.DataSource = RolesInPage
            SearchResultRepeater.DataBind()

            ' Exactly one of the no-results label and the status panel ends up visible. For
            ' example, zero rows shows only the label.
            If RolesInPage.Rows.Count = 0 Then
                lblNoResults.Visible = True
                SearchResultsStatusPanel.Visible = False
            Else
                lblNoResults.Visible = False
                SearchResultsStatusPanel.Visible = True
            End If

        Finally
            If _SqlConnection.State <> ConnectionState.Closed Then _SqlConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' CommandArgument is appended to the query string as it is. For example, an itemUser argument
    ''' of 42 redirects to User.aspx?userid=42. Redirect ends the current response.
    ''' </summary>
    Private Sub SearchResultRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles SearchResultRepeater.ItemCommand
        Select Case e.CommandName
            Case "itemUser"
                Response.Redirect("User.aspx?userid=" & e.CommandArgument)
            Case "itemGroup"
                Response.Redirect("EditGroupWizard.aspx?SID=-3&groupid=" & e.CommandArgument)
        End Select

    End Sub
    ''' <summary>
    ''' The value's type name is compared with DBNull's, and a match returns an empty string. Any
    ''' other value is converted with CStr. A Nothing value throws at GetType.
    ''' </summary>
    Private Function CheckNull(ByVal Value As Object) As String
        If Value.GetType().ToString() = GetType(System.DBNull).ToString() Then
            Return ""
        Else
            Return CStr(Value)
        End If
    End Function

End Class
