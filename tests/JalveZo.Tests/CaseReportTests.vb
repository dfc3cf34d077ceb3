Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' The case report through the running site (SITE_URL, default http://127.0.0.1:8080/), logged on
''' as admin: a new report from the link the module master builds, its save and reload, its print
''' through RunReport, the dispatch call report, the report's contacts print and the review popup.
''' </summary>
Public Class CaseReportTests

    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private Const Db As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"
    Private Const C As String = "ctl00$ContentPlaceHolder1$"
    Private Const PrintOptions As String = "&IsShowPhoto=false&IsHideJuvenile=false&PrintAddress=true&IsPrintSupplement=false" &
        "&IsContacts=false&IsProperty=false&IsVehicles=false&IsNarrative=false&IsJuvenile=true&IsFullNarrative=false" &
        "&IsPrintReviewers=true&PrintSSN=false&SupplementIDs="

    ''' <summary>A browser session that keeps its cookie, its last page and where it ended.</summary>
    Private Class Browser
        Inherits WebClient
        Private ReadOnly _cookies As New CookieContainer
        Public LastUrl As Uri
        Public Page As String

        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim request As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            request.CookieContainer = _cookies
            request.Timeout = 120000
            Return request
        End Function

        Protected Overrides Function GetWebResponse(ByVal request As WebRequest) As WebResponse
            Dim response As WebResponse = MyBase.GetWebResponse(request)
            LastUrl = response.ResponseUri
            Return response
        End Function

        Public Function Open(ByVal page As String) As String
            Me.Page = DownloadString(SiteUrl & page)
            Return Me.Page
        End Function

        ''' <summary>The last page's fields (inputs and the selected options) as the browser sends them, changed by fields.</summary>
        Public Function Post(ByVal ParamArray fields() As String) As String
            Dim values As New Specialized.NameValueCollection
            For Each m As Match In Regex.Matches(Page, "<input\s((?:[^>""]|""[^""]*"")*)>")
                Dim name As Match = Regex.Match(m.Groups(1).Value, "name=""([^""]*)""")
                Dim type As Match = Regex.Match(m.Groups(1).Value, "type=""([^""]*)""")
                Dim value As Match = Regex.Match(m.Groups(1).Value, "value=""([^""]*)""")
                If name.Success AndAlso Not (type.Success AndAlso "submit button image checkbox radio".Contains(type.Groups(1).Value)) Then
                    values(WebUtility.HtmlDecode(name.Groups(1).Value)) = If(value.Success, WebUtility.HtmlDecode(value.Groups(1).Value), "")
                End If
            Next
            For Each m As Match In Regex.Matches(Page, "<select[^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
                Dim opt As Match = Regex.Match(m.Groups(2).Value, "<option[^>]*selected[^>]*value=""([^""]*)""|<option[^>]*value=""([^""]*)""[^>]*selected")
                If Not opt.Success Then opt = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""")
                If opt.Success Then values(WebUtility.HtmlDecode(m.Groups(1).Value)) = WebUtility.HtmlDecode(opt.Groups(1).Value & opt.Groups(2).Value)
            Next
            For i As Integer = 0 To fields.Length - 2 Step 2
                values(fields(i)) = fields(i + 1)
            Next
            Page = Encoding.UTF8.GetString(UploadValues(LastUrl, values))
            Return Page
        End Function

        Public Shared Function LoggedOn(Optional ByVal user As String = "admin") As Browser
            Dim b As New Browser
            b.Open("logon.aspx")
            b.Post("tbUserName", user, "tbPassword", "admin", "btnLogon", "Log on",
                   "tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture))
            Return b
        End Function
    End Class

    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using conn As New SqlClient.SqlConnection(Db)
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Sub AssertNoError(ByVal b As Browser)
        Assert.DoesNotContain("ShowError", b.LastUrl.AbsolutePath)
        Assert.DoesNotContain("An error occurred", b.Page)
    End Sub

    ''' <summary>A new group with group 1's modules and two review levels; returns its key.</summary>
    Private Shared Function NewReviewGroup(ByVal name As String) As Integer
        Dim group As Integer = CInt(Scalar("INSERT INTO `Group` (`Group`) VALUES (@p0); SELECT LAST_INSERT_ID()", name))
        Scalar("INSERT INTO GroupModule (fk_Group, fk_Module, IsReader, IsPrinter, IsWriter) SELECT @p0, fk_Module, 1, 1, 1 FROM GroupModule WHERE fk_Group = 1", group)
        Scalar("INSERT INTO ReviewGroupLevel (fk_Group, ReviewLevel, LevelName) VALUES (@p0, 1, 'Sergeant'), (@p0, 2, 'Lieutenant')", group)
        Return group
    End Function

    ''' <summary>A new case report from the module link, its synopsis and fire section saved with the
    ''' side Save; returns the report id.</summary>
    Private Shared Function SavedCaseReport(ByVal b As Browser, ByVal synopsis As String) As String
        b.Open("Reporting/CaseReportMain.aspx?refreshp=y&groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        Assert.NotEqual("", reportId)
        b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "tbReportSynopsis$Textbox1", synopsis,
               C & "tbStreetName$Textbox1", "Elm", C & "cbFire", "on", C & "tbIgnitionLocation$Textbox1", "Boiler room")
        AssertNoError(b)
        Return reportId
    End Function

    ''' <summary>A case report started from the link is created, saved and shows its values when opened again.</summary>
    <Fact>
    Public Sub NewCaseReportSavesAndOpensWithItsValues()
        Dim b As Browser = Browser.LoggedOn()
        Dim synopsis As String = "Window broken " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim reportId As String = SavedCaseReport(b, synopsis)
        Assert.Equal(synopsis, Scalar("SELECT Synopsis FROM CaseReport WHERE fk_Report = @p0", reportId))

        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        AssertNoError(b)
        Assert.Contains(synopsis, b.Page)
        Assert.Contains("Boiler room", b.Page)
        Assert.Contains(CStr(Scalar("SELECT ReferenceNumber FROM Report WHERE pk_Report = @p0", reportId)), b.Page)
    End Sub

    ''' <summary>RunReport prints the case report through UberReport: the PDF lists its sections and the data entered.</summary>
    <Fact>
    Public Sub RunReportPdfListsTheSectionsAndTheData()
        Dim b As Browser = Browser.LoggedOn()
        Dim synopsis As String = "Door forced " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim reportId As String = SavedCaseReport(b, synopsis)

        b.Open("RunReport.aspx?reportid=" & reportId & "&format=pdf" & PrintOptions)
        AssertNoError(b)
        Dim data As String = Regex.Match(b.Page, "data:application/pdf;base64,([A-Za-z0-9+/=]+)").Groups(1).Value
        Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(Convert.FromBase64String(data))
        Assert.StartsWith("%PDF", pdf)
        For Each expected As String In {"Case Report", "Vehicles", "Narrative", synopsis, "Boiler room", "Elm"}
            Assert.Contains(expected, pdf)
        Next
    End Sub

    ''' <summary>The incident's dates and times (each time with its date box, one date without a time) are
    ''' saved, shown again when the report is opened and printed by RunReport.</summary>
    <Fact>
    Public Sub IncidentDatesAndTimesAreSavedShownAndPrinted()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = SavedCaseReport(b, "Dated " & Guid.NewGuid().ToString("N").Substring(0, 8))
        b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "dtID$DateTextBox", "12/3/2026", C & "tmID$TimeBox", "9:15 PM",
               C & "dtIOB$DateTextBox", "12/2/2026", C & "tmIOB$TimeBox", "8:40 PM", C & "dtIOE$DateTextBox", "12/3/2026")
        AssertNoError(b)
        Assert.Equal(New Date(2026, 12, 3, 21, 15, 0), CDate(Scalar("SELECT DateReported FROM CaseReport WHERE fk_Report = @p0", reportId)))
        Assert.Equal(New Date(2026, 12, 3), CDate(Scalar("SELECT OccurredBefore FROM CaseReport WHERE fk_Report = @p0", reportId)))

        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        AssertNoError(b)
        Assert.Contains("value=""12/2/2026"" name=""" & C & "dtIOB$DateTextBox""", b.Page)
        Assert.Contains("value=""9:15 PM"" name=""" & C & "tmID$TimeBox""", b.Page)

        b.Open("RunReport.aspx?reportid=" & reportId & "&format=pdf" & PrintOptions)
        Dim data As String = Regex.Match(b.Page, "data:application/pdf;base64,([A-Za-z0-9+/=]+)").Groups(1).Value
        Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(Convert.FromBase64String(data))
        Assert.Contains("12/3/2026 9:15", pdf)
        Assert.Contains("12/2/2026 8:40", pdf)
    End Sub

    ''' <summary>The time boxes with no date box of their own (theft: subject in and out of the office, injury: officer
    ''' dispatched and arrived, fire: all clear) are saved on the incident date and show their times again.</summary>
    <Fact>
    Public Sub TimesWithoutTheirOwnDateAreSavedOnTheIncidentDate()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = SavedCaseReport(b, "Timed " & Guid.NewGuid().ToString("N").Substring(0, 8))
        b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "dtID$DateTextBox", "12/3/2026", C & "cbTheft", "on", C & "cbInjury", "on",
               C & "tmOffIn$TimeBox", "10:05 PM", C & "tmOffOut$TimeBox", "10:40 PM", C & "timeDispatched$TimeBox", "9:20 PM",
               C & "timeArrived$TimeBox", "9:30 PM", C & "tmAllC$TimeBox", "11:00 PM")
        AssertNoError(b)
        Assert.Equal(New Date(2026, 12, 3, 22, 5, 0), CDate(Scalar("SELECT TimeSubjectEnteredOffice FROM TheftInfoReport WHERE fk_Report = @p0", reportId)))
        Assert.Equal(New Date(2026, 12, 3, 21, 30, 0), CDate(Scalar("SELECT OfficerArrivedDate FROM InjuryInfoReport WHERE fk_Report = @p0", reportId)))
        Assert.Equal(New Date(2026, 12, 3, 23, 0, 0), CDate(Scalar("SELECT TimeAllClear FROM FireInfoReport WHERE fk_Report = @p0", reportId)))

        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        AssertNoError(b)
        For Each box As String In {"tmOffIn=10:05 PM", "tmOffOut=10:40 PM", "timeDispatched=9:20 PM", "timeArrived=9:30 PM", "tmAllC=11:00 PM"}
            Assert.Contains("value=""" & box.Split("="c)(1) & """ name=""" & C & box.Split("="c)(0) & "$TimeBox""", b.Page)
        Next
        Assert.Contains("value=""12/3/2026"" name=""" & C & "dtID$DateTextBox""", b.Page)
    End Sub

    ''' <summary>RunReport's print names the recorder chosen on the report, not the user who made it.</summary>
    <Fact>
    Public Sub RunReportNamesTheChosenRecorder()
        Dim recorder As String = "rec" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Scalar("INSERT INTO `User` (`User`) VALUES (@p0)", recorder)
        Dim userId As Object = Scalar("SELECT pk_User FROM `User` WHERE `User` = @p0", recorder)
        Scalar("INSERT INTO GroupMember (fk_Group, fk_Member) VALUES (1, @p0)", userId)
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = SavedCaseReport(b, "Recorded " & Guid.NewGuid().ToString("N").Substring(0, 8))
        b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "ddUserList$Item", userId.ToString())
        AssertNoError(b)

        b.Open("RunReport.aspx?reportid=" & reportId & "&format=pdf" & PrintOptions)
        Dim data As String = Regex.Match(b.Page, "data:application/pdf;base64,([A-Za-z0-9+/=]+)").Groups(1).Value
        Assert.Contains(recorder, Text.Encoding.GetEncoding(28591).GetString(Convert.FromBase64String(data)))
    End Sub

    ''' <summary>The second and third fire tabs show their own panel and hide the others.</summary>
    <Fact>
    Public Sub FireTabsShowTheirPanel()
        Dim b As Browser = Browser.LoggedOn()
        SavedCaseReport(b, "Fire tabs " & Guid.NewGuid().ToString("N").Substring(0, 8))
        b.Post(C & "TabStrip2", "1")
        AssertNoError(b)
        Assert.Contains("tbAlarmPoint", b.Page)
        Assert.DoesNotContain("tbIgnitionLocation", b.Page)
        Assert.DoesNotContain("tbWhoExtinguishedFire", b.Page)
        b.Post(C & "TabStrip2", "2")
        Assert.Contains("tbWhoExtinguishedFire", b.Page)
        Assert.DoesNotContain("tbAlarmPoint", b.Page)
    End Sub

    ''' <summary>The related number, recorder, disposition, an injury field and the damage amount are kept:
    ''' the reopened report and its RunReport PDF show them, the header names the recorder, group and status.</summary>
    <Fact>
    Public Sub KeptFieldsShowAfterReopeningAndInThePrint()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("Reporting/CaseReportMain.aspx?refreshp=y&groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        Dim related As String = "REL-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "tbReportSynopsis$Textbox1", "Slipped on ice",
               C & "txtRelatedNumber$Textbox1", related, C & "ddUserList$Item", "1", C & "ddDisposition$Item", "3",
               C & "cbInjury", "on", C & "tbSurfaceCondition$Textbox1", "Icy steps", C & "cbDamage", "on", C & "tbEstDamage$Textbox1", "125.50")
        AssertNoError(b)

        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        AssertNoError(b)
        Assert.Contains("value=""" & related & """", b.Page)
        Assert.Matches("ddUserList\$Item""[^>]*>\s*(<option[^>]*>[^<]*</option>)*<option value=""1"" selected=""selected"">", b.Page)
        Assert.Matches("lblRecorder"">[^<]+<", b.Page)
        Assert.Contains("lblGroup"">Administration<", b.Page)
        Assert.Contains("lblStatus"">102<", b.Page)

        b.Open("RunReport.aspx?reportid=" & reportId & "&format=pdf" & PrintOptions)
        Dim data As String = Regex.Match(b.Page, "data:application/pdf;base64,([A-Za-z0-9+/=]+)").Groups(1).Value
        ' The PDF's long lines go on in lines of their own ("(  " ...): joined here.
        Dim pdf As String = Regex.Replace(Text.Encoding.GetEncoding(28591).GetString(Convert.FromBase64String(data)), "\) '\n\(  ", "")
        For Each expected As String In {related, "Disposition: Referred", "SurfaceCondition: Icy steps", "DamageAmount: 125.5"}
            Assert.Contains(expected, pdf)
        Next
    End Sub

    ''' <summary>A call saved by the dispatch program (its save makes the call's report) opens with its dispatch number; its
    ''' contacts print lists the call's contacts.</summary>
    <Fact>
    Public Sub DispatchCallReportAndItsContactsPrintOpen()
        Dim callId As Object = Scalar("CALL Dispatch_V2_SecurityCall_Save(0, 1, 1, NOW(), NULL, 1, NULL, NULL, 'Gym', NULL, 'Ann', NULL, 'Lee', NULL, 'noise', NULL)")
        Dim reportId As String = Scalar("SELECT fk_Report FROM DispatchCall WHERE pk_DispatchCall = @p0", callId).ToString()
        Dim lastName As String = "Zeller" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Scalar("INSERT INTO Entity (fk_Report, FirstName, LastName) VALUES (@p0, 'Ann', @p1)", reportId, lastName)
        Dim b As Browser = Browser.LoggedOn()

        b.Open("DispatchCallReportMain.aspx?reportid=" & reportId & "&groupid=1")
        AssertNoError(b)
        Assert.Contains(CStr(Scalar("SELECT DispatchNumber FROM DispatchCall WHERE pk_DispatchCall = @p0", callId)), b.Page)

        b.Open("Reporting/ReportContactPrint.aspx?reportid=" & reportId)
        AssertNoError(b)
        Assert.Contains(lastName, b.Page)
    End Sub

    ''' <summary>With case reports reviewed and one review level in the group, the toolbar's Finish saves the
    ''' report and sends it to the first level.</summary>
    <Fact>
    Public Sub FinishSendsTheReportToReview()
        Scalar("INSERT INTO ReportTypeReview (fk_ReportType, IsReviewed) VALUES (103, 1) ON DUPLICATE KEY UPDATE IsReviewed = 1")
        Scalar("INSERT IGNORE INTO ReviewGroupLevel (fk_Group, ReviewLevel, LevelName) VALUES (1, 1, 'Sergeant')")
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = SavedCaseReport(b, "Finished " & Guid.NewGuid().ToString("N").Substring(0, 8))

        b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Finish", C & "tbStreetName$Textbox1", "Oak")
        AssertNoError(b)
        Assert.Equal(1, CInt(Scalar("SELECT ReviewLevel FROM ReviewReport WHERE fk_Report = @p0", reportId)))
        Assert.Equal(105, CInt(Scalar("SELECT fk_ReportStatus FROM Report WHERE pk_Report = @p0", reportId)))
        Assert.Equal("Oak", Scalar("SELECT Street FROM CaseReport WHERE fk_Report = @p0", reportId))
    End Sub

    ''' <summary>The toolbar's tabs clicked in headless Chromium, in a group with two review levels: the level 1
    ''' reviewer's Send forward takes a report in review to level 2 and the level 2 reviewer's Send back returns it;
    ''' Send to creator with the reason its dialog hands back puts it in progress out of review; Mark complete on the
    ''' last level completes another out of review, whose Print opens its PDF; the creator's Delete removes a third.</summary>
    <Fact>
    Public Sub ToolBarTabsSendCompleteDeleteAndPrintTheReport()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim group As Integer = NewReviewGroup("Review " & tag)
        Dim reviewer(2) As CleryInvestigationTests.Browser
        For level As Integer = 1 To 2
            Dim user As Integer = CInt(Scalar("INSERT INTO `User` (`User`, Password) SELECT @p0, Password FROM `User` WHERE `User` = 'admin'; SELECT LAST_INSERT_ID()", "rev" & level & tag))
            Scalar("INSERT INTO GroupMember (fk_Group, fk_Member, IsGroup) VALUES (@p0, @p1, 0); INSERT INTO GroupMemberRole (fk_GroupMember, fk_Role) VALUES (LAST_INSERT_ID(), 115)", group, user)
            Scalar("INSERT INTO Reviewer (fk_Group, ReviewLevel, fk_User) VALUES (@p0, @p1, @p2)", group, level, user)
            reviewer(level) = New CleryInvestigationTests.Browser
            reviewer(level).Logon("rev" & level & tag)
        Next
        Dim reports(2) As String
        For i As Integer = 0 To 2
            reports(i) = Guid.NewGuid().ToString()
            Scalar("CALL ReportNew(1, @p0, 103, @p1, @p2)", reports(i), group, "RV-" & reports(i).Substring(0, 8))
            If i < 2 Then Scalar("CALL ReportPublish(1, @p0); CALL ReviewReportInsert(@p0, @p1)", reports(i), i + 1)
        Next
        Dim level0 As String = "SELECT ReviewLevel FROM ReviewReport WHERE fk_Report = @p0"
        Dim status As String = "SELECT fk_ReportStatus FROM Report WHERE pk_Report = @p0"

        ClickTab(reviewer(1), group, reports(0), "Send forward")
        Assert.Equal("/Reporting/ReviewLevelChanged.aspx", reviewer(1).LastUrl.AbsolutePath)
        Assert.Equal(2, CInt(Scalar(level0, reports(0))))
        ClickTab(reviewer(2), group, reports(0), "Send back")
        Assert.Equal(1, CInt(Scalar(level0, reports(0))))
        ' The dialog's OK hands the chosen reason to the callback of the page that opened it.
        Dim reason As String = Regex.Match(reviewer(1).RunInChromium("ReviewLevelSendToCreator.aspx",
            "window.opener = {radDialog: {Callback: function (d, v) { document.title = 'reason|' + v; }}}; addEventListener('submit', function (e) { e.preventDefault(); }, true);" &
            "addEventListener('load', function () { document.getElementById('ddReason').selectedIndex = 1; document.getElementById('btnOK').click(); });"), "<title>reason\|([^<]*)</title>").Groups(1).Value
        Assert.Equal("Incomplete", reason)
        ClickTab(reviewer(1), group, reports(0), "Send to creator", "window[radDialog.Callback](radDialog, '" & reason & "');")
        Assert.Equal(102, CInt(Scalar(status, reports(0))))
        Assert.Null(Scalar(level0, reports(0)))

        ClickTab(reviewer(2), group, reports(1), "Mark complete")
        Assert.Equal(110, CInt(Scalar(status, reports(1))))
        Assert.Null(Scalar(level0, reports(1)))
        Dim print As String = ClickTab(reviewer(2), group, reports(1), "Print")
        Dim data As String = Regex.Match(reviewer(2).Get(print.TrimStart("/"c)), "data:application/pdf;base64,([A-Za-z0-9+/=]+)").Groups(1).Value
        Assert.StartsWith("%PDF", Text.Encoding.GetEncoding(28591).GetString(Convert.FromBase64String(data)))

        Dim creator As New CleryInvestigationTests.Browser
        creator.Logon()
        ClickTab(creator, group, reports(2), "Delete")
        Assert.Equal(111, CInt(Scalar(status, reports(2))))
    End Sub

    ''' <summary>Reviewers holding only the group's Supervisor and Reviewing Supervisor roles: the level 1 reviewer opens the
    ''' report its creator finished and sends it forward; the level 2 reviewer sees no Send forward and sends it back; Cancel
    ''' in Send to creator leaves it on level 1, whose Send back returns it in progress to its creator.</summary>
    <Fact>
    Public Sub ReviewersOfTheLevelSendAFinishedReportForwardAndBackToItsCreator()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim group As Integer = NewReviewGroup("Levels " & tag)
        Scalar("INSERT INTO ReportTypeReview (fk_ReportType, IsReviewed) VALUES (103, 1) ON DUPLICATE KEY UPDATE IsReviewed = 1")
        Dim users(2) As CleryInvestigationTests.Browser, creator As Integer
        For level As Integer = 0 To 2
            Dim user As Integer = CInt(Scalar("INSERT INTO `User` (`User`, Password) SELECT @p0, Password FROM `User` WHERE `User` = 'admin'; SELECT LAST_INSERT_ID()", "lv" & level & tag))
            Scalar("INSERT INTO GroupMember (fk_Group, fk_Member, IsGroup) VALUES (@p0, @p1, 0)", group, user)
            For Each role As Integer In If(level = 0, {101}, {104, 112})
                Scalar("INSERT INTO GroupMemberRole (fk_GroupMember, fk_Role) SELECT pk_GroupMember, @p1 FROM GroupMember WHERE fk_Member = @p0", user, role)
            Next
            If level = 0 Then creator = user : Continue For
            Scalar("INSERT INTO Reviewer (fk_Group, ReviewLevel, fk_User) VALUES (@p0, @p1, @p2)", group, level, user)
            users(level) = New CleryInvestigationTests.Browser
            users(level).Logon("lv" & level & tag)
        Next
        Dim report As String = Guid.NewGuid().ToString()
        Scalar("CALL ReportNew(@p0, @p1, 103, @p2, @p3)", creator, report, group, "LV-" & tag)
        Dim level0 As String = "SELECT ReviewLevel FROM ReviewReport WHERE fk_Report = @p0"
        Dim page As String = "Reporting/CaseReportMain.aspx?reportid=" & report & "&reporttype=103&groupid=" & group

        Dim writer As Browser = Browser.LoggedOn("lv0" & tag)
        writer.Open(page)
        writer.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Finish")
        Assert.Equal(1, CInt(Scalar(level0, report)))
        ClickTab(users(1), group, report, "Send forward")
        Assert.Equal(2, CInt(Scalar(level0, report)))
        Assert.DoesNotContain(">Send forward<", users(2).Get(page))
        ClickTab(users(2), group, report, "Send back")
        Assert.Equal(1, CInt(Scalar(level0, report)))
        ClickTab(users(1), group, report, "Send to creator", "window[radDialog.Callback](radDialog, 'close');")
        Assert.Equal(1, CInt(Scalar(level0, report)))
        ClickTab(users(1), group, report, "Send back")
        Assert.Null(Scalar(level0, report))
        Assert.Equal(102, CInt(Scalar("SELECT fk_ReportStatus FROM Report WHERE pk_Report = @p0", report)))
    End Sub

    ''' <summary>Clicks the case report's toolbar tab in headless Chromium (then runs after): the post the click sends
    ''' is sent and the page it gives returned, or else the address of the window the click opens.</summary>
    Private Shared Function ClickTab(ByVal b As CleryInvestigationTests.Browser, ByVal group As Integer, ByVal reportId As String, ByVal tab As String,
                                     Optional ByVal after As String = "") As String
        Dim page As String = "Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=" & group
        Dim title() As String = WebUtility.HtmlDecode(Regex.Match(b.RunInChromium(page,
            "HTMLFormElement.prototype.submit = function () { document.title = 'posted|' + this.__EVENTTARGET.value + '|' + this.__EVENTARGUMENT.value; };" &
            "window.open = function (url) { document.title = 'opened|' + url; };" &
            "addEventListener('load', function () { for (var a of document.querySelectorAll('a')) if (a.textContent == '" & tab & "') a.click();" & after & " });"),
            "<title>([^<]*)</title>").Groups(1).Value).Split("|"c)
        If title(0) = "posted" Then Return b.Post(page, "__EVENTTARGET", title(1), "__EVENTARGUMENT", title(2))
        Assert.Equal("opened", title(0))
        Return title(1)
    End Function

    ''' <summary>A user of no group who opens a case report is sent to UnauthorizedReportAccess, which shows the report's summary.</summary>
    <Fact>
    Public Sub ReportOfAnotherGroupIsRefused()
        Dim user As String = "out" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Scalar("INSERT INTO `User` (`User`, Password) SELECT @p0, Password FROM `User` WHERE `User` = 'admin'", user)
        Dim reportId As String = Guid.NewGuid().ToString()
        Dim reference As String = "R-" & reportId.Substring(0, 8)
        Scalar("CALL ReportNew(1, @p0, 103, 1, @p1)", reportId, reference)
        Dim b As Browser = Browser.LoggedOn(user)

        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        Assert.Equal("/Reporting/UnauthorizedReportAccess.aspx", b.LastUrl.AbsolutePath)
        Assert.Contains(reference, b.Page)
    End Sub

    ''' <summary>A dispatcher of another group who opens a report on the root pages CaseReportMainOffline and
    ''' DispatchCallReportMain is sent to UnauthorizedReportAccess.</summary>
    <Fact>
    Public Sub ReportOfAnotherGroupIsRefusedOnTheRootReportPages()
        Dim user As String = "dsp" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Scalar("INSERT INTO `User` (`User`, Password) SELECT @p0, Password FROM `User` WHERE `User` = 'admin'; " &
               "INSERT INTO GroupMember (fk_Group, fk_Member, IsGroup) VALUES (200, LAST_INSERT_ID(), 0); INSERT INTO GroupMemberRole (fk_GroupMember, fk_Role) VALUES (LAST_INSERT_ID(), 108)", user)
        Dim reportId As String = Guid.NewGuid().ToString()
        Scalar("CALL ReportNew(1, @p0, 103, 1, @p1)", reportId, "R-" & reportId.Substring(0, 8))
        Dim callId As Object = Scalar("CALL Dispatch_V2_SecurityCall_Save(0, 1, 1, NOW(), NULL, 1, NULL, NULL, 'Gym', NULL, 'Ann', NULL, 'Lee', NULL, 'noise', NULL)")
        Dim b As Browser = Browser.LoggedOn(user)

        For Each page As String In {"CaseReportMainOffline.aspx?reportid=" & reportId,
                                    "DispatchCallReportMain.aspx?reportid=" & Scalar("SELECT fk_Report FROM DispatchCall WHERE pk_DispatchCall = @p0", callId).ToString()}
            b.Open(page & "&groupid=1")
            Assert.Equal("/Reporting/UnauthorizedReportAccess.aspx", b.LastUrl.AbsolutePath)
        Next
    End Sub

    ''' <summary>The review level popup returns to CloseMe, which closes the window.</summary>
    <Fact>
    Public Sub ReviewLevelChangedReturnsToCloseMe()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("Reporting/ReviewLevelChanged.aspx")
        b.Post("Button1", "Button1")
        Assert.Equal("/CloseMe.aspx", b.LastUrl.AbsolutePath)
        Assert.Contains("window.close()", b.Page)
    End Sub

    ''' <summary>The lists of the report's contacts (two persons, two businesses), the group's users and who was injured offer
    ''' them; the chosen ones are stored and chosen again, the officer witness and injured person added, and a Save that
    ''' adds a second of each keeps them; the rows name the injured persons, officers, incident types and hate crime type.</summary>
    <Fact>
    Public Sub PeopleListsOfferTheContactsAndUsersAndKeepTheChosenOnes()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("Reporting/CaseReportMain.aspx?refreshp=y&groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        Dim p(3) As String
        For i As Integer = 0 To 3
            p(i) = CStr(Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName, BusinessName) VALUES (@p0, @p1, 'Al', @p2, @p3); SELECT LAST_INSERT_ID()",
                               reportId, If(i < 2, 100, 101), "P" & i, If(i < 2, DBNull.Value, CObj("Shop" & i))))
        Next
        Dim officer As String = "ow" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim officerId As String = CStr(Scalar("INSERT INTO `User` (`User`) VALUES (@p0); INSERT INTO GroupMember (fk_Group, fk_Member) SELECT 1, pk_User FROM `User` WHERE `User` = @p0; SELECT pk_User FROM `User` WHERE `User` = @p0", officer))
        Dim chosen As String() = {"ddAlarmStartedBy", p(0), "ddKeyholder", p(2), "ddOffender", p(1), "ddPersonCausingDamage", p(3), "ddPersonWhoStartedFire", p(0),
            "ddFireReportedBy", p(2), "ddSubjectsName", p(1), "ddApprehendedBy", "1", "ddOfficerGivingFirstAid", "1", "ddSceneofAccidentExaminedBy", "1", "ddOfficerWitness", "1", "ddWhoWasInjured", p(1)}
        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        Dim fields As New List(Of String) From {"ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3"}
        For i As Integer = 0 To chosen.Length - 1 Step 2
            Dim options As String = Regex.Match(b.Page, "<select name=""" & Regex.Escape(C & chosen(i) & "$Item") & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
            Assert.True(options.Contains("value=""" & chosen(i + 1) & """") AndAlso (i >= 14 OrElse options.Contains("value=""" & p(3) & """")), chosen(i))
            fields.AddRange({C & chosen(i) & "$Item", chosen(i + 1)})
        Next
        b.Post(fields.ToArray())
        AssertNoError(b)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ReportTheftObserver WHERE fk_Report = @p0 AND fk_Officer = 1", reportId)))
        Assert.True(CBool(Scalar("SELECT IsInjured FROM Entity WHERE pk_Entity = @p0", p(1))))

        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "ddOfficerWitness$Item", officerId, C & "ddWhoWasInjured$Item", p(0))
        Scalar("CALL ReportIncidentInsert(1, @p0, 2, 0); CALL ReportIncidentInsert(1, @p0, 3, 1); CALL ReportHateCrimeInsert(1, @p0, 2)", reportId)
        b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        For Each name As String In {"Al P0", "Al P1", "admin", officer, "Assault", "Vandalism", "Religion"}
            Assert.Contains("<div>" & name & "</div>", b.Page)
        Next
        For i As Integer = 0 To 19 Step 2
            Assert.Matches("\$" & chosen(i) & "\$Item""[^>]*>((?!</select>).)*<option value=""" & chosen(i + 1) & """ selected=""selected"">", b.Page.Replace(vbLf, " "))
        Next
        Assert.Equal(p(0) & p(2) & p(1) & "1", CStr(Scalar("SELECT CONCAT(a.fk_AlarmStarter, a.fk_Keyholder, i.fk_Offender, i.fk_FirstAidOfficer) FROM AlarmInfoReport a JOIN InjuryInfoReport i ON i.fk_Report = a.fk_Report WHERE a.fk_Report = @p0", reportId)))
    End Sub

    ''' <summary>The case report's lists, the offline case report's and the offline property's UCR code have items; the
    ''' weather, alarm type and lighting saved on the case report are chosen again when it is opened.</summary>
    <Fact>
    Public Sub ListsHaveItemsAndTheChosenOnesShowAgain()
        Dim lists As String() = {"ddAlarmType", "ddNatureofAlarm", "ddMethodofAlarm", "ddArsonSuspected", "ddDamageonPurpose", "ddExceptionallyClearedType",
            "ddExtinguisherType", "ddHateCrimeIncidents", "ddIncidentCost", "ddKeyHoldersIDType", "ddLighting", "ddManagerNotified", "ddOffenderInvolved",
            "ddStructureType", "ddSurfaceType", "ddUCRDisposition", "ddUCRRelatedCode", "ddWasAnyoneInjured", "ddWasitReplaced",
            "ddWasittheCorrectExtinguisherType", "ddWeather", "ddDeathRelatedToFire"}
        Dim b As Browser = Browser.LoggedOn()
        b.Open("Reporting/CaseReportMain.aspx?refreshp=y&groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "cbAlarm", "on", C & "ddAlarmType$Item", "2",
               C & "cbInjury", "on", C & "ddWeather$Item", "3", C & "ddLighting$Item", "4")
        AssertNoError(b)
        Scalar("UPDATE SystemData SET Data = @p0 WHERE DataType = 'UseUCRCodes'", "TRUE")
        Try
            For Each page As String In {"Reporting/CaseReportMain.aspx?", "CaseReportMainOffline.aspx?", "PropertySingleOffline.aspx?propertyid=0&itemtype=105&"}
                b.Open(page & "reportid=" & reportId & "&reporttype=103&groupid=1")
                AssertNoError(b)
                For Each list As String In If(page.StartsWith("Property"), {"ddUCRCode"}, lists.Take(If(page.StartsWith("Reporting"), 22, 21)))
                    Dim options As String = Regex.Match(b.Page, "<select name=""" & Regex.Escape(C & list & "$Item") & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
                    Assert.True(Regex.IsMatch(options, "<option[^>]* value=""\d+"""), page & " " & list & " has no items")
                Next
                If Not page.StartsWith("Property") Then
                    For Each chosen As String() In {({"ddAlarmType", "2"}), ({"ddWeather", "3"}), ({"ddLighting", "4"})}
                        Assert.Matches("\$" & chosen(0) & "\$Item""[^>]*>((?!</select>).)*<option value=""" & chosen(1) & """ selected=""selected"">", b.Page.Replace(vbLf, " "))
                    Next
                End If
            Next
        Finally
            Scalar("UPDATE SystemData SET Data = @p0 WHERE DataType = 'UseUCRCodes'", "FALSE")
        End Try
    End Sub

End Class
