Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml

''' <summary>
''' Helpers both sites share: the connection string, system settings, names looked up by id,
''' the report logon and the script that opens and closes the sites' windows.
''' </summary>
Public Module ZENMERELGlobals

#Region " Connection "

    ''' <summary>
    ''' Reads appSettings conSource and conString. conString holds what the configuration tool
    ''' wrote: the connection string encrypted and in Base64. The result is also stored in
    ''' Application under SQLConnectionString.
    ''' </summary>
    Public Function LoadConnectionString() As String

        Dim conn As String
        Dim conSource As String
        Dim decoder As ImageDecoder

        Dim config As System.Collections.Specialized.NameValueCollection

        config = System.Configuration.ConfigurationManager.AppSettings
        conSource = config.Item("conSource")

        decoder = New ImageDecoder

        ' Case-sensitive compare: only the exact value "reg" reads the registry.
        If (String.Compare(conSource, "reg") = 0) Then

            Dim regKey As Microsoft.Win32.RegistryKey

            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\ZENMEREL\\REPORTEXEC\\1.0", False)

            If Not regKey Is Nothing Then
                conn = decoder.DecryptRegistry(regKey.GetValue("scs").ToString)
                regKey.Close()
            Else
                conn = ""
            End If

        Else
            Dim bytes As Byte()

            bytes = Convert.FromBase64String(config.Item("conString"))
            conn = decoder.DecryptString(bytes)
        End If

        If Not System.Web.HttpContext.Current Is Nothing Then
            System.Web.HttpContext.Current.Application.Item("SQLConnectionString") = conn
        End If

        Return conn

    End Function

    Private Function ConnectionString() As String
        Return CStr(HttpContext.Current.Application("SQLConnectionString"))
    End Function

    Public Function GetConnectionUserId() As String
        Return New SqlConnectionStringBuilder(ConnectionString()).UserID
    End Function

    Public Function GetConnectionPassword() As String
        Return New SqlConnectionStringBuilder(ConnectionString()).Password
    End Function

    ''' <summary>
    ''' Gives every table of the report, and of its subreports, the database logon of the site's
    ''' connection.
    ''' </summary>
    Public Sub Logon(ByVal report As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal server As String, ByVal database As String, ByVal userId As String, ByVal password As String)
        Dim logonInfo As CrystalDecisions.Shared.TableLogOnInfo

        For Each table As CrystalDecisions.CrystalReports.Engine.Table In report.Database.Tables
            logonInfo = table.LogOnInfo
            logonInfo.ConnectionInfo.ServerName = server
            logonInfo.ConnectionInfo.DatabaseName = database
            logonInfo.ConnectionInfo.UserID = userId
            logonInfo.ConnectionInfo.Password = password
            table.ApplyLogOnInfo(logonInfo)
        Next

        For Each section As CrystalDecisions.CrystalReports.Engine.Section In report.ReportDefinition.Sections
            For Each item As CrystalDecisions.CrystalReports.Engine.ReportObject In section.ReportObjects
                If item.Kind = CrystalDecisions.Shared.ReportObjectKind.SubreportObject Then
                    Dim subreport As CrystalDecisions.CrystalReports.Engine.SubreportObject = CType(item, CrystalDecisions.CrystalReports.Engine.SubreportObject)
                    Logon(subreport.OpenSubreport(subreport.SubreportName), server, database, userId, password)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The key the database procedures encrypt and decrypt protected columns with, from
    ''' appSettings EncryptionKey.
    ''' </summary>
    Public ReadOnly Property EncryptionKey() As String
        Get
            Return System.Configuration.ConfigurationManager.AppSettings("EncryptionKey")
        End Get
    End Property

#End Region

#Region " Settings and names "

    ''' <summary>
    ''' One value of the DataGet settings, Nothing when it is not set. With toUpper the value is
    ''' upper-cased, so callers compare it with upper-case text. With no connection string the
    ''' site's own is used.
    ''' </summary>
    Public Function LoadSystemSetting(ByVal FieldText As String, ByVal toUpper As Boolean, ByVal ConnectionString As String) As String
        Dim value As Object = ExecuteScalar("DataGet", "@dataType", FieldText, ConnectionString)
        If value Is Nothing OrElse value Is DBNull.Value Then Return Nothing
        If toUpper Then Return CStr(value).ToUpper()
        Return CStr(value)
    End Function

    Public Function GetGroupName(ByVal groupId As Integer) As String
        Dim value As Object = ExecuteScalar("Groupnameget", "@fk_Group", groupId)
        If value Is Nothing OrElse value Is DBNull.Value Then Return String.Empty
        Return CStr(value)
    End Function

    Public Function GetReportName(ByVal reportType As Integer) As String
        Dim value As Object = ExecuteScalar("ReportNameGet", "@pk_ReportType", reportType)
        If value Is Nothing OrElse value Is DBNull.Value Then Return String.Empty
        Return CStr(value)
    End Function

    Public Function getGroupId(ByVal reportId As Guid) As Integer
        Return ReportGroupId(reportId, Nothing)
    End Function

    ''' <summary>
    ''' The group a report belongs to, 0 when it is not found (ZENMERELPermissions.GetGroupID too).
    ''' </summary>
    Friend Function ReportGroupId(ByVal reportId As Guid, ByVal connectionString As String) As Integer
        Dim value As Object = ExecuteScalar("ReportGroupAndStatusGet", "@pk_Report", reportId, connectionString)
        If value Is Nothing OrElse value Is DBNull.Value Then Return 0
        Return CInt(value)
    End Function

    ''' <summary>
    ''' True when the report type has offline pages, as ReportTypeOfflineSupportGet tells. With
    ''' useCache the answer is kept in Application for the next call.
    ''' </summary>
    Public Function CheckOfflineSupport(ByVal reportType As Integer, ByVal useCache As Boolean) As Boolean
        Dim key As String = "OfflineSupport" & reportType.ToString()
        If useCache AndAlso Not HttpContext.Current.Application(key) Is Nothing Then
            Return CBool(HttpContext.Current.Application(key))
        End If
        Dim value As Object = ExecuteScalar("ReportTypeOfflineSupportGet", "@pk_ReportType", reportType)
        Dim result As Boolean = Not (value Is Nothing OrElse value Is DBNull.Value) AndAlso CBool(value)
        If useCache Then HttpContext.Current.Application(key) = result
        Return result
    End Function

    ''' <summary>
    ''' The first column of the procedure's first row, over the given connection or the site's own.
    ''' </summary>
    Friend Function ExecuteScalar(ByVal procedure As String, ByVal parameter As String, ByVal value As Object, Optional ByVal connectionString As String = Nothing) As Object
        If connectionString Is Nothing Then connectionString = ZENMERELGlobals.ConnectionString()
        Dim conn As New SqlConnection(connectionString)
        Dim cmd As New SqlCommand(procedure, conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue(parameter, value)
        Try
            conn.Open()
            Return cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
    End Function

#End Region

#Region " Session and dates "

    ''' <summary>
    ''' The client's time: server time plus Session("clientoffsetseconds"), 0 when unset.
    ''' </summary>
    Public Function GetClientDate() As Date
        Dim offset As Double = 0
        If Not HttpContext.Current Is Nothing AndAlso Not HttpContext.Current.Session Is Nothing AndAlso Not HttpContext.Current.Session("clientoffsetseconds") Is Nothing Then
            offset = CDbl(HttpContext.Current.Session("clientoffsetseconds"))
        End If
        Return DateTime.Now().AddSeconds(offset)
    End Function

    ''' <summary>
    ''' Drops the report that the last print left in Session("MyReport").
    ''' </summary>
    Public Sub ClearSessionReport()
        Dim report As Object = HttpContext.Current.Session("MyReport")
        If TypeOf report Is IDisposable Then
            CType(report, IDisposable).Dispose()
        End If
        HttpContext.Current.Session.Remove("MyReport")
    End Sub

    ''' <summary>
    ''' Writes the logout of the session's user (as Session_End does) and ends the session.
    ''' </summary>
    Public Sub LogoutUser(ByVal hostAddress As String, ByVal isNoDispatch As Boolean)
        Dim session As HttpSessionState = HttpContext.Current.Session
        Dim sqlcon As New SqlConnection(ConnectionString())
        Dim sqlc As New SqlCommand("dbo.[Logout]", sqlcon)
        sqlc.CommandType = CommandType.StoredProcedure
        sqlc.Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 50)).Value = session.SessionID
        sqlc.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = session.Item("userguid")
        sqlc.Parameters.Add(New SqlParameter("@IsNoDispatch", SqlDbType.Bit, 4)).Value = isNoDispatch
        sqlc.Parameters.Add(New SqlParameter("@auditMessage", SqlDbType.VarChar, 200)).Value = "Web: Logout Succeeded " & hostAddress
        Try
            sqlcon.Open()
            sqlc.ExecuteNonQuery()
        Finally
            sqlcon.Close()
        End Try
        session.Item("LogoutAuditMessage") = "Web: Logout Succeeded"
        session.Abandon()
    End Sub

#End Region

#Region " Windows and style "

    Public Sub OpenStandardWindow(ByVal page As Page, ByVal url As String)
        page.ClientScript.RegisterStartupScript(GetType(ZENMERELGlobals), "OpenStandardWindow", _
            "window.open('" & page.ResolveClientUrl(url) & "','_blank','resizable=yes,scrollbars=yes,toolbar=no,menubar=yes,status=yes');", True)
    End Sub

    Public Sub CloseStandardWindow(ByVal page As Page)
        page.ClientScript.RegisterStartupScript(GetType(ZENMERELGlobals), "CloseStandardWindow", "window.close();", True)
    End Sub

    Public Sub CloseStandardWindowRefreshParent(ByVal page As Page)
        page.ClientScript.RegisterStartupScript(GetType(ZENMERELGlobals), "CloseStandardWindowRefreshParent", _
            "if (window.opener && !window.opener.closed) { window.opener.location.reload(); } window.close();", True)
    End Sub

    ''' <summary>
    ''' Closes the pop-up window the page is shown in and reloads the page that opened it.
    ''' </summary>
    Public Sub RadWindowCloseRefreshParentWindow(ByVal page As Page)
        page.ClientScript.RegisterStartupScript(GetType(ZENMERELGlobals), "RadWindowCloseRefreshParentWindow", _
            "var w = window.frameElement ? window.parent : window.opener; if (w) { w.location.reload(); } if (window.frameElement) { window.frameElement.style.display = 'none'; } else { window.close(); }", True)
    End Sub

    ''' <summary>
    ''' Points the page's Style1 link at the skin of the session.
    ''' </summary>
    Public Sub LoadAppStyleSheet(ByVal page As Page)
        ' Style1 is an HtmlLink in a server head, an HtmlGenericControl elsewhere: both keep href as an attribute.
        Dim cssLink As System.Web.UI.HtmlControls.HtmlControl = TryCast(page.FindControl("Style1"), System.Web.UI.HtmlControls.HtmlControl)
        If Not cssLink Is Nothing Then
            cssLink.Attributes("href") = page.Request.ApplicationPath.TrimEnd("/"c) + "/Skins/" & HttpContext.Current.Session("skinname") & "/AppStyle.css"
        End If
    End Sub

    ''' <summary>
    ''' The site's address with its application path, ending in "/".
    ''' </summary>
    Public Function GetApplicationBaseUrl() As String
        Dim request As HttpRequest = HttpContext.Current.Request
        Return request.Url.GetLeftPart(UriPartial.Authority) & request.ApplicationPath.TrimEnd("/"c) & "/"
    End Function

#End Region

#Region " Files "

    ''' <summary>
    ''' The folder offline reports are synchronised from, from appSettings NetworkPath.
    ''' </summary>
    Public Function GetNetworkPath() As String
        Return System.Configuration.ConfigurationManager.AppSettings("NetworkPath")
    End Function

    ''' <summary>
    ''' The document store of a group as its file configuration names it. Group -1, or a group
    ''' with no configuration of its own, gets the site's default store.
    ''' </summary>
    Public Function getDocumentManagerObject(ByVal groupId As Integer) As DocumentManager
        Dim conn As New SqlConnection(ConnectionString())
        Dim cmd As New SqlCommand("dbo.[GroupFileConfigurationGet]", conn)
        Dim dr As SqlDataReader
        Dim accessType As Integer
        Dim configuration As New XmlDocument

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4)).Value = groupId
        Try
            conn.Open()
            dr = cmd.ExecuteReader()
            If Not dr.Read() Then
                Return Nothing
            End If
            accessType = CInt(dr("FileAccessType"))
            configuration.LoadXml(CStr(dr("FileConfiguration")))
            dr.Close()
        Finally
            conn.Close()
        End Try

        Return FileAccessFactory.GetDocumentObject(accessType, configuration.DocumentElement)
    End Function

    ''' <summary>
    ''' The page-relative address of an icon for files of the extension, written once into the
    ''' Data/Thumbnail folder (which Application_Start empties). Empty when no icon is found.
    ''' </summary>
    Public Function GetDefaultIconFileName(ByVal extension As String) As String
        Dim fileName As String = "Data/Thumbnail/" & extension.TrimStart("."c).ToLower() & ".ico"
        Dim path As String = HttpContext.Current.Server.MapPath("~/" & fileName)

        If Not File.Exists(path) Then
            Dim icon As System.Drawing.Icon = New DefaultIcon().GetIcon(extension.TrimStart("."c))
            If icon Is Nothing Then Return String.Empty
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            Using stream As New FileStream(path, FileMode.Create)
                icon.Save(stream)
            End Using
        End If
        Return fileName
    End Function

    ''' <summary>
    ''' The sites reach a UNC share with the rights of the account they run under; there is no
    ''' Windows logon to switch to here, so the share is used as that account.
    ''' </summary>
    Public Function ImpersonateUser(ByVal userName As String, ByVal domain As String, ByVal password As String) As Boolean
        Return True
    End Function

#End Region

#Region " Text "

    ''' <summary>
    ''' The text as an Integer, -1 when it is not a whole number.
    ''' </summary>
    Public Function ConvertToInteger(ByVal value As String) As Integer
        Dim result As Integer
        If Integer.TryParse(value, result) Then Return result
        Return -1
    End Function

    ''' <summary>
    ''' The text as a Decimal, -1 when it is not a number.
    ''' </summary>
    Public Function ConvertToDecimal(ByVal value As String) As Decimal
        Dim result As Decimal
        If Decimal.TryParse(value, result) Then Return result
        Return -1
    End Function

    ''' <summary>
    ''' Removes each of the characters in removeChars from the search text. wildcard "NONE" leaves
    ''' the text as it is, "BOTH", "LEFT" or "RIGHT" put % on those ends.
    ''' </summary>
    Public Function AlterTextForSearch(ByVal removeChars As String, ByVal text As String, ByVal wildcard As String) As String
        For Each c As Char In removeChars
            text = text.Replace(c.ToString(), String.Empty)
        Next
        Select Case wildcard.ToUpper()
            Case "BOTH"
                Return "%" & text & "%"
            Case "LEFT"
                Return "%" & text
            Case "RIGHT"
                Return text & "%"
            Case Else
                Return text
        End Select
    End Function

#End Region

End Module
