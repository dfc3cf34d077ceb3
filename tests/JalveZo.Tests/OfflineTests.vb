Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' The offline report and module screens through the running site (SITE_URL, default
''' http://127.0.0.1:8080/), logged on as admin: each save is posted the way its button posts it
''' and the saved data is looked up where the page keeps it.
''' </summary>
Public Class OfflineTests

    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private Const Db As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"
    Private Const C As String = "ctl00$ContentPlaceHolder1$"
    ''' <summary>The site's appSettings NetworkPath, where the offline client leaves its report files.</summary>
    Private Shared ReadOnly NetworkPath As String = If(Environment.GetEnvironmentVariable("OFFLINE_NETWORK_PATH"), "/tmp/zenmerel-offline/")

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

        ''' <summary>The last page's form fields as the browser would send them.</summary>
        Public Function Fields() As Specialized.NameValueCollection
            Dim values As New Specialized.NameValueCollection
            For Each m As Match In Regex.Matches(Page, "<input\s((?:[^>""]|""[^""]*"")*)>")
                Dim name As Match = Regex.Match(m.Groups(1).Value, "name=""([^""]*)""")
                Dim type As Match = Regex.Match(m.Groups(1).Value, "type=""([^""]*)""")
                Dim value As Match = Regex.Match(m.Groups(1).Value, "value=""([^""]*)""")
                If name.Success AndAlso Not (type.Success AndAlso "submit button image checkbox radio".Contains(type.Groups(1).Value)) Then
                    values(WebUtility.HtmlDecode(name.Groups(1).Value)) = If(value.Success, WebUtility.HtmlDecode(value.Groups(1).Value), "")
                End If
            Next
            Return values
        End Function

        ''' <summary>Posts the last page's form fields, changed by fields (name, value, ...).</summary>
        Public Function Post(ByVal ParamArray fields() As String) As String
            Dim values As Specialized.NameValueCollection = Me.Fields()
            For i As Integer = 0 To fields.Length - 2 Step 2
                values(fields(i)) = fields(i + 1)
            Next
            Page = Encoding.UTF8.GetString(UploadValues(LastUrl, values))
            Return Page
        End Function

        ''' <summary>The page's hidden XML (hdnXML) as a document, for what the offline client adds before saving it.</summary>
        Public Function PageXml() As Xml.XmlDocument
            Dim doc As New Xml.XmlDocument
            doc.LoadXml(Fields()(C & "hdnXML"))
            Return doc
        End Function

        ''' <summary>Leaves a file in NetworkPath as the offline client does and submits it on ReportSync.</summary>
        Public Function Sync(ByVal listField As String, ByVal xml As String) As String
            Dim name As String = Guid.NewGuid().ToString("N") & ".xml"
            Directory.CreateDirectory(NetworkPath)
            File.WriteAllText(Path.Combine(NetworkPath, name), xml)
            Open("ReportSync.aspx")
            Return Post(listField, name, "Button1", "Submit")
        End Function

        Public Shared Function LoggedOn() As Browser
            Dim b As New Browser
            b.Open("logon.aspx")
            b.Post("tbUserName", "admin", "tbPassword", "admin", "btnLogon", "Log on",
                   "tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture))
            Return b
        End Function

        ''' <summary>A new activity report as its page creates it; returns the report id.</summary>
        Public Function NewActivityReport() As String
            Open("ActivityReportMainOffline.aspx?groupid=1")
            Return Regex.Match(LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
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

    Private Shared Sub AssertNoError(ByVal page As String)
        Assert.DoesNotContain("An error occurred", page)
    End Sub

    ''' <summary>The toolbar's Save stores the activity report; the hidden XML posts without a validation error.</summary>
    <Fact>
    Public Sub ActivityReportToolbarSaveStoresTheReport()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = b.NewActivityReport()
        Assert.Contains("Completed", b.Page)   ' dispositionlist 104
        Dim street As String = "Elm " & Guid.NewGuid().ToString("N").Substring(0, 8)
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "tbStreetName$Textbox1", street))
        Assert.Equal(street, Scalar("SELECT Street FROM ActivityReport WHERE fk_Report = @p0", reportId))
    End Sub

    ''' <summary>The activity report's date and time (the time box joined to the date box) are saved together.</summary>
    <Fact>
    Public Sub ActivityReportKeepsItsDateAndTime()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = b.NewActivityReport()
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save",
                             C & "dateReport$DateTextBox", "12/3/2026", C & "timeReport$TimeBox", "9:15 PM"))
        Assert.Equal(New Date(2026, 12, 3, 21, 15, 0), CDate(Scalar("SELECT ActivityTime FROM ActivityReport WHERE fk_Report = @p0", reportId)))
    End Sub

    ''' <summary>The toolbar's Save of the offline case report stores its main fields and its sections.</summary>
    <Fact>
    Public Sub CaseReportToolbarSaveStoresTheReport()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("CaseReportMainOffline.aspx?groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "tbStreetName$Textbox1", "Oak " & reportId.Substring(0, 8)))
        Assert.Equal("Oak " & reportId.Substring(0, 8), Scalar("SELECT Street FROM CaseReport WHERE fk_Report = @p0", reportId))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM AlarmInfoReport WHERE fk_Report = @p0", reportId)))
    End Sub

    ''' <summary>The side Save of the Clery entry stores the report's Clery incident.</summary>
    <Fact>
    Public Sub CleryEntrySideSaveStoresTheIncident()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = b.NewActivityReport()
        b.Open("CleryEntryOffline.aspx?reportid=" & reportId)
        AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "cbRace", "on"))
        Assert.True(CBool(Scalar("SELECT IsRaceRelated FROM CleryIncident WHERE fk_Report = @p0", reportId)))
    End Sub

    ''' <summary>
    ''' The side Save of the animal screen writes what was entered into the page's XML; that XML,
    ''' in an activity report file, is brought into the database by ReportSync.
    ''' </summary>
    <Fact>
    Public Sub AnimalSideSaveWritesTheXmlThatReportSyncStores()
        Dim b As Browser = Browser.LoggedOn()
        b.NewActivityReport()
        Dim report As Xml.XmlDocument = b.PageXml()
        b.Open("AnimalOffline.aspx?entityid=0&reporttype=104&reportid=" & b.NewActivityReport())
        Dim name As String = "Rex" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "txtAnimalName$Textbox1", name, C & "txtTag$Textbox1", "T-77"))
        Dim animal As Xml.XmlDocument = b.PageXml()
        Assert.Equal(name, animal.SelectSingleNode("/Animal/Name").InnerText)

        ' What the offline client adds when it files the report: the record date and the new-item flag.
        report.DocumentElement.SetAttribute("RecordDate", "12/14/2026 10:00:00")
        animal.DocumentElement.SetAttribute("IsNewAnimal", "True")
        AssertNoError(b.Sync("hdnFilesToDeleteList", "<Report>" & report.OuterXml & "<Contacts/><Animals>" & animal.OuterXml &
                             "</Animals><Vehicles/><Properties/><ExternalAgencyInformations/></Report>"))
        Assert.Equal("T-77", Scalar("SELECT Tag FROM Animal WHERE Name = @p0", name))
    End Sub

    ''' <summary>
    ''' The side Save of the contact screen writes the person into the page's XML; that XML, in an
    ''' activity report file, is brought into the database by ReportSync as the report's contact.
    ''' </summary>
    <Fact>
    Public Sub PersonSideSaveWritesTheXmlThatReportSyncStores()
        Dim b As Browser = Browser.LoggedOn()
        b.NewActivityReport()
        Dim report As Xml.XmlDocument = b.PageXml()
        b.Open("EntitySingleOffline.aspx?Id=0&Type=100&reportid=" & b.NewActivityReport())
        Assert.Contains("href=""#Injury""", b.Page)
        Dim lastName As String = "Hopper" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "tbFirstName$Textbox1", "Grace", C & "tbLastName$Textbox1", lastName))
        Dim contact As Xml.XmlDocument = b.PageXml()
        Assert.Equal(lastName, contact.SelectSingleNode("//Person/ContactInformation/Name/LastName").InnerText)

        ' What the offline client adds when it files the report: the record date and the new-contact flags.
        report.DocumentElement.SetAttribute("RecordDate", "12/14/2026 10:00:00")
        contact.DocumentElement.SetAttribute("IsNewContact", "True")
        CType(contact.SelectSingleNode("/Contact/Entity"), Xml.XmlElement).SetAttribute("IsNewEntity", "True")
        AssertNoError(b.Sync("hdnFilesToDeleteList", "<Report>" & report.OuterXml & "<Contacts>" & contact.OuterXml &
                             "</Contacts><Animals/><Vehicles/><Properties/><ExternalAgencyInformations/></Report>"))
        Assert.Equal("Grace", Scalar("SELECT FirstName FROM Entity WHERE LastName = @p0 AND fk_Report IS NOT NULL", lastName))
    End Sub

    ''' <summary>
    ''' The property screen lists the property dispositions and holds the item's XML; filled in and
    ''' filed in an activity report, ReportSync stores the item.
    ''' </summary>
    <Fact>
    Public Sub PropertyXmlIsStoredByReportSync()
        Dim b As Browser = Browser.LoggedOn()
        b.NewActivityReport()
        Dim report As Xml.XmlDocument = b.PageXml()
        b.Open("PropertySingleOffline.aspx?propertyid=0&itemtype=105&reporttype=104&reportid=" & b.NewActivityReport())
        Assert.Contains(">Returned to owner<", b.Page)   ' dispositionlist 135
        Dim item As Xml.XmlDocument = b.PageXml()
        Dim description As String = "Bicycle " & Guid.NewGuid().ToString("N")

        ' What the offline client writes into the item and the report before filing them.
        item.SelectSingleNode("/Property/PropertyDescription").InnerText = description
        item.SelectSingleNode("/Property/Brand").InnerText = "Trek"
        item.DocumentElement.SetAttribute("IsNewProperty", "True")
        report.DocumentElement.SetAttribute("RecordDate", "12/14/2026 10:00:00")
        AssertNoError(b.Sync("hdnFilesToDeleteList", "<Report>" & report.OuterXml & "<Contacts/><Animals/><Vehicles/><Properties>" &
                             item.OuterXml & "</Properties><ExternalAgencyInformations/></Report>"))
        Assert.Equal("Trek", Scalar("SELECT Brand FROM Property WHERE Description = @p0", description))
    End Sub

    ''' <summary>The module toolbar's Save inserts the single shift.</summary>
    <Fact>
    Public Sub SingleShiftToolbarSaveInsertsTheShift()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("ShiftInformationSingleOffline.aspx?id=new&groupid=1")
        Dim narrative As String = "Shift " & Guid.NewGuid().ToString("N")
        AssertNoError(b.Post("__EVENTTARGET", C & "ModuleToolBar1", "__EVENTARGUMENT", "Save", C & "tbNarrative$Textbox1", narrative,
                             C & "dtShftSt$DateTextBox", "12/14/2026", C & "tmShftSt$TimeBox", "08:00",
                             C & "dtShftEnd$DateTextBox", "12/14/2026", C & "tmShftEnd$TimeBox", "16:00"))
        Assert.Equal(New Date(2026, 12, 14, 16, 0, 0), CDate(Scalar("SELECT ShiftEnd FROM UserShiftInformation WHERE Narrative = @p0", narrative)))
    End Sub

    ''' <summary>
    ''' ReportSync's Submit reads the offline case report file named in hdnFilesToDeleteList from
    ''' NetworkPath and writes the report, its contact and its vehicle, which the online case report page shows.
    ''' </summary>
    <Fact>
    Public Sub ReportSyncSubmitBringsAnOfflineCaseReportIn()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim lastName As String = "Offline" & tag
        Dim xml As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OfflineCaseReport.xml")) _
            .Replace("{SYNOPSIS}", "Bike taken " & tag).Replace("{LASTNAME}", lastName).Replace("{PLATE}", "P" & tag)

        Dim b As Browser = Browser.LoggedOn()
        AssertNoError(b.Sync("hdnFilesToDeleteList", xml))

        Dim reportId As Object = Scalar("SELECT fk_Report FROM CaseReport WHERE Synopsis = @p0", "Bike taken " & tag)
        Assert.NotNull(reportId)
        Assert.Equal(103, CInt(Scalar("SELECT fk_ReportType FROM Report WHERE pk_Report = @p0", reportId)))
        Assert.Equal("Civic", Scalar("SELECT Model FROM Vehicle WHERE fk_Report = @p0 AND Plate = @p1", reportId, "P" & tag))
        Assert.Equal(reportId, Scalar("SELECT fk_Report FROM Entity WHERE LastName = @p0", lastName))

        AssertNoError(b.Open("Reporting/CaseReportMain.aspx?reportid=" & reportId.ToString() & "&reporttype=103&groupid=1"))
        For Each shown As String In {"Bike taken " & tag, lastName, "P" & tag}
            Assert.Contains(shown, b.Page)
        Next
    End Sub

    ''' <summary>An offline case report whose person has a date of birth syncs with the report's data and that date.</summary>
    <Fact>
    Public Sub ReportSyncStoresThePersonsDateOfBirth()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim xml As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OfflineCaseReport.xml")) _
            .Replace("{SYNOPSIS}", "Born " & tag).Replace("{LASTNAME}", "Dob" & tag).Replace("{PLATE}", "D" & tag) _
            .Replace("<DateOfBirth/>", "<DateOfBirth>3/4/1985</DateOfBirth>")
        AssertNoError(Browser.LoggedOn().Sync("hdnFilesToDeleteList", xml))
        Assert.Equal(New Date(1985, 3, 4), CDate(Scalar("SELECT DateOfBirth FROM Entity WHERE LastName = @p0", "Dob" & tag)))
        Assert.NotNull(Scalar("SELECT fk_Report FROM CaseReport WHERE Synopsis = @p0", "Born " & tag))
    End Sub

    ''' <summary>The group shift screen's XML, filled in and filed by the offline client, is stored by ReportSync's module sync.</summary>
    <Fact>
    Public Sub GroupShiftXmlIsStoredByReportSync()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("ShiftInformationGroupOffline.aspx?groupid=1")
        Dim shift As Xml.XmlDocument = b.PageXml()
        Dim narrative As String = "Group shift " & Guid.NewGuid().ToString("N")
        shift.SelectSingleNode("//ShiftStart/Date").InnerText = "12/14/2026"
        shift.SelectSingleNode("//ShiftStart/Time").InnerText = "08:00"
        shift.SelectSingleNode("//Narrative").InnerText = narrative
        AssertNoError(b.Sync("hdnModuleFilesToDeleteList", "<Module>" & shift.OuterXml & "</Module>"))
        Assert.Equal(New Date(2026, 12, 14, 8, 0, 0), CDate(Scalar("SELECT ShiftStart FROM GroupShiftInformation WHERE Narrative = @p0", narrative)))
    End Sub

    ''' <summary>
    ''' The citation screen (WebForm2, served as CitationReportMainOffline.aspx) creates its report and
    ''' lists its dispositions; its XML with a citation number, filed by the offline client, is stored by ReportSync.
    ''' </summary>
    <Fact>
    Public Sub CitationXmlIsStoredByReportSync()
        Dim b As Browser = Browser.LoggedOn()
        AssertNoError(b.Open("CitationReportMainOffline.aspx?groupid=1"))
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        Assert.Equal(111, CInt(Scalar("SELECT fk_ReportType FROM Report WHERE pk_Report = @p0", reportId)))
        Assert.Contains(">Voided<", b.Page)   ' dispositionlist 111

        Dim citation As Xml.XmlDocument = b.PageXml()
        Dim number As String = "C" & Guid.NewGuid().ToString("N").Substring(0, 12)
        citation.SelectSingleNode("//CitationNumber").InnerText = number
        AssertNoError(b.Sync("hdnFilesToDeleteList", "<Report>" & citation.OuterXml & "<Contacts/><Animals/><Vehicles/><Properties/><ExternalAgencyInformations/></Report>"))
        Assert.Equal(111, CInt(Scalar("SELECT r.fk_ReportType FROM Report r JOIN CitationReport c ON c.fk_Report = r.pk_Report WHERE r.ReferenceNumber = @p0", number)))
    End Sub

End Class
