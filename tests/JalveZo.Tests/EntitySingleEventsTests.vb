Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' EntitySingle's parent report search and its arrest prints through the running site (SITE_URL, default
''' http://127.0.0.1:8080/), logged on as admin.
''' </summary>
Public Class EntitySingleEventsTests

    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private Const ConnectionString As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"
    Private Const P As String = "ctl00$ContentPlaceHolder1$"

    ''' <summary>A browser session: keeps the cookie; Post sends a page's hidden fields back with the given fields.</summary>
    Private Class Browser
        Inherits WebClient
        Private ReadOnly _cookies As New CookieContainer

        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim request As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            request.CookieContainer = _cookies
            request.Timeout = 120000
            Return request
        End Function

        Public Function [Get](ByVal page As String) As String
            Return DownloadString(SiteUrl & page)
        End Function

        Public Function Post(ByVal page As String, ByVal form As String, ByVal ParamArray fields() As String) As String
            Dim values As New Specialized.NameValueCollection
            For Each m As Match In Regex.Matches(form, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
                values.Add(m.Groups(1).Value, WebUtility.HtmlDecode(m.Groups(2).Value))
            Next
            For i As Integer = 0 To fields.Length - 1 Step 2
                values.Set(fields(i), fields(i + 1))
            Next
            Return Encoding.UTF8.GetString(UploadValues(SiteUrl & page, values))
        End Function
    End Class

    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A contact on a new case report, opened in EntitySingle by a logged-on admin; returns the page's url.</summary>
    Private Shared Function OpenContact(ByVal b As Browser, ByVal reportId As Guid, ByVal reference As String, ByVal lastName As String) As String
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate) VALUES (@p0, 1, 103, 1, @p1, NOW())", reportId, reference)
        Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName, RecordDate) VALUES (@p0, 100, 'Ed', @p1, NOW())", reportId.ToString(), lastName)
        Dim entityId As String = Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", lastName).ToString()
        b.Post("logon.aspx", b.Get("logon.aspx"), "tbUserName", "admin", "tbPassword", "admin",
               "tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture), "btnLogon", "Log on")
        Return "Reporting/EntitySingle.aspx?Type=100&Id=" & entityId & "&reportid=" & reportId.ToString()
    End Function

    ''' <summary>Go Search lists the reports whose number holds the text; picking one stores it as the contact's parent report.</summary>
    <Fact>
    Public Sub SearchFindsAReportAndPickingItMakesItTheParent()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim parentId As Guid = Guid.NewGuid()
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate) VALUES (@p0, 1, 103, 1, @p1, NOW())", parentId, "PR-" & stamp)
        Dim b As New Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CH-" & stamp, "Eps" & stamp)
        Dim page As String = b.Post(url, b.Get(url), P & "tbSearchInput$Textbox1", "PR-" & stamp, P & "btnGoSearch", "Go Search")
        Dim link As Match = Regex.Match(page, "__doPostBack\(&#39;([^&]*lnkSelect)&#39;,&#39;&#39;\)"">PR-" & stamp)
        Assert.True(link.Success, "the report is listed")
        Assert.DoesNotContain(">CH-" & stamp, page)
        page = b.Post(url, page, "__EVENTTARGET", link.Groups(1).Value.Replace("_", "$"), "__EVENTARGUMENT", "")
        Assert.Contains("Parent report: PR-" & stamp, page)
        Assert.Equal(parentId.ToString(), Scalar("SELECT f.FieldValue FROM EntitySectionField f JOIN Entity e ON e.pk_Entity = f.fk_Entity WHERE e.LastName = @p0 AND f.FieldName = 'ParentReport'", "Eps" & stamp).ToString())
    End Sub

    ''' <summary>Print Intake Form prints the contact's saved intake section.</summary>
    <Fact>
    Public Sub PrintIntakeFormShowsTheSavedIntake()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CI-" & stamp, "Epi" & stamp)
        Dim entityId As Integer = CInt(Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", "Epi" & stamp))
        Scalar("INSERT INTO EntitySectionField (fk_Entity, Section, FieldName, FieldValue) VALUES (@p0, 'Intake', 'txtClothing', 'Red coat')", entityId)
        b.Post(url, b.Get(url), P & "btnPrintIntakeForm", "Print Intake Form")
        Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteUrl & "Reporting/CrystalreportViewer.aspx"))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Ed Epi" & stamp, pdf)
        Assert.Contains("Red coat", pdf)
    End Sub
End Class
