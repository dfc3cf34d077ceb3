Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the running site (scripts/start-site.sh; SITE_URL, default http://127.0.0.1:8080/) as a
''' browser posts: the Clery statistics and review search, investigations, emergency responses and
''' the module menus. Logged on as admin / admin; the Clery data is made here through the SQL login.
''' </summary>
Public Class CleryInvestigationTests

    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private Const SqlLogin As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"

    ''' <summary>A browser session: keeps the cookies and the last page, whose form the next post sends.</summary>
    Friend Class Browser
        Inherits WebClient
        Private ReadOnly _cookies As New CookieContainer
        Public LastUrl As Uri
        Public LastPage As String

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
            LastPage = DownloadString(SiteUrl & page)
            Return LastPage
        End Function

        ''' <summary>Posts the last page's form back with its hidden fields, the given fields and the
        ''' button (a field name ending in $...) that was pressed.</summary>
        Public Function Post(ByVal page As String, ByVal ParamArray fields() As String) As String
            Dim values As New Specialized.NameValueCollection
            For Each m As Match In Regex.Matches(LastPage, "<input [^>]*type=""hidden""[^>]*>")
                Dim name As Match = Regex.Match(m.Value, " name=""([^""]*)""")
                Dim value As Match = Regex.Match(m.Value, " value=""([^""]*)""")
                If name.Success Then values(name.Groups(1).Value) = If(value.Success, WebUtility.HtmlDecode(value.Groups(1).Value), "")
            Next
            For i As Integer = 0 To fields.Length - 2 Step 2
                values(fields(i)) = fields(i + 1)
            Next
            Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
            LastPage = Encoding.UTF8.GetString(UploadValues(SiteUrl & page, values))
            Return LastPage
        End Function

        Public Sub Logon()
            [Get]("logon.aspx")
            Post("logon.aspx", "tbUserName", "admin", "tbPassword", "admin",
                 "tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture), "btnLogon", "Log on")
        End Sub
    End Class

    Friend Shared Function Sql(ByVal text As String, ByVal ParamArray args() As Object) As Object
        Using conn As New SqlClient.SqlConnection(SqlLogin)
            Dim cmd As New SqlClient.SqlCommand(text, conn)
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A completed case report of Administration (admin holds its Clery role) in the Library with a Clery incident: one
    ''' crime (race related, on campus) and one offender arrested for liquor and referred for drugs.</summary>
    Private Shared Function MakeCleryReport(ByVal crime As String, ByVal reported As Date) As String
        Dim id As String = Guid.NewGuid().ToString()
        Dim reference As String = "CL-" & id.Substring(0, 8)
        Sql("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, fk_ReportStatus, RecordDate) VALUES (@p0, 1, 103, 1, @p1, 110, @p2)", id, reference, reported)
        Sql("INSERT INTO CaseReport (fk_Report, DateReported, fk_Location, IsCleryReportable) VALUES (@p0, @p1, 201, 1)", id, reported)
        Sql("INSERT INTO CleryIncident (fk_Report, IsRaceRelated, LocationCode) VALUES (@p0, 1, 1)", id)
        Dim incident As Object = Sql("SELECT pk_CleryIncident FROM CleryIncident WHERE fk_Report = @p0", id)
        Sql("INSERT INTO ReportClery (fk_Report, fk_CleryIncident) VALUES (@p0, @p1)", id, incident)
        Sql("INSERT INTO CleryIncidentCrime (fk_CleryIncident, CrimeCode, CrimeDesc) VALUES (@p0, 1, @p1)", incident, crime)
        Sql("INSERT INTO CleryIncidentOffender (fk_CleryIncident, IsAlchArrest, IsDrugRefer) VALUES (@p0, 1, 1)", incident)
        Return reference
    End Function

    <Fact>
    Public Sub CleryStatsCountsTheYearsIncidentsAndValidationListsThem()
        Dim crime As String = "Burglary " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim reference As String = MakeCleryReport(crime, New Date(2023, 5, 2))
        Dim b As New Browser
        b.Logon()
        b.Get("CleryStats.aspx")
        Dim page As String = b.Post("CleryStats.aspx", "ctl00$ContentMain$tb_EndYear$Textbox1", "2024",
                                    "ctl00$ContentMain$dd_OnCampus$Item", "200", "ctl00$ContentMain$btnPrint", "Print")
        ' On campus: 2022, 2023, 2024 -> 0, 1, 0; the Library is not in the other (unchosen) groups' location type.
        Assert.Matches(crime & "</span>\s*<span>0</span>\s*<span>1</span>\s*<span>0</span>", page)
        Assert.Matches("Arrests: Liquor Law Violations</span>\s*<span>\d+</span>\s*<span>[1-9]\d*</span>", page)
        Assert.Contains("Hate Crime : Race", page)

        b.Get("CleryStats.aspx")
        page = b.Post("CleryStats.aspx", "ctl00$ContentMain$tb_EndYear$Textbox1", "2024",
                      "ctl00$ContentMain$dd_OnCampus$Item", "200", "ctl00$ContentMain$btnValidate", "Validate")
        Assert.Matches(reference & "</span>\s*<span>5/2/2023</span>\s*<span>admin</span>\s*<span>2023</span>\s*<span>" & crime, page)
        Assert.Matches(reference & "</span>\s*<span>5/2/2023</span>\s*<span>admin</span>\s*<span>Arrest</span>", page)
        Assert.Matches("Race</span>\s*<span>" & reference, page)
    End Sub

    <Fact>
    Public Sub CleryReviewSearchCountsArrestsAndReferralsInItsDates()
        Dim inside As String = MakeCleryReport("Robbery", New Date(2021, 3, 10))
        Dim outside As String = MakeCleryReport("Robbery", New Date(2021, 6, 10))
        Dim b As New Browser
        b.Logon()
        b.Get("CleryReviewSearch.aspx")
        Dim page As String = b.Post("CleryReviewSearch.aspx", "ctl00$ContentMain$cbClery", "on",
                                    "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_start", "3/1/2021",
                                    "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_end", "3/31/2021",
                                    "ctl00$ContentMain$btnSearch", "Search")
        Assert.Contains(inside, page)
        Assert.DoesNotContain(outside, page)
        Assert.Matches(inside & "</a></td><td>[^<]*</td><td>[^<]*</td><td>[^<]*</td><td>[^<]*</td><td>On Campus</td><td>[^<]*</td><td>0</td><td>1</td><td>0</td><td>1</td><td>0</td><td>0</td>", page)
        Assert.Contains("CaseReportMain.aspx?reportid=", page)
        Assert.DoesNotMatch("lblTotalAlchArrest"">0<", page)
    End Sub

End Class
