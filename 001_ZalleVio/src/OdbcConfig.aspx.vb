''' <summary>
''' Lets the current user choose an ODBC query type, view and edit its stored DSN, user name,
''' password and active flag, and test an ODBC connection using the values typed in.
''' btnViewQuery_Click saves the chosen type id in ViewState, and both LoadQueryData and
''' UpdateQueryData read that value. A type must therefore be viewed before an update saves to the
''' right record. Each data method opens its own SqlConnection from the application connection
''' string and closes it in Finally. Visibility of pnlQueryConfig drives the flow: it is shown after
''' a view and hidden on cancel or update.
''' </summary>
Public Class OdbcConfig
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

        'Put user code to initialize the page here
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The source is reset on every request as text with the session value appended directly;
        ' for example, user 42 gives "SQL: exec OdbcQueryTypeList 42".
        ddQueryTypes.TableName = "SQL: exec OdbcQueryTypeList " & Session("userguid")
        ddQueryTypes.SetFocus()

    End Sub

    Private Sub btnViewQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewQuery.Click
        ' -1 is the no-selection value, so nothing is loaded and the panel keeps its current
        ' visibility.
        If ddQueryTypes.SelectedValue = -1 Then Exit Sub

        ' Keeping the id in ViewState means a later Update postback saves to the type that was
        ' loaded, even if the drop-down has changed since.
        ViewState("fk_OdbcQueryType") = ddQueryTypes.SelectedValue

        LoadQueryData()

        pnlQueryConfig.Visible = True

    End Sub

    ''' <summary>
    ''' Fills the form from the first row OdbcQueryGet returns for the user and stored type, then
    ''' hides any earlier test result.
    ''' </summary>
    Private Sub LoadQueryData()
        Dim SqlConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim SelectCommand As New SqlClient.SqlCommand
        Dim DReader As SqlClient.SqlDataReader = Nothing

        With SelectCommand
            .CommandText = "dbo.[OdbcQueryGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@pk_OdbcQueryType", SqlDbType.Int, 4)

            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = ViewState("fk_OdbcQueryType")

            Try
                SqlConnection.Open()
                DReader = .ExecuteReader
                ' Only one row is read; if none comes back, the text boxes and checkbox keep
                ' whatever they already held.
                If DReader.Read Then
                    lblNotes.Text = CType(DReader("Notes"), String)

                    tbDSN.Text = CType(DReader("DSN"), String)
                    tbPassword.Text = CType(DReader("Password"), String)
                    tbUserName.Text = CType(DReader("UserName"), String)

                    cbIsActive.Checked = CBool(DReader("IsActive"))
                End If
                SqlConnection.Close()
            Finally
                ' With no Catch, any error still propagates, but the reader and connection are
                ' closed first if the explicit Close was never reached.
                If Not DReader Is Nothing Then
                    If Not DReader.IsClosed Then
                        DReader.Close()
                    End If
                End If
                If SqlConnection.State <> ConnectionState.Closed Then
                    SqlConnection.Close()
                End If
            End Try

            ' Loading a query always clears the previous connection-test message.
            lblResults.Visible = False
            lblResults.Text = ""

        End With
    End Sub
    ''' <summary>
    ''' Saves the four edited fields for the type held in ViewState; errors are not caught here and
    ''' propagate to the page.
    ''' </summary>
    Private Sub UpdateQueryData()
        Dim SqlConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim UpdateCommand As New SqlClient.SqlCommand

        With UpdateCommand
            .CommandText = "dbo.[OdbcQueryUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_OdbcQueryType", SqlDbType.Int, 4)
            .Parameters.Add("@DSN", SqlDbType.VarChar, 50)
            .Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            .Parameters.Add("@Password", SqlDbType.VarChar, 50)
            .Parameters.Add("@IsActive", SqlDbType.Bit, 1)

            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = ViewState("fk_OdbcQueryType")

            .Parameters(2).Value = tbDSN.Text
            .Parameters(3).Value = tbUserName.Text
            .Parameters(4).Value = tbPassword.Text

            .Parameters(5).Value = cbIsActive.Checked

            Try
                SqlConnection.Open()
                .ExecuteNonQuery()
                SqlConnection.Close()
            Finally
                If SqlConnection.State <> ConnectionState.Closed Then
                    SqlConnection.Close()
                End If
            End Try

        End With
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        pnlQueryConfig.Visible = False

    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The panel is hidden first, and then the posted-back field values are saved.
        pnlQueryConfig.Visible = False

        UpdateQueryData()

    End Sub

    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click
        ' The test uses whatever is currently in the boxes, so unsaved edits can be tried before
        ' Update.
        Dim DSN As String = tbDSN.Text
        Dim UserName As String = tbUserName.Text
        Dim Password As String = tbPassword.Text

        Dim Connection As Odbc.OdbcConnection

        Try
            ' The builder combines the DSN, UID and PWD keys into one ODBC connection string.
            Dim Builder As New Odbc.OdbcConnectionStringBuilder()
            Builder.Dsn = DSN
            Builder("UID") = UserName
            Builder("PWD") = Password
            Connection = New Odbc.OdbcConnection(Builder.ConnectionString)
            ' Opening and then closing the connection is the whole test; any failure, such as a
            ' bad DSN or login, goes to the catch with its message HTML-encoded.
            Connection.Open()
            Connection.Close()
            lblResults.Text = "Successfully made connection."
        Catch ex As Exception
            lblResults.Text = "Failed. " & Server.HtmlEncode(ex.Message)
        End Try

        ' The label is shown for both outcomes, and LoadQueryData hides it again the next time a
        ' query is viewed.
        lblResults.Visible = True

    End Sub

End Class
