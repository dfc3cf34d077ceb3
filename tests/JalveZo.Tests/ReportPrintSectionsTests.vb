Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' RunReport's print (UberReport) through the running site (SITE_URL, default http://127.0.0.1:8080/),
''' logged on as admin: a case report's contacts and property with the print options, and the
''' WPV and emergency response reports printed through their subreports.
''' </summary>
Public Class ReportPrintSectionsTests

    ''' <summary>
    ''' Base address for every page request. The SITE_URL environment variable overrides it, and
    ''' page paths are appended directly after it, so an override must end with a slash.
    ''' </summary>
    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    ''' <summary>
    ''' Scalar uses this connection to seed rows straight into the site's database before the report
    ''' is printed.
    ''' </summary>
    Private Const Db As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"

    ''' <summary>A browser session that keeps its cookie.</summary>
    Private Class Browser
        Inherits WebClient
        ''' <summary>
        ''' Each Browser has one container. GetWebRequest attaches it to every request, so the
        ''' session cookie from the logon post goes out again on the RunReport requests.
        ''' </summary>
        Private ReadOnly _cookies As New CookieContainer

        ''' <summary>
        ''' WebClient builds a new request for each call. This override is the only place the shared
        ''' cookie container and the 120000 ms (two-minute) timeout reach those requests, and that
        ''' timeout is long enough for a PDF render.
        ''' </summary>
        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim request As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            request.CookieContainer = _cookies
            request.Timeout = 120000
            Return request
        End Function

        Public Shared Function LoggedOn() As Browser
            Dim b As New Browser
            ' The logon form is fetched first so that its hidden fields can be posted back with
            ' the credentials.
            Dim page As String = b.DownloadString(SiteUrl & "logon.aspx")
            Dim values As New Specialized.NameValueCollection
            ' Copies inputs named with two underscores and capitals, such as the page's view state
            ' and event validation. The pattern needs name before value inside the tag. Values are
            ' HTML-decoded because the post encodes them again.
            For Each m As Match In Regex.Matches(page, "<input[^>]*name=""(__[A-Z]+)""[^>]*value=""([^""]*)""")
                values(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
            Next
            values("tbUserName") = "admin"
            values("tbPassword") = "admin"
            values("btnLogon") = "Log on"
            ' The client time is written in a fixed invariant format, so the post does not depend
            ' on the test machine's culture.
            values("tbClientDateTime") = Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture)
            ' The response is not examined here. A failed logon only shows later, when RunReport
            ' yields no PDF.
            b.UploadValues(SiteUrl & "logon.aspx", values)
            Return b
        End Function

        ''' <summary>The text of the PDF RunReport shows for the report with these print options, its
        ''' lines joined (a long line wraps).</summary>
        Public Function Print(ByVal reportId As String, ByVal options As String) As String
            ' All section flags start off except reviewers. The options string begins with "&", so
            ' SupplementIDs stays empty and the caller's pairs set the contact, property, address,
            ' SSN and juvenile flags.
            Dim page As String = DownloadString(SiteUrl & "RunReport.aspx?reportid=" & reportId & "&format=pdf&IsShowPhoto=false" &
                "&IsPrintSupplement=false&IsVehicles=false&IsNarrative=false&IsFullNarrative=false&IsPrintReviewers=true&SupplementIDs=" & options)
            ' RunReport embeds the PDF as a base64 data URI. An unmatched pattern leaves the group
            ' empty, and the next assert then fails instead of the decode.
            Dim data As String = Regex.Match(page, "data:application/pdf;base64,([A-Za-z0-9+/=]+)").Groups(1).Value
            Assert.NotEqual("", data)
            ' Decodes bytes with a single-byte encoding so every byte becomes one character and
            ' the PDF text operators stay searchable. Removing ")'(" joins the strings of wrapped
            ' lines, so "(Shouting in )'(lobby)" becomes "(Shouting in lobby)".
            Return Regex.Replace(Text.Encoding.GetEncoding(28591).GetString(Convert.FromBase64String(data)), "\)\s*'\s*\(\s*", "")
        End Function
    End Class

    ''' <summary>
    ''' Opens a connection for each call and returns the first column of the first row. The
    ''' connection closes when the Using block ends.
    ''' </summary>
    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using conn As New SqlClient.SqlConnection(Db)
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            ' Argument i is bound as @p{i}, so callers must name their parameters @p0, @p1 and so
            ' on, in argument order.
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A case report's contacts and property print as the options ask: without address, SSN and
    ''' juveniles, then with them and without the property.</summary>
    <Fact>
    Public Sub CaseReportPrintsContactsAndPropertyByTheOptions()
        ' The first eight characters of the new report key tag every name, so the assertions match
        ' only rows made by this run.
        Dim reportId As String = Guid.NewGuid().ToString()
        Dim tag As String = reportId.Substring(0, 8)
        Scalar("CALL ReportNew(1, @p0, 103, 1, @p1)", reportId, "P-" & tag)
        ' The SSN and street on this contact are the fields that PrintSSN and PrintAddress hide or
        ' show.
        Scalar("INSERT INTO Entity (fk_Report, fk_ContactType, FirstName, LastName, SSNumber, Street, DateOfBirth) VALUES (@p0, 1, 'Ada', @p1, '123-45-6789', 'Maple Lane', '1980-05-01')", reportId, "Adult" & tag)
        ' A birth date ten years before now makes this contact a juvenile when the report prints.
        Scalar("INSERT INTO Entity (fk_Report, fk_ContactType, FirstName, LastName, DateOfBirth) VALUES (@p0, 2, 'Tim', @p1, DATE_SUB(NOW(), INTERVAL 10 YEAR))", reportId, "Young" & tag)
        Scalar("INSERT INTO Property (fk_Report, Description, SerialNumber) VALUES (@p0, @p1, 'SN-77')", reportId, "Laptop " & tag)
        Dim b As Browser = Browser.LoggedOn()

        ' First pass: the expected list shows the People and Property sections printing with
        ' IsContacts and IsProperty false. The SSN, street and juvenile stay out with PrintAddress
        ' and PrintSSN false and IsHideJuvenile true.
        Dim pdf As String = b.Print(reportId, "&IsContacts=false&IsProperty=false&PrintAddress=false&PrintSSN=false&IsHideJuvenile=true&IsJuvenile=true")
        For Each expected As String In {"People", "Adult" & tag, "Property", "Laptop " & tag, "SN-77"}
            Assert.Contains(expected, pdf)
        Next
        For Each hidden As String In {"123-45-6789", "Maple Lane", "Young" & tag}
            Assert.DoesNotContain(hidden, pdf)
        Next

        ' Second pass turns on address, SSN and juveniles and sets IsProperty=true. Under that
        ' setting the assertion below expects the property to disappear.
        pdf = b.Print(reportId, "&IsContacts=false&IsProperty=true&PrintAddress=true&PrintSSN=true&IsHideJuvenile=false&IsJuvenile=true")
        For Each expected As String In {"123-45-6789", "Maple Lane", "Young" & tag}
            Assert.Contains(expected, pdf)
        Next
        Assert.DoesNotContain("Laptop " & tag, pdf)
    End Sub

    ''' <summary>A WPV report prints through WPVReport_Activity with its event and its witness's action.</summary>
    <Fact>
    Public Sub WpvReportPrintsThroughRunReport()
        Dim reportId As String = Guid.NewGuid().ToString()
        Dim tag As String = reportId.Substring(0, 8)
        ' Report type 159 is passed as it stands; the WPV row below hangs off the same key.
        Scalar("CALL ReportNew(1, @p0, 159, 1, @p1)", reportId, "W-" & tag)
        Scalar("INSERT INTO WPVReport (fk_Report, EventType, Disposition, Synopsis) VALUES (@p0, 'Threat', 'Closed', @p1)", reportId, "Shouting in lobby " & tag)
        Scalar("INSERT INTO Entity (fk_Report, fk_ContactType, FirstName, LastName) VALUES (@p0, 2, 'Wes', @p1)", reportId, "Witness" & tag)

        Dim pdf As String = Browser.LoggedOn().Print(reportId, "&IsContacts=false&IsProperty=false&PrintAddress=true&PrintSSN=false&IsHideJuvenile=false&IsJuvenile=true")
        ' The witness is expected as first and last name joined by one space.
        For Each expected As String In {"W-" & tag, "Threat", "Shouting in lobby " & tag, "Wes Witness" & tag}
            Assert.Contains(expected, pdf)
        Next
    End Sub

    ''' <summary>An emergency response prints through EmergencyResponse_Activity with its notifications by type.</summary>
    <Fact>
    Public Sub EmergencyResponsePrintsThroughRunReport()
        ' The procedure's scalar result is the new response's key, and it is used as the RunReport
        ' id.
        Dim reportId As String = Scalar("CALL EmergencyResponseInsert(1, 1)").ToString()
        Dim tag As String = reportId.Substring(0, 8)
        ' Writes the description that carries the tag.
        Scalar("CALL EmergencyResponseUpdate(@p0, @p1, 'none', -1)", reportId, "Gas leak " & tag)
        Scalar("CALL EmergencyNotificationInsert(@p0, @p1, NULL, NULL, NULL, 'Chief Ray', 0, 3, -1, NOW(), NULL, NULL, NULL)", reportId, "Fire Dept " & tag)

        Dim pdf As String = Browser.LoggedOn().Print(reportId, "&IsContacts=false&IsProperty=false&PrintAddress=true&PrintSSN=false&IsHideJuvenile=false&IsJuvenile=true")
        ' "Radio" is never written by this test, so the assertion expects the report to print the
        ' name of the notification's type.
        For Each expected As String In {"Gas leak " & tag, "Radio", "Fire Dept " & tag, "Chief Ray"}
            Assert.Contains(expected, pdf)
        Next
    End Sub

End Class
