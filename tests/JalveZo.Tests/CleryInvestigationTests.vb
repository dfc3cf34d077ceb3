Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the running site (scripts/start-site.sh; SITE_URL, default http://127.0.0.1:8080/) as a
''' browser posts: the Clery statistics and review search, investigations, emergency responses and
''' the module menus. Logged on as admin / admin; the Clery data is made here through the SQL login.
''' </summary>
Public Class CleryInvestigationTests

    ''' <summary>
    ''' The site root comes from SITE_URL when it is set. Every page path in these tests is appended
    ''' directly to it, so the value needs its trailing slash.
    ''' </summary>
    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    ''' <summary>
    ''' This is the connection string for the direct database login. Each Sql call opens a fresh
    ''' connection with it.
    ''' </summary>
    Private Const SqlLogin As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"

    ''' <summary>A browser session: keeps the cookies and the last page, whose form the next post sends.</summary>
    Friend Class Browser
        Inherits WebClient
        ''' <summary>
        ''' Each Browser has one container, so the cookie set by Logon goes with every later Get,
        ''' Post and DownloadString on that instance. Separate Browser instances never share a
        ''' session.
        ''' </summary>
        Private ReadOnly _cookies As New CookieContainer
        ''' <summary>
        ''' This is the address that finally answered, after any redirect. Tests read new record ids
        ''' from its query string.
        ''' </summary>
        Public LastUrl As Uri
        ''' <summary>
        ''' Post scrapes this page's hidden fields, so it must hold the page whose form is being
        ''' submitted next.
        ''' </summary>
        Public LastPage As String

        ''' <summary>
        ''' Every request this WebClient makes passes through here, including UploadValues and
        ''' DownloadString. This is where the shared cookies and the 60-second timeout are attached.
        ''' </summary>
        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim request As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            request.CookieContainer = _cookies
            request.Timeout = 60000
            Return request
        End Function

        ''' <summary>
        ''' ResponseUri is the final responding address, so after a redirect LastUrl holds the
        ''' redirected page rather than the one requested.
        ''' </summary>
        Protected Overrides Function GetWebResponse(ByVal request As WebRequest) As WebResponse
            Dim response As WebResponse = MyBase.GetWebResponse(request)
            LastUrl = response.ResponseUri
            Return response
        End Function

        Public Function [Get](ByVal page As String) As String
            ' The page is stored so that a following Post can send back its form state.
            LastPage = DownloadString(SiteUrl & page)
            Return LastPage
        End Function

        ''' <summary>Posts the last page's form back with its hidden fields, the given fields and the
        ''' button (a field name ending in $...) that was pressed.</summary>
        Public Function Post(ByVal page As String, ByVal ParamArray fields() As String) As String
            ' Hidden inputs go in first and the caller's pairs second. A caller field with the
            ' same name as a hidden one, such as __EVENTTARGET, therefore replaces it.
            Dim values As New Specialized.NameValueCollection
            ' Only tags that begin "<input " and carry type="hidden" are picked up. Visible inputs
            ' are not carried over and must be passed as fields.
            For Each m As Match In Regex.Matches(LastPage, "<input [^>]*type=""hidden""[^>]*>")
                Dim name As Match = Regex.Match(m.Value, " name=""([^""]*)""")
                Dim value As Match = Regex.Match(m.Value, " value=""([^""]*)""")
                ' Values in the markup are HTML-encoded, so they are decoded before UploadValues
                ' encodes them again for the form body. A hidden input with no value attribute
                ' posts as an empty string.
                If name.Success Then values(name.Groups(1).Value) = If(value.Success, WebUtility.HtmlDecode(value.Groups(1).Value), "")
            Next
            ' Fields are name/value pairs: six arguments give i = 0, 2, 4. An odd trailing name is
            ' ignored, because the loop stops at Length - 2.
            For i As Integer = 0 To fields.Length - 2 Step 2
                values(fields(i)) = fields(i + 1)
            Next
            Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
            ' The response replaces LastPage, so consecutive posts chain from whatever page each
            ' one returned, as a browser would.
            LastPage = Encoding.UTF8.GetString(UploadValues(SiteUrl & page, values))
            Return LastPage
        End Function

        ''' <summary>Opens the page as this session serves it (or the page it served last, where served is True) in headless
        ''' Chromium (Debian's chromium), with its relative links pointing at the site and the given script run at its end,
        ''' and gives the document Chromium ends with.</summary>
        Public Function RunInChromium(ByVal page As String, ByVal script As String, Optional ByVal served As Boolean = False) As String
            ' A unique name per call keeps repeated runs from overwriting each other's page file
            ' and Chromium profile directory.
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "chromium-" & Guid.NewGuid().ToString("N") & ".html")
            ' The base tag, inserted just after the opening head tag, makes the local file's
            ' relative scripts, styles and links resolve against the page's site address. With
            ' served True the last fetched page is used instead of fetching page again; page still
            ' sets the base address.
            Dim html As String = Regex.Replace(If(served, LastPage, [Get](page)), "<head[^>]*>", "$0<base href=""" & New Uri(New Uri(SiteUrl), page).ToString() & """>", RegexOptions.IgnoreCase)
            ' The script goes just before the closing body tag, so it runs after the page's own
            ' markup and inline scripts. A page without that tag gets no script.
            IO.File.WriteAllText(file, html.Replace("</body>", "<script>" & script & "</script></body>"))
            ' --dump-dom prints the serialized document to standard output once loading ends, and
            ' that output is what this method returns.
            Dim chromium As New Diagnostics.ProcessStartInfo("chromium", "--headless --no-sandbox --disable-gpu --user-data-dir=" & file & ".profile --dump-dom file://" & file) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p As Diagnostics.Process = Diagnostics.Process.Start(chromium)
                ' Standard error is drained asynchronously so that a full error pipe cannot stall
                ' Chromium while standard output is being read.
                p.BeginErrorReadLine()
                ' All output is read before WaitForExit, which avoids waiting on a process that is
                ' blocked writing to an unread pipe.
                Dim dom As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Return dom
            End Using
        End Function

        Public Sub Logon(Optional ByVal user As String = "admin")
            ' The logon page is fetched first so that its hidden form fields are posted along with
            ' the credentials.
            [Get]("logon.aspx")
            ' The client time uses invariant culture with a 24-hour clock, so 2:05 PM is sent as
            ' 14:05:00 after the month/day/year part, whatever the test machine's locale.
            Post("logon.aspx", "tbUserName", user, "tbPassword", "admin",
                 "tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture), "btnLogon", "Log on")
        End Sub
    End Class

    ''' <summary>
    ''' Runs one statement and returns the first column of the first row, or Nothing when there are
    ''' no rows. For INSERT and UPDATE the result is ignored.
    ''' </summary>
    Friend Shared Function Sql(ByVal text As String, ByVal ParamArray args() As Object) As Object
        Using conn As New SqlClient.SqlConnection(SqlLogin)
            Dim cmd As New SqlClient.SqlCommand(text, conn)
            ' Arguments bind by position: args(0) is @p0, args(1) is @p1, and so on. The SQL text
            ' must name its parameters in that scheme.
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A completed case report of Administration (admin holds its Clery role) in the Library with a Clery incident: one
    ''' burglary typed as crime (race related, on campus) and one offender arrested for liquor and referred for drugs.</summary>
    Private Shared Function MakeCleryReport(ByVal crime As String, ByVal reported As Date) As String
        ' The report key is generated here, not by the database, so the child rows can refer to it
        ' straight away.
        Dim id As String = Guid.NewGuid().ToString()
        ' The reference is "CL-" plus the first 8 hex digits of the key; for example, key
        ' 3f2a9b1c-... gives CL-3f2a9b1c. That is distinct enough for a test to find its own row
        ' on a shared page.
        Dim reference As String = "CL-" & id.Substring(0, 8)
        ' RecordDate and DateReported both get the passed date, so the date-bounded stats and
        ' searches select on it.
        Sql("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, fk_ReportStatus, RecordDate) VALUES (@p0, 1, 103, 1, @p1, 110, @p2)", id, reference, reported)
        Sql("INSERT INTO CaseReport (fk_Report, DateReported, fk_Location) VALUES (@p0, @p1, 201)", id, reported)
        Sql("INSERT INTO CleryIncident (fk_Report, IsRaceRelated, LocationCode) VALUES (@p0, 1, 1)", id)
        ' The incident key is read back by report because the insert does not return it. The link,
        ' crime and offender rows all need it.
        Dim incident As Object = Sql("SELECT pk_CleryIncident FROM CleryIncident WHERE fk_Report = @p0", id)
        Sql("INSERT INTO ReportClery (fk_Report, fk_CleryIncident) VALUES (@p0, @p1)", id, incident)
        Sql("INSERT INTO CleryIncidentCrime (fk_CleryIncident, CrimeCode, CrimeDesc) VALUES (@p0, 7, @p1)", incident, crime)
        ' These two flags are what the arrest rows and the review search counts later expect to
        ' see as 1.
        Sql("INSERT INTO CleryIncidentOffender (fk_CleryIncident, IsAlchArrest, IsDrugRefer) VALUES (@p0, 1, 1)", incident)
        Return reference
    End Function

    ''' <summary>Three burglaries typed three ways, in years no other test uses, are one Burglary row of 3.</summary>
    <Fact>
    Public Sub CleryStatsCountsTheYearsIncidentsAndValidationListsThem()
        ' Next excludes its upper bound, so years run from 3000 to 8999. Reports dated year-1 here
        ' can never fall in the three-year window of the 9100-9899 test, and that test's reports
        ' can never fall in this one's.
        Dim year As Integer = New Random().Next(3000, 9000)
        ' Only the first reference is kept, because the validation assertions look for that one
        ' row.
        Dim reference As String = MakeCleryReport("Dorm break-in", New Date(year - 1, 5, 2))
        MakeCleryReport("Office burglary", New Date(year - 1, 6, 2))
        MakeCleryReport("Garage entry", New Date(year - 1, 7, 2))
        Dim b As New Browser
        b.Logon()
        ' A fresh Get gives Post the form's initial hidden state before Print is pressed.
        b.Get("CleryStats.aspx")
        ' The stats columns cover the three years ending at the posted end year, so all three
        ' reports dated year-1 land in the middle column. For example, year 5000 gives columns
        ' 4998, 4999 and 5000, with counts 0, 3 and 0.
        Dim page As String = b.Post("CleryStats.aspx", "ctl00$ContentMain$tb_EndYear$Textbox1", year.ToString(),
                                    "ctl00$ContentMain$dd_OnCampus$Item", "200", "ctl00$ContentMain$btnPrint", "Print")
        ' On campus, the three years -> 0, 3, 0; the Library is not in the other (unchosen) groups' location type.
        Assert.Matches(">Burglary</span>\s*<span>0</span>\s*<span>3</span>\s*<span>0</span>", page)
        ' The stats page shows crime types, not each report's free-text description.
        Assert.DoesNotContain("break-in", page)
        ' The middle column, year-1, must count at least 1 liquor arrest because of the offender
        ' row. The first column may hold any count.
        Assert.Matches("Arrests: Liquor Law Violations</span>\s*<span>\d+</span>\s*<span>[1-9]\d*</span>", page)
        ' The incident's race flag must surface as a hate crime category.
        Assert.Contains("Hate Crime : Race", page)

        ' The page is fetched again so that the Validate post starts from the form, not from the
        ' printed result.
        b.Get("CleryStats.aspx")
        page = b.Post("CleryStats.aspx", "ctl00$ContentMain$tb_EndYear$Textbox1", year.ToString(),
                      "ctl00$ContentMain$dd_OnCampus$Item", "200", "ctl00$ContentMain$btnValidate", "Validate")
        ' A crime validation row lists the reference, reported date, user, year and category, in
        ' that order.
        Assert.Matches(reference & "</span>\s*<span>5/2/" & (year - 1) & "</span>\s*<span>admin</span>\s*<span>" & (year - 1) & "</span>\s*<span>Burglary<", page)
        ' The same report also appears in the arrest list, with the same leading cells.
        Assert.Matches(reference & "</span>\s*<span>5/2/" & (year - 1) & "</span>\s*<span>admin</span>\s*<span>Arrest</span>", page)
        ' The hate crime list puts the bias category before the reference.
        Assert.Matches("Race</span>\s*<span>" & reference, page)

        ' A year with nothing to validate, then this year again on the same page: its lists show again.
        b.Post("CleryStats.aspx", "ctl00$ContentMain$tb_EndYear$Textbox1", "1901", "ctl00$ContentMain$dd_OnCampus$Item", "200", "ctl00$ContentMain$btnValidate", "Validate")
        ' This is posted straight from the empty 1901 result page. It checks that lists emptied by
        ' one validation are rebuilt by the next one on the same page state.
        page = b.Post("CleryStats.aspx", "ctl00$ContentMain$tb_EndYear$Textbox1", year.ToString(),
                      "ctl00$ContentMain$dd_OnCampus$Item", "200", "ctl00$ContentMain$btnValidate", "Validate")
        Assert.Matches(reference & "</span>\s*<span>5/2/" & (year - 1) & "</span>\s*<span>admin</span>\s*<span>" & (year - 1) & "</span>\s*<span>Burglary<", page)
        Assert.Matches(reference & "</span>\s*<span>5/2/" & (year - 1) & "</span>\s*<span>admin</span>\s*<span>Arrest</span>", page)
    End Sub

    ''' <summary>The arrest and hate crime validation lists show each row's location group after its location.</summary>
    <Fact>
    Public Sub CleryStatsValidationShowsTheArrestAndHateCrimeLocationGroup()
        ' Years from 9100 to 9899 keep this test's single report out of the other stats test's
        ' windows.
        Dim year As Integer = New Random().Next(9100, 9900)
        Dim reference As String = MakeCleryReport("Dorm break-in", New Date(year - 1, 5, 2))
        Dim b As New Browser
        b.Logon()
        b.Get("CleryStats.aspx")
        Dim page As String = b.Post("CleryStats.aspx", "ctl00$ContentMain$tb_EndYear$Textbox1", year.ToString(),
                                    "ctl00$ContentMain$dd_OnCampus$Item", "200", "ctl00$ContentMain$btnValidate", "Validate")
        ' The {3} group skips the three cells between the reference and the year. The rest pins
        ' the arrest type, one unchecked cell and then the location group right after it.
        Assert.Matches(reference & "</span>(\s*<span>[^<]*</span>){3}\s*<span>" & (year - 1) & "</span>\s*<span>Liquor Law Violations</span>\s*<span>[^<]*</span>\s*<span>On Campus</span>", page)
        ' In the hate crime list two cells sit between the reference and the year. The location
        ' group again follows the location cell.
        Assert.Matches("Race</span>\s*<span>" & reference & "</span>(\s*<span>[^<]*</span>){2}\s*<span>" & (year - 1) & "</span>\s*<span>Burglary</span>\s*<span>[^<]*</span>\s*<span>On Campus</span>", page)
    End Sub

    <Fact>
    Public Sub CleryReviewSearchCountsArrestsAndReferralsInItsDates()
        ' The range's last day is in it, the next day is not; a typed end time ends it there.
        Dim inside As String = MakeCleryReport("Robbery", New Date(2021, 3, 31, 23, 10, 0))
        ' Two reports fall late on the range's last day (23:10 and 23:56) and one falls at 10:00
        ' the next morning. A date-only end must take in the whole last day; a typed 11:30 PM end
        ' keeps 23:10 and drops 23:56.
        Dim late As String = MakeCleryReport("Robbery", New Date(2021, 3, 31, 23, 56, 0))
        Dim outside As String = MakeCleryReport("Robbery", New Date(2021, 4, 1, 10, 0, 0))
        Dim b As New Browser
        b.Logon()
        b.Get("Modules/Clery/CleryReviewSearch.aspx")
        ' The range is posted as start and end dates with no times, and cbClery is sent as a
        ' checked box would be.
        Dim page As String = b.Post("Modules/Clery/CleryReviewSearch.aspx", "ctl00$ContentMain$cbClery", "on",
                                    "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_start", "3/1/2021",
                                    "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_end", "3/31/2021",
                                    "ctl00$ContentMain$btnSearch", "Search")
        Assert.Contains(inside, page)
        Assert.Contains(late, page)
        Assert.DoesNotContain(outside, page)
        ' For this report, the cells after the location must read 0 1 0 1 0 0. The report carries
        ' one liquor arrest and one drug referral, and each [^<]* cell in between is skipped
        ' unchecked.
        Assert.Matches(inside & "</a></td><td>[^<]*</td><td>[^<]*</td><td>[^<]*</td><td>[^<]*</td><td>On Campus</td><td>[^<]*</td><td>0</td><td>1</td><td>0</td><td>1</td><td>0</td><td>0</td>", page)
        Assert.Contains("CaseReportMain.aspx?reportid=", page)
        ' The href is taken from the anchor whose text is the inside reference. HtmlDecode turns
        ' &amp; in its query back into &.
        Dim link As String = WebUtility.HtmlDecode(Regex.Match(page, "href=""([^""]*CaseReportMain\.aspx\?reportid=[^""]*)"" target=""_blank"">" & inside & "<").Groups(1).Value)
        ' The relative link is resolved against the search page's address, as a browser would. The
        ' opened case report must show the reference as an input value.
        Assert.Contains("value=""" & inside & """", b.DownloadString(New Uri(New Uri(SiteUrl & "Modules/Clery/CleryReviewSearch.aspx"), link)))
        ' The liquor arrest total must not read 0, since these reports add arrests.
        Assert.DoesNotMatch("lblTotalAlchArrest"">0<", page)
        ' This is posted from the search result page and adds only an end time to the same dates.
        Dim timed As String = b.Post("Modules/Clery/CleryReviewSearch.aspx", "ctl00$ContentMain$cbClery", "on",
                                     "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_start", "3/1/2021",
                                     "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_end", "3/31/2021",
                                     "ctl00$ContentMain$qdDateSelection$qdDateSelection_qt_end$TimeBox", "11:30 PM",
                                     "ctl00$ContentMain$btnSearch", "Search")
        Assert.Contains(inside, timed)
        Assert.DoesNotContain(late, timed)

        ' Print resends the date-only range, so the printed report holds the full-day selection.
        page = b.Post("Modules/Clery/CleryReviewSearch.aspx", "ctl00$ContentMain$cbClery", "on",
                      "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_start", "3/1/2021",
                      "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_end", "3/31/2021",
                      "ctl00$ContentMain$btnPrint", "Print")
        ' The result page points at the report viewer, which is then fetched with the same session
        ' cookie.
        Assert.Contains("Reporting/CrystalreportViewer.aspx", page)
        Dim pdf As String = b.Get("Reporting/CrystalreportViewer.aspx")
        ' A PDF body starts with "%PDF". Reading it as a string is enough to check that header and
        ' search it for the references.
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains(inside, pdf)
        Assert.DoesNotContain(outside, pdf)

        ' A case report no Clery reviewer has marked reviewed is listed for review, linked to the case report.
        page = b.Get("Modules/Clery/CleryReportsReviewList.aspx")
        ' The pattern ties the link to the row whose cell holds the outside reference, taking the
        ' href of the anchor in the next cell.
        link = WebUtility.HtmlDecode(Regex.Match(page, "<td>" & outside & "</td><td><a [^>]*href=""([^""]*CaseReportMain\.aspx\?reportid=[^""]*)""").Groups(1).Value)
        ' Resolving against the review list's own address follows the link as a browser would.
        Assert.Contains("value=""" & outside & """", b.DownloadString(New Uri(New Uri(SiteUrl & "Modules/Clery/CleryReportsReviewList.aspx"), link)))
    End Sub

    ''' <summary>The Clery entry's Add Crime and Add Person, clicked in headless Chromium, post back as themselves.</summary>
    <Fact>
    Public Sub CleryEntryAddButtonsPostBackInABrowser()
        Dim b As New Browser
        b.Logon()
        ' The final address of this page supplies the query string passed on to the Clery entry
        ' page.
        b.Get("ActivityReportMainOffline.aspx?groupid=1")
        ' Replacing HTMLFormElement.prototype.submit stops navigation and appends each submitted
        ' __EVENTTARGET value to the title instead. The dumped title then shows which controls
        ' posted back, and in what order.
        Dim dom As String = b.RunInChromium("CleryEntryOffline.aspx" & b.LastUrl.Query, "HTMLFormElement.prototype.submit = function () { document.title += '|' + this.__EVENTTARGET.value; };" &
            "addEventListener('load', function () { document.title = 'posted'; document.getElementById('ctl00_ContentPlaceHolder1_btnAddCrime').click(); document.getElementById('ctl00_ContentPlaceHolder1_btnAddPerson').click(); });")
        ' A title of just "posted" would mean neither click reached a form submit.
        Assert.Contains("<title>posted|ctl00$ContentPlaceHolder1$btnAddCrime|ctl00$ContentPlaceHolder1$btnAddPerson</title>", dom)
    End Sub

    ''' <summary>The link of a grid row's LinkButton: the target its __doPostBack names.</summary>
    Private Shared Function PostBackTarget(ByVal page As String, ByVal controlId As String) As String
        ' The pattern accepts a raw apostrophe or its &#39; encoding. It captures the full control
        ' name ending in controlId, taking the first match on the page.
        Dim m As Match = Regex.Match(page, "__doPostBack\((?:'|&#39;)([^'&]*" & controlId & ")(?:'|&#39;)")
        Assert.True(m.Success, controlId & " not found")
        ' Posting this value as __EVENTTARGET makes the server handle the post as that
        ' LinkButton's click.
        Return m.Groups(1).Value
    End Function

    <Fact>
    Public Sub InvestigationTakesAnInvestigatorAnEventAndACaseAndPrintsTheEvent()
        ' The Clery report gives the investigation a case to search for and attach.
        Dim reference As String = MakeCleryReport("Theft", New Date(2024, 4, 30))
        ' A random suffix makes the notes unique, so finding them in the page and the PDF proves
        ' this run wrote them.
        Dim notes As String = "Interviewed witness " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim b As New Browser
        b.Logon()
        b.Get("Modules/Investigation/Investigation.aspx?InvestigationID=")
        ' Requesting an empty InvestigationID ends on an address that carries a numeric id, which
        ' is read from LastUrl.
        Dim id As String = Regex.Match(b.LastUrl.Query, "InvestigationID=(\d+)").Groups(1).Value
        Dim url As String = "Modules/Investigation/Investigation.aspx?InvestigationID=" & id
        ' The logged-on user starts out as the lead investigator.
        Assert.Contains(">admin (Lead)<", b.LastPage)

        ' Adding an investigator with RblLead set to 1 moves the lead mark to them. Admin stays
        ' listed without it.
        Dim page As String = b.Post(url, "lbAvailInvestigators", "201", "RblLead", "1", "BtnToInvestigation", "Add")
        Assert.Contains(">officer1 (Lead)<", page)
        Assert.Contains(">admin<", page)

        ' Add Events shows the event form. The next post fills it in and confirms it from the page
        ' this post returns.
        b.Post(url, "btnAddEvents", "Add Events")
        page = b.Post(url, "dtEST$DateTextBox", "5/1/2024", "tmEST$TimeBox", "09:00", "dtEET$DateTextBox", "5/1/2024", "tmEET$TimeBox", "10:30",
                      "ddEvent$Item", "1", "txtNotes$Textbox1", notes, "btnOkEvents", "Ok")
        ' 09:00 to 10:30 is 90 minutes in the grid. The regex dot does not cross line breaks, so
        ' the row's cells must sit on one line.
        Assert.Matches("<td>Interview</td>.*<td>90</td><td>admin</td><td>" & notes & "</td>", page)
        ' The same 90 minutes also appears split into hours and minutes.
        Assert.Contains("1 h 30 min", page)

        page = b.Post(url, "tbSearchReport$Textbox1", reference, "btnSearch", "Search")
        ' The LinkButton in the search result is clicked by posting its postback target.
        page = b.Post(url, "__EVENTTARGET", PostBackTarget(page, "lnkAddCase"))
        Assert.Contains("The report was added to the investigation.", page)
        Assert.Matches(">" & reference & "</a>", page)

        page = b.Post(url, "btnPrintEvent", "Print Event")
        ' Match.Value is empty when the print link is absent, and the next assertion rejects that
        ' case.
        Dim printUrl As String = Regex.Match(page, "ViewReport\.aspx\?rpt=InvestigationEvents&investigationid=" & id).Value
        Assert.NotEqual("", printUrl)
        Dim pdf As String = b.Get(printUrl)
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains(notes, pdf)
        ' Both sides are converted to Long before comparing. Exactly one row shows the case was
        ' linked once.
        Assert.Equal(CLng(1), CLng(Sql("SELECT COUNT(*) FROM InvestigationReport WHERE fk_Investigation = @p0", CInt(id))))
    End Sub

    <Fact>
    Public Sub InvestigationReportsRunTheThreeReports()
        Dim reference As String = MakeCleryReport("Theft", New Date(2024, 4, 30))
        Dim b As New Browser
        b.Logon()
        b.Get("Modules/Investigation/Investigation.aspx?InvestigationID=")
        ' The whole query of the final address is reused, so the later posts target the same
        ' investigation.
        Dim url As String = "Modules/Investigation/Investigation.aspx" & b.LastUrl.Query
        b.Post(url, "lbAvailInvestigators", "202", "RblLead", "0", "BtnToInvestigation", "Add")
        ' A 45-minute event of type 2 gives the by-type report something to list.
        b.Post(url, "dtEST$DateTextBox", "5/2/2024", "tmEST$TimeBox", "13:00", "dtEET$DateTextBox", "5/2/2024", "tmEET$TimeBox", "13:45",
               "ddEvent$Item", "2", "txtNotes$Textbox1", "Watched lot", "btnOkEvents", "Ok")

        ' The officer list for this group must offer officer2.
        b.Get("Modules/Investigation/InvestigationReports.aspx?groupid=200")
        Assert.Contains(">officer2</option>", b.LastPage)
        For Each choice As String In New String() {"open", "type", "officer"}
            ' Each report choice starts from a freshly fetched page, so no earlier choice's form
            ' state is sent.
            b.Get("Modules/Investigation/InvestigationReports.aspx?groupid=0")
            Dim page As String = b.Post("Modules/Investigation/InvestigationReports.aspx?groupid=0", "ctl00$ContentMain$rdbtnReports", choice,
                                        "ctl00$ContentMain$ddOfficer$Item", "202", "ctl00$ContentMain$btnGetReport", "Get Report")
            ' The viewer query is captured up to the apostrophe that closes the script string
            ' opening it.
            Dim m As Match = Regex.Match(page, "ViewReport\.aspx\?([^']*)'")
            Assert.True(m.Success, choice)
            Dim pdf As String = b.Get("ViewReport.aspx?" & m.Groups(1).Value)
            Assert.StartsWith("%PDF", pdf)
            ' The type report must name its layout and the event type. The open and officer
            ' choices both use the by-officer layout and must list officer2.
            Select Case choice
                Case "type"
                    Assert.Contains("Investigation_ByType", pdf)
                    Assert.Contains("Surveillance", pdf)
                Case Else
                    Assert.Contains("Investigation_ByOfficer", pdf)
                    Assert.Contains("officer2", pdf)
            End Select
        Next
    End Sub

    ''' <summary>The offline module master builds all its menus (module counts included) on every page.</summary>
    <Fact>
    Public Sub OfflineModuleMasterBuildsItsMenus()
        Dim b As New Browser
        b.Logon()
        ' The confirmation text is returned only when the page renders, master menus included.
        Assert.Contains("Successfully Added Daily Event", b.Get("DailyEventSingleAddedOffline.aspx"))
    End Sub

    ''' <summary>Sets a SystemData setting (as the configuration page does) and gives back the old value.</summary>
    Private Shared Function SetSetting(ByVal dataType As String, ByVal data As String) As String
        ' The current value is read first so the caller can put it back.
        Dim old As String = CStr(Sql("SELECT Data FROM SystemData WHERE DataType = @p0", dataType))
        Sql("UPDATE SystemData SET Data = @p1 WHERE DataType = @p0", dataType, data)
        Return old
    End Function

    ''' <summary>A tiny SMTP server on 127.0.0.1 that takes one message and keeps what was sent.</summary>
    Friend Shared Function ReceiveOneMail(ByVal listener As Net.Sockets.TcpListener) As Threading.Tasks.Task(Of String)
        ' The exchange runs on a pool thread, so the test can trigger a send while this thread
        ' waits in AcceptTcpClient. Only the first client is served.
        Return Threading.Tasks.Task.Run(Function()
            Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient(), stream As Net.Sockets.NetworkStream = client.GetStream(),
                  reader As New StreamReader(stream), writer As New StreamWriter(stream)
                ' Each reply must reach the client at once, because the client waits for it before
                ' sending its next command.
                writer.AutoFlush = True
                writer.Write("220 test" & vbCrLf)
                Dim received As New Text.StringBuilder, inData As Boolean = False
                Do
                    Dim line As String = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    received.AppendLine(line)
                    ' Inside the message body every line is kept and none is answered until the
                    ' lone "." that ends the body, which gets 250.
                    If inData Then
                        If line = "." Then inData = False : writer.Write("250 ok" & vbCrLf)
                    ElseIf line.StartsWith("DATA", StringComparison.OrdinalIgnoreCase) Then
                        ' The 354 reply tells the client to start sending the message body.
                        inData = True : writer.Write("354 go on" & vbCrLf)
                    ElseIf line.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase) Then
                        ' QUIT ends the exchange. A closed connection, where ReadLine gives
                        ' Nothing, also ends it.
                        writer.Write("221 bye" & vbCrLf) : Exit Do
                    Else
                        ' Every other command, EHLO, MAIL FROM and RCPT TO included, is accepted
                        ' with 250.
                        writer.Write("250 ok" & vbCrLf)
                    End If
                Loop
                ' The transcript holds the commands as well as the body, so a test can check both
                ' the recipient and the content.
                Return received.ToString()
            End Using
        End Function)
    End Function

    <Fact>
    Public Sub EmergencyResponseIsRecordedNotifiedMailedFoundAndPrinted()
        ' A random suffix makes the synopsis unique, so the search and the prints can only match
        ' this run's response.
        Dim synopsis As String = "Gas leak " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim b As New Browser
        b.Logon()
        b.Get("Reporting/EmergencyResponseMain.aspx?refreshp=y&groupid=1")
        ' The emergency response page ends on an address carrying the new report's GUID key, which
        ' later prints use.
        Dim id As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-f-]+)").Groups(1).Value
        Dim url As String = "Reporting/EmergencyResponseMain.aspx" & b.LastUrl.Query
        ' A saved notification must show up in the contact list as department and name.
        Dim page As String = b.Post(url, "ctl00$ContentMain$txtEmergencySynopsis$Textbox1", synopsis, "ctl00$ContentMain$ddlResponseLevel$Item", "2",
                                    "ctl00$ContentMain$txtDepartment$Textbox1", "Fire Dept", "ctl00$ContentMain$txtContactName$Textbox1", "Capt. Smith",
                                    "ctl00$ContentMain$txtEmail$Textbox1", "chief@example.org", "ctl00$ContentMain$ddlNotificationMethod$Item", "1",
                                    "ctl00$ContentMain$dtDateNotified$DateTextBox", "6/1/2024", "ctl00$ContentMain$dtTimeNotified$TimeBox", "08:15",
                                    "ctl00$ContentMain$btnSaveNotification", "Save Notification")
        Assert.Contains(">Fire Dept - Capt. Smith</option>", page)

        ' Port 0 lets the system pick a free port, which is then read back from LocalEndpoint.
        Dim listener As New Net.Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Pointing the mail settings at the listener makes Send Mail deliver to this local server.
        Dim oldServer As String = SetSetting("MailServer", "127.0.0.1")
        Dim oldPort As String = SetSetting("MailPort", CStr(CType(listener.LocalEndpoint, IPEndPoint).Port))
        Dim oldFrom As String = SetSetting("MailFrom", "dispatch@example.org")
        Try
            ' The receiver starts before the post, so it is already accepting when the site
            ' connects.
            Dim mail As Threading.Tasks.Task(Of String) = ReceiveOneMail(listener)
            page = b.Post(url, "ctl00$ContentMain$btnSendMail", "Send Mail")
            Assert.Contains("The notification was mailed to chief@example.org.", page)
            ' The test waits up to 20 seconds for the SMTP exchange to finish.
            Assert.True(mail.Wait(20000))
            Assert.Contains("RCPT TO: <chief@example.org>", mail.Result)
            Assert.Contains("Synopsis: " & synopsis, mail.Result)
        Finally
            ' The settings are restored in Finally even when an assertion fails, so later tests
            ' see the original values.
            SetSetting("MailServer", oldServer)
            SetSetting("MailPort", oldPort)
            SetSetting("MailFrom", oldFrom)
            listener.Stop()
        End Try

        b.Get("Modules/EmergencyResponse/EmergencyResponseSearch.aspx")
        ' The search matches on the unique synopsis, so this report is the one on the result page.
        page = b.Post("Modules/EmergencyResponse/EmergencyResponseSearch.aspx", "ctl00$ContentMain$tbSearch$Textbox1", synopsis,
                      "ctl00$ContentMain$RadioButtonList1", "7", "ctl00$ContentMain$ddRecords", "50", "ctl00$ContentMain$btnSearch", "Search")
        Assert.Contains("EmergencyResponseMain.aspx?reportid=" & id, page)
        Assert.Contains("<span>Level 2 - Serious</span>", page)
        Assert.Contains(synopsis, page)
        ' The response is listed with today's date, formatted as month/day/year in invariant
        ' culture.
        Assert.Contains(">" & Date.Today.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture) & "<", page)
        page = b.Post("Modules/EmergencyResponse/EmergencyResponseSearch.aspx", "ctl00$ContentMain$btnPrint", "Print")
        ' Print opens the viewer on the address the browser asked for, where the session's cookie goes.
        Assert.Contains("window.open('" & SiteUrl & "Reporting/CrystalreportViewer.aspx'", page)
        Assert.Contains(synopsis, b.Get("Reporting/CrystalreportViewer.aspx"))

        ' Printing by report id must give a PDF holding the saved notification's department and
        ' the synopsis.
        Dim pdf As String = b.Get("PrintCrystalReport.aspx?Rpt=EmergencyResponse&ReportId=" & id)
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Fire Dept", pdf)
        Assert.Contains(synopsis, pdf)

        Dim wpv As String = Guid.NewGuid().ToString()
        ' The report and its WPV row are inserted directly, so the WPV print has data without
        ' going through its entry page.
        Sql("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 159, 1, 'WPV-1')", wpv)
        Sql("INSERT INTO WPVReport (fk_Report, EventType, Disposition, fk_Location) VALUES (@p0, 'Verbal threat', 'Referred', 201)", wpv)
        pdf = b.Get("PrintCrystalReport.aspx?Rpt=WPV&ReportId=" & wpv)
        Assert.Contains("Verbal threat", pdf)
        Assert.Contains("Campus - Library", pdf)
    End Sub

End Class
