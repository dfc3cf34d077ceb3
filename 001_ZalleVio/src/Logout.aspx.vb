Public Class Logout
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        ' SqlConnection1
        '
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        '
        ' SqlCommand1
        '
        Me.SqlCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlCommand1.CommandText = "dbo.[Logout]"
        Me.SqlCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlCommand1.Connection = Me.SqlConnection1
        Me.SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@sessionID", System.Data.SqlDbType.VarChar, 50))
        Me.SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        Me.SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@IsNoDispatch", System.Data.SqlDbType.Bit, 4))

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

        ' InitializeComponent creates a fresh connection on every request, so the connection
        ' string must be set after that call and before PreRender opens it.
        Me.SqlConnection1.ConnectionString = CType(Application("SQLConnectionString"), String)

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Page_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Me.ZENMERELBanner1.ReportID = System.Guid.Empty

        Try
        Me.SqlConnection1.Open()

        ' The parameters are read by position, so this order has to match the Parameters.Add order
        ' in InitializeComponent.
        Me.SqlCommand1.Parameters(0).Value = Me.Session.SessionID
        Me.SqlCommand1.Parameters(1).Value = Me.Session("userguid")
        Me.SqlCommand1.Parameters("@IsNoDispatch").Value = 1

        ' The logout is recorded while Session.SessionID and userguid are still available, so this
        ' must run before Session.Abandon.
        Me.SqlCommand1.ExecuteNonQuery()

        Finally
        Me.SqlConnection1.Close()

        ' Ending the session and the forms ticket together means the next request starts over at
        ' the site's Logon.aspx.
        Me.Session.Abandon()
        'Added for Forms Authentication and Authorization -------
        System.Web.Security.FormsAuthentication.SignOut()
        'End of Authentication and Authorization Code ----------
        End Try
        Me.Response.Write("<script>window.open('" & ResolveUrl("~/Logon.aspx") & "','_parent');</script>")

    End Sub

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Unload
    End Sub
End Class
