Imports System.Data.SqlClient

''' <summary>
''' Shows and saves the notes of the task whose id is in the request. When isEdit is 0, the page is
''' read-only.
''' </summary>
Public Class TaskNotes
    Inherits BasePage

    ''' <summary>
    ''' The empty override keeps BasePage's PreInit logic from running here.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Notes are loaded only on the first request, so text typed before a postback is not
        ' overwritten.
        If Not IsPostBack Then
            Call LoadNotes()
        End If

        ' Runs on every request. Only in read-only mode does it disable saving and apply the skin
        ' stylesheets.
        If Request("isEdit") = 0 Then
            tbNotes.IsReadOnly = True
            btnSave.Enabled = False
            LoadSkin(Me)
        End If
    End Sub

    ''' <summary>
    ''' Saves first; if SaveNotes throws, the window is not closed.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveNotes()
        RadWindowCloseRefreshParentWindow(Me)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RadWindowCloseRefreshParentWindow(Me)
    End Sub

    ' this is primarily used to load the appropriate stylesheet, based on skin choice
    Sub LoadSkin(ByRef aPage As System.Web.UI.Page)
        ' The master page must contain a link control named PeteDate, or the Href assignment
        ' fails.
        Dim mylink As System.Web.UI.HtmlControls.HtmlLink = aPage.Master.FindControl("PeteDate")
        mylink.Href = aPage.Request.ApplicationPath & "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/PetersDatePackage/StyleSheet1.css"

        'now link the application style, which could be a default theme OR an app theme (based on login's default theme
        LoadAppSkinStyleSheet()
    End Sub

    ''' <summary>
    ''' Points the master's Style1 link at the session skin. For example, skin "Dark" under "/app"
    ''' gives "/app/Skins/Dark/AppStyle.css".
    ''' </summary>
    Sub LoadAppSkinStyleSheet()
        'load the application theme, which could be an application theme OR a default user theme
        Dim mylink As System.Web.UI.HtmlControls.HtmlLink = Me.Master.FindControl("Style1")
        mylink.Href = Request.ApplicationPath & "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/AppStyle.css"
    End Sub

    ''' <summary>
    ''' Writes the text box contents through TaskUpdateNotes for the task in Request!id, the
    ''' shorthand for Request("id").
    ''' </summary>
    Private Sub SaveNotes()
        Dim cConn As New SqlConnection(Application("SQLConnectionString"))
        cConn.ConnectionString = Application("SQLConnectionString")

        Dim cCmd As New SqlCommand

        cCmd.CommandText = "dbo.[TaskUpdateNotes]"
        cCmd.CommandType = CommandType.StoredProcedure

        cCmd.Connection = cConn
        cCmd.Parameters.Add("@pk_Task", SqlDbType.Int)
        cCmd.Parameters.Add("@Notes", SqlDbType.Text)

        cCmd.Parameters("@pk_Task").Value = Request!id
        cCmd.Parameters("@Notes").Value = tbNotes.Text

        Try
            cConn.Open()
            cCmd.ExecuteNonQuery()
            cConn.Close()
        Catch ex As Exception
            ' Rethrowing passes the error to the caller while Finally still closes the connection.
            Throw
        Finally
            If cConn.State = ConnectionState.Open Then
                cConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads the task's Notes column through TaskNotesGet into the text box.
    ''' </summary>
    Private Sub LoadNotes()
        Dim dDataReader As SqlDataReader
        Dim cConn As New SqlConnection(Application("SQLConnectionString"))
        cConn.ConnectionString = Application("SQLConnectionString")

        Dim cCmd As New SqlCommand

        cCmd.CommandText = "dbo.[TaskNotesGet]"
        cCmd.CommandType = CommandType.StoredProcedure

        cCmd.Connection = cConn
        cCmd.Parameters.Add("@pk_Task", SqlDbType.Int)

        cCmd.Parameters("@pk_Task").Value = Request!id

        Try
            cConn.Open()
            ' CloseConnection makes closing the reader also close the connection.
            dDataReader = cCmd.ExecuteReader(CommandBehavior.CloseConnection)
            dDataReader.Read()
            ' A null Notes value leaves the text box empty.
            If dDataReader.Item("Notes") IsNot DBNull.Value Then
                tbNotes.Text = dDataReader.Item("Notes")
            End If
            dDataReader.Close()
        Catch ex As Exception

        Finally
            ' Cleanup runs whether or not loading failed. Errors caught above are discarded, so
            ' the page still renders. The Nothing check covers a failure before the reader was
            ' created.
            If dDataReader IsNot Nothing Then
                If dDataReader.IsClosed = False Then
                    dDataReader.Close()
                End If
            End If

            If cConn.State = ConnectionState.Open Then
                cConn.Close()
            End If
        End Try

    End Sub
End Class
