Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the running site (scripts/start-site.sh; address from SITE_URL, default
''' http://127.0.0.1:8080/) as a browser does: logon, Main and the navigation, a theme change, LogOut.
''' The seeded user is admin / admin (db/00-core.sql).
''' </summary>
Public Class SiteTests

    Friend Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")

    ''' <summary>A browser session: keeps the session cookie and tells where redirects ended.</summary>
    Friend Class Browser
        Inherits WebClient
        Private ReadOnly _cookies As New CookieContainer
        Public LastUrl As Uri

        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim request As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            request.CookieContainer = _cookies
            request.Timeout = 60000
            Return request
        End Function

        Protected Overrides Function GetWebResponse(ByVal request As WebRequest) As WebResponse
            Dim response As WebResponse = MyBase.GetWebResponse(request)
            LastUrl = response.ResponseUri
            Return response
        End Function

        Public Function [Get](ByVal page As String) As String
            Return DownloadString(SiteUrl & page)
        End Function

        ''' <summary>Posts the logon form the way its Log on button does.</summary>
        Public Function Logon(ByVal user As String, ByVal password As String) As String
            Dim form As String = [Get]("logon.aspx")
            Dim values As New Specialized.NameValueCollection
            For Each field As String In New String() {"__VIEWSTATE", "__EVENTVALIDATION", "__VIEWSTATEGENERATOR"}
                Dim m As Match = Regex.Match(form, "id=""" & field & """ value=""([^""]*)""")
                If m.Success Then values.Add(field, m.Groups(1).Value)
            Next
            values.Add("tbUserName", user)
            values.Add("tbPassword", password)
            values.Add("tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture))
            values.Add("btnLogon", "Log on")
            Return Encoding.UTF8.GetString(UploadValues(SiteUrl & "logon.aspx", values))
        End Function

        ''' <summary>
        ''' Posts back the form of <paramref name="html"/> (served at <paramref name="page"/>) with its hidden
        ''' fields and the given values, as a click on a button (one of the values) does.
        ''' </summary>
        Public Function Post(ByVal page As String, ByVal html As String, ByVal values As Specialized.NameValueCollection) As String
            For Each m As Match In Regex.Matches(html, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
                If values(m.Groups(1).Value) Is Nothing Then values.Add(m.Groups(1).Value, WebUtility.HtmlDecode(m.Groups(2).Value))
            Next
            Return Encoding.UTF8.GetString(UploadValues(SiteUrl & page, values))
        End Function
    End Class

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Dim b As New Browser
        Dim page As String = b.Logon("admin", "not-the-password")
        Assert.EndsWith("/logon.aspx", b.LastUrl.AbsolutePath)
        Assert.Contains("The user name or password is not correct.", page)
        b.Get("Dashboard.aspx")
        Assert.EndsWith("/logon.aspx", b.LastUrl.AbsolutePath)
    End Sub

    <Fact>
    Public Sub RightPasswordReachesMainAndNavigationAndLogOutEndsTheSession()
        Dim b As New Browser
        Dim page As String = b.Logon("admin", "admin")
        Assert.EndsWith("/frameleft.aspx", b.LastUrl.AbsolutePath)
        Assert.Contains("System Administrator", page)
        Assert.Contains("Admin/MiscellaneousConfigs.aspx", page)

        b.Get("LogOut.aspx")
        Assert.EndsWith("/logon.aspx", b.LastUrl.AbsolutePath)
        b.Get("frameleft.aspx")
        Assert.EndsWith("/logon.aspx", b.LastUrl.AbsolutePath)
    End Sub

    <Fact>
    Public Sub ThemeChangeIsSavedAndShownAtTheNextLogon()
        Dim b As New Browser
        b.Logon("admin", "admin")
        b.Get("Themes.aspx?themeid=2")
        b.Get("LogOut.aspx")

        Dim again As New Browser
        again.Logon("admin", "admin")
        Assert.Contains("Theme: NightTheme", again.Get("Dashboard.aspx"))
        Assert.Contains("App_Themes/NightTheme/AppStyle.css", again.Get("Dashboard.aspx"))

        again.Get("Themes.aspx?themeid=1")
        Assert.Contains("Theme: DefaultTheme", again.Get("Dashboard.aspx"))
    End Sub

    ''' <summary>
    ''' The pages sit at the paths the code links (Modules/&lt;Module&gt;/, Reporting/), and a page's own relative
    ''' link (OutsideCrimeAdded's No: ../../Dashboard.aspx) reaches its target.
    ''' </summary>
    <Fact>
    Public Sub PagesOpenAtTheLinkedPathsAndRelativeLinksReachTheirTargets()
        Dim b As New Browser
        b.Logon("admin", "admin")
        For Each page As String In New String() {"Modules/Clery/CleryReportsReviewList.aspx", "Modules/EventShift/ShiftInformationGroup.aspx?groupid=1",
                                                  "Modules/EmergencyResponse/EmergencyResponseSearch.aspx", "Modules/Investigation/Investigation.aspx",
                                                  "Reporting/ActiveTrespassPrintPrep.aspx", "Modules/EventShift/DailyEventSingleAdded.aspx?groupid=1"}
            b.Get(page)
            Assert.Equal("/" & page.Split("?"c)(0), b.LastUrl.AbsolutePath)
        Next
        Dim added As String = b.Get("Modules/Clery/OutsideCrimeAdded.aspx?groupid=1")
        Dim no As String = Regex.Match(added, "name=""([^""]*btnNo)""").Groups(1).Value
        b.Post("Modules/Clery/OutsideCrimeAdded.aspx?groupid=1", added, New Specialized.NameValueCollection From {{no, "No"}})
        Assert.Equal("/Dashboard.aspx", b.LastUrl.AbsolutePath)
    End Sub

    ''' <summary>
    ''' A user who must change the password is sent to PasswordChangeContainer; PasswordChange.aspx refuses a wrong
    ''' old password, stores the new one, and the user logs on with it.
    ''' </summary>
    <Fact>
    Public Sub PasswordChangeStoresTheNewPasswordForTheNextLogon()
        Dim name As String = "pw" & Date.Now.Ticks Mod 100000000
        Dim userId As Object = Sql("INSERT INTO `User` (`User`, Password) VALUES (@name, @hash); SELECT LAST_INSERT_ID();", "@name", name, "@hash", "old-pass".GetHashCode)
        Sql("INSERT INTO PasswordChangeAlert (fk_User) VALUES (@id)", "@id", userId)

        Dim b As New Browser
        b.Logon(name, "old-pass")
        Assert.EndsWith("/PasswordChangeContainer.aspx", b.LastUrl.AbsolutePath)
        Dim form As String = b.Get("PasswordChange.aspx")
        Dim wrong As String = b.Post("PasswordChange.aspx", form, New Specialized.NameValueCollection From {
            {"tbOldPassword", "not-it"}, {"tbNewPassword", "new-pass"}, {"tbConfirmPassword", "new-pass"}, {"btnSave", "Change Password"}})
        Assert.Contains("The old password is not correct.", wrong)
        Assert.Contains("Your password is changed.", b.Post("PasswordChange.aspx", form, New Specialized.NameValueCollection From {
            {"tbOldPassword", "old-pass"}, {"tbNewPassword", "new-pass"}, {"tbConfirmPassword", "new-pass"}, {"btnSave", "Change Password"}}))

        Dim again As New Browser
        again.Logon(name, "new-pass")
        Assert.EndsWith("/frameleft.aspx", again.LastUrl.AbsolutePath)
    End Sub

    <Fact>
    Public Sub VersionPopUpShowsTheRunningVersion()
        Dim b As New Browser
        b.Logon("admin", "admin")
        Assert.Contains("Your version is 1.0.0.0.", b.Get("VersionPopUp.aspx"))
    End Sub

    <Fact>
    Public Sub ViolationTreeListsTheViolations()
        Dim name As String = "Loitering " & Date.Now.Ticks Mod 100000000
        Dim parent As Object = Sql("INSERT INTO h_Violation (Violation, Abbreviation) VALUES ('Conduct', 'CO'); SELECT LAST_INSERT_ID();")
        Sql("INSERT INTO h_Violation (Violation, Abbreviation, ParentID, FineAmount) VALUES (@name, 'LO', @parent, 40)", "@name", name, "@parent", parent)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Assert.Contains(name, b.Get("TreeOffline.aspx?tablename=Violation"))
    End Sub

    ''' <summary>
    ''' ReportExportHandler serves TempReports/*.pdf from the PDF a page left in the session (TrespassLetterPrint's
    ''' barring notice), and sends a session without one back to main.aspx.
    ''' </summary>
    <Fact>
    Public Sub ReportExportHandlerServesTheSessionsPdf()
        Dim b As New Browser
        b.Logon("admin", "admin")
        b.Get("TempReports/Report-1.pdf")
        Assert.EndsWith("/frameleft.aspx", b.LastUrl.AbsolutePath)
        b.Get("TrespassLetterPrint.aspx?reportid=" & Guid.NewGuid().ToString() & "&printtype=1&entityid=1")
        Dim pdf As Byte() = b.DownloadData(SiteUrl & "TempReports/Report-1.pdf")
        Assert.Equal("application/pdf", b.ResponseHeaders("Content-Type"))
        Assert.Equal("%PDF", System.Text.Encoding.ASCII.GetString(pdf, 0, 4))
    End Sub

    ''' <summary>
    ''' An error of an administration page shows ZENMERELAppError; its "Send error report" mails the report through
    ''' the host of appSettings bugSMTPhost (127.0.0.1, on SMTP's port 25, which System.Web.Mail uses).
    ''' </summary>
    <Fact>
    Public Sub AdminPageErrorReportIsMailed()
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 25)
        listener.Start()
        Try
            Dim mail As Threading.Tasks.Task(Of String) = CleryInvestigationTests.ReceiveOneMail(listener)
            Dim b As New Browser
            b.Logon("admin", "admin")
            Dim page As String = b.Get("Admin/Group.aspx?groupid=abc")
            Dim doing As String = "Opened group abc " & Guid.NewGuid().ToString("N")
            Dim values As New Specialized.NameValueCollection From {{"TextBox1", doing}, {"Button1", "Send error report"}}
            Assert.Contains("The error report has been sent.", b.Post("Admin/ZENMERELAppError.aspx", page, values))
            Assert.True(mail.Wait(20000), "no mail arrived")
            Assert.Contains(doing, mail.Result)
            Assert.Contains("Input string was not in a correct format.", mail.Result)
        Finally
            listener.Stop()
        End Try
    End Sub

    ''' <summary>Runs SQL on the site's database (through the SQL Server stand-in); returns the first value.</summary>
    Friend Shared Function Sql(ByVal text As String, ByVal ParamArray nameValues() As Object) As Object
        Using conn As New SqlClient.SqlConnection("Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026")
            Dim cmd As New SqlClient.SqlCommand(text, conn)
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' With EnableApplicationShutdownLogging on, Application_End logs the shutdown; the site must still
    ''' come back after a restart (a change of the site folder's web.config restarts it).
    ''' </summary>
    <Fact>
    Public Sub SiteRestartsWithShutdownLoggingOn()
        Dim siteFolder As String = If(Environment.GetEnvironmentVariable("SITE_FOLDER"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../out/site"))
        SetSetting("EnableApplicationShutdownLogging", "TRUE")
        Try
            File.SetLastWriteTimeUtc(Path.Combine(siteFolder, "web.config"), Date.UtcNow)
            Threading.Thread.Sleep(3000)
            Dim b As New Browser
            b.Logon("admin", "admin")
            Assert.EndsWith("/frameleft.aspx", b.LastUrl.AbsolutePath)
        Finally
            SetSetting("EnableApplicationShutdownLogging", "FALSE")
        End Try
    End Sub

    Private Shared Sub SetSetting(ByVal dataType As String, ByVal data As String)
        Using conn As New SqlClient.SqlConnection("Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026")
            Dim cmd As New SqlClient.SqlCommand("DataUpdate", conn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@dataType", dataType)
            cmd.Parameters.AddWithValue("@data", data)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
