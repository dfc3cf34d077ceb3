Imports System.Web
Imports System.Web.UI
Imports System.Configuration
Imports System.IO

Public Class [Global]
    Inherits System.Web.HttpApplication

#Region " Component Designer Generated Code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        Dim sqlc As System.Data.SqlClient.SqlCommand
        Dim sqlcon As System.Data.SqlClient.SqlConnection
        Dim path As String = Server.MapPath("~/Data/Thumbnail")

        'Clean up the Zenmerel temp Thumbnail folder at AppStart
        If (Directory.Exists(path)) Then
            Dim fileArray As String() = Directory.GetFiles(path)
            For Each fileName As String In fileArray
                ' Each delete has its own Try, so one locked file does not stop the rest from
                ' being removed. Only files directly in the folder are deleted; subfolders are
                ' left.
                Try
                    File.Delete(fileName)
                Catch ex As Exception
                End Try
            Next
        End If

        ZENMERELGlobals.LoadConnectionString()
        ' The administration pages' error report (ZENMERELAppError) is mailed through this SMTP host.
        Application("bugSMTPhost") = ConfigurationManager.AppSettings("bugSMTPhost")

        sqlcon = New System.Data.SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        ' At startup every user is logged out in the database, whatever login state was left from
        ' before.
        sqlc = New System.Data.SqlClient.SqlCommand("LogoutAllUsers", sqlcon)
        sqlc.CommandType = CommandType.StoredProcedure
        sqlcon.Open()
        Try
            sqlc.ExecuteNonQuery()
        Finally
            sqlcon.Close()
        End Try
    End Sub

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the session is started

    End Sub

    Public Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires upon attempting to authenticate the use
    End Sub

    Public Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        ' The administration pages (Admin/) show their errors on their own error page, which reads the error itself.
        If Request.AppRelativeCurrentExecutionFilePath.StartsWith("~/Admin/", StringComparison.OrdinalIgnoreCase) Then
            Response.Clear()
            Server.Execute("~/Admin/ZENMERELAppError.aspx")
            Server.ClearError()
            Return
        End If
        Dim errorInfo = New Hashtable()

        ' When session state is available, the error is copied into the session before ClearError,
        ' so ShowError.aspx can still read it after the redirect.
        errorInfo.Add("expObj", Server.GetLastError())
        errorInfo.Add("PageUrl", Request.Url.ToString())
        errorInfo.Add("Machine", Server.MachineName)

        If (Context.Session IsNot Nothing) Then
            Session.Item("exception") = errorInfo
        End If
        ' Clearing the error stops ASP.NET from rendering its own error page in place of the
        ' redirect.
        Server.ClearError()
        Response.Redirect("~/ShowError.aspx")
    End Sub

    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the session ends
        Try
            ' Session_End runs without a request. Any failure here is swallowed, so a failed
            ' logout write is never reported.
            Dim sqlc As System.Data.SqlClient.SqlCommand
            Dim sqlcon As New System.Data.SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
            Dim message As String = ""
            'DE4479 Unstarted session causes log error at Logout
            If Session.Item("LogoutAuditMessage") IsNot Nothing Then
                message = CType(Session.Item("LogoutAuditMessage"), String)
            Else
                message = "Web: Logout Succeeded"
            End If

            ' Update 'SessionLogout'
            sqlc = New SqlClient.SqlCommand("Logout", sqlcon)
            sqlc.CommandText = "dbo.[Logout]"
            sqlc.CommandType = CommandType.StoredProcedure
            sqlc.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 50))
            sqlc.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            sqlc.Parameters.Add(New SqlClient.SqlParameter("@IsNoDispatch", SqlDbType.Bit, 4))
            sqlc.Parameters.Add(New SqlClient.SqlParameter("@auditMessage", SqlDbType.VarChar, 200))

            sqlcon.Open()
            Try
                sqlc.Parameters(0).Value = Session.SessionID
                sqlc.Parameters(1).Value = Session.Item("userguid")
                sqlc.Parameters("@IsNoDispatch").Value = 1
                sqlc.Parameters("@auditMessage").Value = message

                sqlc.ExecuteNonQuery()
            Finally
                sqlcon.Close()
            End Try

            ' The session is cleared only after the logout row has been written.
            Session.Clear()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Application_PreRequestHandlerExecute(ByVal sender As Object, _
   ByVal e As EventArgs)

        'gzc Compression filter
        Dim app As HttpApplication = TryCast(sender, HttpApplication)
        Dim pageName = app.Request.AppRelativeCurrentExecutionFilePath.ToString().ToUpper()
        Dim acceptEncoding As String = app.Request.Headers("Accept-Encoding")
        ' The current filter is captured before it is replaced, so the compressor wraps whatever
        ' filter is already set.
        Dim prevUncompressedStream As Stream = app.Response.Filter

        ' Only these pages are compressed. Each name must be written in upper case to match.
        If ((pageName = "~/DASHBOARD.ASPX") Or _
            (pageName = "~/REPORTING/CASEREPORTMAIN.ASPX") Or _
            (pageName = "~/REPORTING/CITATIONREPORTMAIN.ASPX") Or _
            (pageName = "~/REPORTING/ENTITYSINGLE.ASPX") Or _
            (pageName = "~/REPORTING/BOLOREPORTMAIN.ASPX") Or _
            (pageName = "~/MODULES/EVENTSHIFT/DAILYEVENTSINGLE.ASPX")) Then

            If Not (TypeOf app.Context.CurrentHandler Is Page) Then
                Return
            End If

            If (app.Request("HTTP_X_MICROSOFTAJAX") IsNot Nothing) Then
                Return
            End If

            If (acceptEncoding IsNot Nothing AndAlso acceptEncoding.Length > 0) Then
                acceptEncoding = acceptEncoding.ToLower()
                ' Deflate is checked first, so a header listing both gzip and deflate gets
                ' deflate. A bare "*" also selects deflate. With neither, the response goes out
                ' uncompressed and no header is added.
                If (acceptEncoding.Contains("deflate") OrElse acceptEncoding = "*") Then
                    'defalte
                    app.Response.Filter = New System.IO.Compression.DeflateStream(prevUncompressedStream, System.IO.Compression.CompressionMode.Compress)
                    ' Content-Encoding is only appended together with a compressing filter, so the
                    ' header always matches the body.
                    app.Response.AppendHeader("Content-Encoding", "deflate")
                ElseIf (acceptEncoding.Contains("gzip")) Then
                    'gzip
                    app.Response.Filter = New System.IO.Compression.GZipStream(prevUncompressedStream, System.IO.Compression.CompressionMode.Compress)
                    app.Response.AppendHeader("Content-Encoding", "gzip")
                End If
            End If
        End If

        ''Whitespace filter
        ' Set here, once the handler is known, and over the compressing filter, so the page's
        ' output loses its whitespace before it is compressed. The dashboard is in the list
        ' above, so its requests that are no Page or carry the MicrosoftAjax header have
        ' already returned and pass through unfiltered.
        If pageName = "~/DASHBOARD.ASPX" Then
            app.Response.Filter = New WhitespaceFilter(app.Response.Filter)
        End If
    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application ends. A failure while logging (Mono's HttpRuntime has no
        ' _theRuntime field) is swallowed, so the application can still shut down and restart.
        Try
            LogShutdownError()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LogShutdownError()
        Dim strConnstring As String

        ' If the connection string is not in Application state, the value returned by
        ' LoadConnectionString is used instead.
        If (Application("SQLConnectionString") Is Nothing) Then
            strConnstring = ZENMERELGlobals.LoadConnectionString()
        Else
            strConnstring = CType(Application("SQLConnectionString"), String)
        End If

        Dim strEnableLogging As String = LoadSystemSetting("EnableApplicationShutdownLogging", strConnstring)

        'If Application Shutdown Logging is enabled, write to event log
        If (strEnableLogging IsNot Nothing) Then
            ' LoadSystemSetting already upper-cases its result, so any casing of "true" enables
            ' logging. A missing setting (Nothing) disables it.
            If (strEnableLogging.ToUpper() = "TRUE") Then
                ' Reads non-public HttpRuntime fields by name through reflection. Logging stops
                ' quietly when the runtime instance comes back as Nothing.
                Dim runtime As System.Web.HttpRuntime = CType(GetType(System.Web.HttpRuntime).InvokeMember("_theRuntime", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.GetField, Nothing, Nothing, Nothing), System.Web.HttpRuntime)
                If (runtime Is Nothing) Then
                    Return
                End If

                Dim shutDownMessage As String = CType(runtime.GetType().InvokeMember("_shutDownMessage", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.GetField, Nothing, runtime, Nothing), String)
                Dim shutDownStack As String = CType(runtime.GetType().InvokeMember("_shutDownStack", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.GetField, Nothing, runtime, Nothing), String)

                ' The event source must exist before the EventLog below can write under it.
                If Not EventLog.SourceExists("JalveZo") Then
                    EventLog.CreateEventSource("JalveZo", "Application")
                End If

                Dim shutDownReason = System.Web.Hosting.HostingEnvironment.ShutdownReason
                Dim shutDownReasonString As String = ""

                'Translate the reason from an integer to text and display the shutdown reason.
                'Readability of the text log events is very important.

                Select Case (shutDownReason)
                    Case Web.ApplicationShutdownReason.BinDirChangeOrDirectoryRename
                        shutDownReasonString = "A change was made to the bin directory or the directory was renamed"

                    Case Web.ApplicationShutdownReason.BrowsersDirChangeOrDirectoryRename
                        shutDownReasonString = "A change was made to the App_browsers folder or the files contained in it"

                    Case Web.ApplicationShutdownReason.ChangeInGlobalAsax
                        shutDownReasonString = "A change was made in the global.asax file"

                    Case Web.ApplicationShutdownReason.ChangeInSecurityPolicyFile
                        shutDownReasonString = "A change was made in the code access security policy file"

                    Case Web.ApplicationShutdownReason.CodeDirChangeOrDirectoryRename
                        shutDownReasonString = "A change was made in the App_Code folder or the files contained in it"

                    Case Web.ApplicationShutdownReason.ConfigurationChange
                        shutDownReasonString = "A change was made to the application level configuration"

                    Case Web.ApplicationShutdownReason.HostingEnvironment
                        shutDownReasonString = "The hosting environment shut down the application"

                    Case Web.ApplicationShutdownReason.HttpRuntimeClose
                        shutDownReasonString = "A call to Close() was requested"

                    Case Web.ApplicationShutdownReason.IdleTimeout
                        shutDownReasonString = "The idle time limit was reached"

                    Case Web.ApplicationShutdownReason.InitializationError
                        shutDownReasonString = "An error in the initialization of the AppDomain"

                    Case Web.ApplicationShutdownReason.MaxRecompilationsReached
                        shutDownReasonString = "The maximum number of dynamic recompiles of a resource limit was reached"

                    Case Web.ApplicationShutdownReason.PhysicalApplicationPathChanged
                        shutDownReasonString = "A change was made to the physical path to the application"

                    Case Web.ApplicationShutdownReason.ResourcesDirChangeOrDirectoryRename
                        shutDownReasonString = "A change was made to the App_GlobalResources foldr or the files contained within it"

                    Case Web.ApplicationShutdownReason.UnloadAppDomainCalled
                        shutDownReasonString = "A call to UnloadAppDomain() was completed"

                    ' Any value not listed above, including None, is logged as unknown.
                    Case Else
                        shutDownReasonString = "Unknown shutdown reason"

                End Select

                'Write to the event log
                Dim M As New EventLog
                M.Source = "JalveZo"
                ' Example entry: the base directory, then "Reason: ...", then the private shutdown
                ' message and stack substituted for {0} and {1}.
                M.WriteEntry(String.Format(AppDomain.CurrentDomain.BaseDirectory & " " + vbCrLf + vbCrLf + _
                                           "Reason: " + shutDownReasonString + vbCrLf + vbCrLf + _
                                           "_shutDownMessage={0}" + vbCrLf + vbCrLf + _
                                           "_shutDownStack={1}", shutDownMessage, shutDownStack), EventLogEntryType.Information)

            End If
        End If
    End Sub

    Public Function LoadSystemSetting(ByVal FieldText As String, ByVal ConnectionString As String) As String
        Dim cmdUpdateOrgOption As New SqlClient.SqlCommand
        Dim strRtn As String
        Dim connUpdateOrgOptions As New SqlClient.SqlConnection(ConnectionString)

        With cmdUpdateOrgOption
            .Connection = connUpdateOrgOptions
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            connUpdateOrgOptions.Open()
            Try
                .Parameters(0).Value = FieldText
                ' ExecuteScalar returns the first column of the first row, or Nothing when the
                ' procedure returns no rows.
                Dim value As Object = .ExecuteScalar()
                If TypeOf value Is DBNull Then value = Nothing
                strRtn = CType(value, String)
                If Not strRtn Is Nothing Then
                    ' Results are upper-cased so callers compare against upper-case text.
                    strRtn = strRtn.ToUpper()
                End If
            Finally
                connUpdateOrgOptions.Close()
            End Try
        End With

        Return strRtn
    End Function

End Class
