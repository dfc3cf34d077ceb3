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
            Return Submit(listField, name)
        End Function

        ''' <summary>Submits the NetworkPath file name on ReportSync.</summary>
        Public Function Submit(ByVal listField As String, ByVal name As String) As String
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

    ''' <summary>
    ''' The toolbar's Save stores the activity report (the hidden XML posts without a validation
    ''' error); opened again with its reportid, the page shows what was saved.
    ''' </summary>
    <Fact>
    Public Sub ActivityReportToolbarSaveStoresTheReportThatReopens()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = b.NewActivityReport()
        Assert.Contains("Completed", b.Page)   ' dispositionlist 104
        Dim street As String = "Elm " & Guid.NewGuid().ToString("N").Substring(0, 8)
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "tbStreetName$Textbox1", street))
        Assert.Equal(street, Scalar("SELECT Street FROM ActivityReport WHERE fk_Report = @p0", reportId))
        Assert.Contains("value=""" & street & """", b.Open("ActivityReportMainOffline.aspx?reportid=" & reportId & "&reporttype=104&groupid=1"))
    End Sub

    ''' <summary>The activity report's date and time (the time box joined to the date box) are saved and shown again.</summary>
    <Fact>
    Public Sub ActivityReportKeepsItsDateAndTime()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = b.NewActivityReport()
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save",
                             C & "dateReport$DateTextBox", "12/3/2026", C & "timeReport$TimeBox", "9:15 PM"))
        Assert.Equal(New Date(2026, 12, 3, 21, 15, 0), CDate(Scalar("SELECT ActivityTime FROM ActivityReport WHERE fk_Report = @p0", reportId)))
        b.Open("ActivityReportMainOffline.aspx?reportid=" & reportId & "&reporttype=104&groupid=1")
        Assert.Contains("value=""12/3/2026"" name=""" & C & "dateReport$DateTextBox""", b.Page)
        Assert.Contains("value=""9:15 PM"" name=""" & C & "timeReport$TimeBox""", b.Page)
    End Sub

    ''' <summary>
    ''' The toolbar's Save of the offline case report stores its main fields and its sections;
    ''' opened again with its reportid, the page shows what was saved.
    ''' </summary>
    <Fact>
    Public Sub CaseReportToolbarSaveStoresTheReportThatReopens()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("CaseReportMainOffline.aspx?groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "tbStreetName$Textbox1", "Oak " & reportId.Substring(0, 8)))
        Assert.Equal("Oak " & reportId.Substring(0, 8), Scalar("SELECT Street FROM CaseReport WHERE fk_Report = @p0", reportId))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM AlarmInfoReport WHERE fk_Report = @p0", reportId)))
        Assert.Contains("value=""Oak " & reportId.Substring(0, 8) & """", b.Open("CaseReportMainOffline.aspx?reportid=" & reportId & "&reporttype=103&groupid=1"))

        ' A temperature with a fraction is left out; the rest of the injury section and the theft section are saved.
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "tbTemperature$Textbox1", "71.5",
                             C & "tbSurfaceCondition$Textbox1", "Icy steps", C & "tbWhatwasStolen$Textbox1", "Bike"))
        Assert.Equal("Icy steps", Scalar("SELECT SurfaceCondition FROM InjuryInfoReport WHERE fk_Report = @p0", reportId))
        Assert.Equal("Bike", Scalar("SELECT StolenItemDescription FROM TheftInfoReport WHERE fk_Report = @p0", reportId))
    End Sub

    ''' <summary>Opened again, the offline case report shows its saved theft section, and the next Save keeps it.</summary>
    <Fact>
    Public Sub CaseReportReopensWithItsTheftSectionThatTheNextSaveKeeps()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("CaseReportMainOffline.aspx?groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        Dim stolen As String = "Laptop " & reportId.Substring(0, 8)
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "tbWhatwasStolen$Textbox1", stolen, C & "tbPoliceCaseNumber$Textbox1", "PD-41"))
        b.Open("CaseReportMainOffline.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        Assert.Contains("value=""" & stolen & """", b.Page)
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save"))
        Assert.Equal(stolen, Scalar("SELECT StolenItemDescription FROM TheftInfoReport WHERE fk_Report = @p0", reportId))
        Assert.Equal("PD-41", Scalar("SELECT PoliceCaseNumber FROM TheftInfoReport WHERE fk_Report = @p0", reportId))
    End Sub

    ''' <summary>
    ''' The offline case report's time boxes with no date box of their own (theft: subject in and out of the
    ''' office, fire: all clear) are saved by the toolbar's Save on the incident date and show again on reopening.
    ''' </summary>
    <Fact>
    Public Sub CaseReportTimesWithoutTheirOwnDateAreSavedOnTheIncidentDate()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("CaseReportMainOffline.aspx?groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "dtID$DateTextBox", "12/3/2026",
                             C & "tmOffIn$TimeBox", "10:05 PM", C & "tmOffOut$TimeBox", "10:40 PM", C & "tmAllC$TimeBox", "11:00 PM"))
        Assert.Equal(New Date(2026, 12, 3, 22, 40, 0), CDate(Scalar("SELECT TimeSubjectLeftOffice FROM TheftInfoReport WHERE fk_Report = @p0", reportId)))
        Assert.Equal(New Date(2026, 12, 3, 23, 0, 0), CDate(Scalar("SELECT TimeAllClear FROM FireInfoReport WHERE fk_Report = @p0", reportId)))
        b.Open("CaseReportMainOffline.aspx?reportid=" & reportId & "&reporttype=103&groupid=1")
        Assert.Contains("value=""10:05 PM"" name=""" & C & "tmOffIn$TimeBox""", b.Page)
        Assert.Contains("value=""11:00 PM"" name=""" & C & "tmAllC$TimeBox""", b.Page)
    End Sub

    ''' <summary>
    ''' The Clery entry lists the Clery locations and crime types; a crime of a type and an offender
    ''' added to the entry are stored by its side Save with the incident, and CleryStats counts the crime.
    ''' </summary>
    <Fact>
    Public Sub CleryEntryWithACrimeAndAnOffenderIsCountedByCleryStats()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = b.NewActivityReport()
        b.Open("CleryEntryOffline.aspx?reportid=" & reportId)
        Assert.Contains(">On Campus<", b.Page)
        Dim burglary As String = Regex.Match(b.Page, "value=""(\d+)""[^>]*>Burglary<").Groups(1).Value
        Dim crime As String = "Dorm burglary " & Guid.NewGuid().ToString("N").Substring(0, 6)
        AssertNoError(b.Post("__EVENTTARGET", C & "btnAddCrime", C & "ddCleryCrimeType$Item", burglary, C & "tbCleryCrimeDesc$Textbox1", crime))
        AssertNoError(b.Post("__EVENTTARGET", C & "btnAddPerson"))
        AssertNoError(b.Post("__EVENTTARGET", "", "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "rdoCleryNeeded", "1", C & "ddLocationType$Item", "1", C & "cbRace", "on"))
        Assert.True(CBool(Scalar("SELECT IsRaceRelated FROM CleryIncident WHERE fk_Report = @p0", reportId)))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM CleryIncidentOffender o JOIN CleryIncident i ON i.pk_CleryIncident = o.fk_CleryIncident WHERE i.fk_Report = @p0", reportId)))

        b.Open("CleryStats.aspx")
        Dim year As Integer = CDate(Scalar("SELECT RecordDate FROM Report WHERE pk_Report = @p0", reportId)).Year
        b.Post("ctl00$ContentMain$tb_EndYear$Textbox1", year.ToString(), "ctl00$ContentMain$btnPrint", "Print")
        Assert.Matches(">Burglary</span>\s*<span>\d+</span>\s*<span>\d+</span>\s*<span>[1-9]\d*</span>", b.Page)
    End Sub

    ''' <summary>
    ''' The Clery entry's save stores "Clery report needed" and Mark Reviewed where ReportSync does: a completed case
    ''' report saved with Yes is found by CleryReviewSearch for its month and, marked reviewed, leaves CleryReportsReviewList.
    ''' </summary>
    <Fact>
    Public Sub CleryEntryAnswersAreReadByTheReviewSearchAndTheReviewList()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = Guid.NewGuid().ToString()
        Dim reference As String = "CE-" & reportId.Substring(0, 8)
        Dim day As Date = New Date(2030, 1, 15).AddMonths(New Random().Next(0, 800))   ' a month no other test uses, newest on the review list
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, fk_ReportStatus, RecordDate) VALUES (@p0, 1, 103, 1, @p1, 110, @p2)", reportId, reference, day)
        Scalar("INSERT INTO CaseReport (fk_Report, DateReported) VALUES (@p0, @p1)", reportId, day)
        Assert.Contains(reference, b.Open("Modules/Clery/CleryReportsReviewList.aspx"))

        b.Open("CleryEntryOffline.aspx?reportid=" & reportId)
        AssertNoError(b.Post("__EVENTTARGET", "", "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "rdoCleryNeeded", "1",
                             C & "ddLocationType$Item", "1", C & "cbMarkReviewed", "on"))
        Assert.DoesNotContain(reference, b.Open("Modules/Clery/CleryReportsReviewList.aspx"))
        b.Open("Modules/Clery/CleryReviewSearch.aspx")
        Assert.Contains(reference, b.Post("ctl00$ContentMain$cbClery", "on", "ctl00$ContentMain$btnSearch", "Search",
                                          "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_start", day.Month & "/1/" & day.Year,
                                          "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_end", day.Month & "/28/" & day.Year))
    End Sub

    ''' <summary>
    ''' The animal screen lists the animal types and breeds; its side Save writes what was entered into
    ''' the page's XML; that XML, in an activity report file, is brought into the database by ReportSync.
    ''' </summary>
    <Fact>
    Public Sub AnimalSideSaveWritesTheXmlThatReportSyncStores()
        Dim b As Browser = Browser.LoggedOn()
        b.NewActivityReport()
        Dim report As Xml.XmlDocument = b.PageXml()
        b.Open("AnimalOffline.aspx?entityid=0&reporttype=104&reportid=" & b.NewActivityReport())
        Dim name As String = "Rex" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim beagle As String = Regex.Match(b.Page, "value=""(\d+)""[^>]*>Beagle<").Groups(1).Value
        Assert.Contains(">Dog<", b.Page)
        AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "txtAnimalName$Textbox1", name, C & "txtTag$Textbox1", "T-77",
                             C & "ddlBreed$Item", beagle))
        Dim animal As Xml.XmlDocument = b.PageXml()
        Assert.Equal(name, animal.SelectSingleNode("/Animal/Name").InnerText)
        ' A caution that the screen's script adds to the XML stays through the next Save.
        Dim cautioned As Xml.XmlDocument = CType(animal.Clone(), Xml.XmlDocument)
        cautioned.SelectSingleNode("/Animal/Cautions").InnerXml = "<Caution Id=""1"" IsUpdatedDB=""True"" IsDeleted=""False"">Bites</Caution>"
        AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "hdnXML", cautioned.OuterXml))
        Assert.Equal("Bites", b.PageXml().SelectSingleNode("/Animal/Cautions/Caution").InnerText)

        ' What the offline client adds when it files the report: the record date and the new-item flag.
        report.DocumentElement.SetAttribute("RecordDate", "12/14/2026 10:00:00")
        animal.DocumentElement.SetAttribute("IsNewAnimal", "True")
        AssertNoError(b.Sync("hdnFilesToDeleteList", "<Report>" & report.OuterXml & "<Contacts/><Animals>" & animal.OuterXml &
                             "</Animals><Vehicles/><Properties/><ExternalAgencyInformations/></Report>"))
        Assert.Equal("T-77", Scalar("SELECT Tag FROM Animal WHERE Name = @p0", name))
        Assert.Equal(CInt(beagle), CInt(Scalar("SELECT fk_AnimalBreed FROM Animal WHERE Name = @p0", name)))
    End Sub

    ''' <summary>
    ''' The side Save of the contact screen writes the person, its injury details and the new-contact
    ''' flags into the page's XML; that XML, in an activity report file, is brought into the database
    ''' by ReportSync as the report's new contact with its injury.
    ''' </summary>
    <Fact>
    Public Sub PersonSideSaveWritesTheXmlThatReportSyncStores()
        Dim b As Browser = Browser.LoggedOn()
        b.NewActivityReport()
        Dim report As Xml.XmlDocument = b.PageXml()
        b.Open("EntitySingleOffline.aspx?Id=0&Type=100&reportid=" & b.NewActivityReport())
        Assert.Contains("href=""#Injury""", b.Page)
        Dim lastName As String = "Hopper" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "tbFirstName$Textbox1", "Grace", C & "tbLastName$Textbox1", lastName,
                             C & "cbIncludeInjury", "on", C & "tbInjuryDescription$Textbox1", "Sprained ankle"))
        Dim contact As Xml.XmlDocument = b.PageXml()
        Assert.Equal(lastName, contact.SelectSingleNode("//Person/ContactInformation/Name/LastName").InnerText)

        ' What the offline client adds when it files the report: the record date.
        report.DocumentElement.SetAttribute("RecordDate", "12/14/2026 10:00:00")
        AssertNoError(b.Sync("hdnFilesToDeleteList", "<Report>" & report.OuterXml & "<Contacts>" & contact.OuterXml &
                             "</Contacts><Animals/><Vehicles/><Properties/><ExternalAgencyInformations/></Report>"))
        Assert.Equal("Grace", Scalar("SELECT FirstName FROM Entity WHERE LastName = @p0 AND fk_Report IS NOT NULL", lastName))
        Assert.Equal("Sprained ankle", Scalar("SELECT i.InjuryDescription FROM EntityInjury i JOIN Entity e ON e.pk_Entity = i.fk_Entity WHERE e.LastName = @p0", lastName))
    End Sub

    ''' <summary>
    ''' The contact screen, opened as the offline menu's Add Trespasser, writes the restraining order, contact type and trespass
    ''' into the page's XML; synced by ReportSync, the contact is a person whose restraining order, contact type and trespass show
    ''' on the online contact page. A contact saved without Include Restrain gets no restraining order.
    ''' </summary>
    <Fact>
    Public Sub RestrainingOrderIsSyncedWhenIncluded()
        Dim b As Browser = Browser.LoggedOn()
        b.NewActivityReport()
        Dim report As Xml.XmlDocument = b.PageXml()
        report.DocumentElement.SetAttribute("RecordDate", "12/14/2026 10:00:00")
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8), contacts As String = ""
        For Each include As String In {"cbIncludeRestrain", "unticked"}
            b.Open("EntitySingleOffline.aspx?Id=0&Type=103&trespasser=1&reportid=" & b.NewActivityReport())
            AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "tbLastName$Textbox1", include & tag, C & include, "on",
                                 C & "ddlContactType$Item", "5", C & "cbIncludeTrespass", "on", C & "tbBarredFrom$Textbox1", "Library " & tag,
                                 C & "ddHasRestrain$Item", "1", C & "tbIssueCrt$Textbox1", "County Court", C & "tbRestrainNum$Textbox1", "RO-" & tag,
                                 C & "dtRestrainExp$DateTextBox", "6/30/2028", C & "tbResCond$Textbox1", "Stay away", C & "ddResVictim$Item", "2"))
            contacts &= b.PageXml().OuterXml
        Next
        AssertNoError(b.Sync("hdnFilesToDeleteList", "<Report>" & report.OuterXml & "<Contacts>" & contacts &
                             "</Contacts><Animals/><Vehicles/><Properties/><ExternalAgencyInformations/></Report>"))
        Assert.Null(Scalar("SELECT r.fk_Entity FROM EntityRestrain r JOIN Entity e ON e.pk_Entity = r.fk_Entity WHERE e.LastName = @p0", "unticked" & tag))
        Dim entity As Object = Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", "cbIncludeRestrain" & tag)
        Assert.Equal(100, CInt(Scalar("SELECT fk_EntityType FROM Entity WHERE pk_Entity = @p0", entity)))
        Dim page As String = b.Open("Reporting/EntitySingle.aspx?Type=100&tab=Trespass&Id=" & entity.ToString() & "&reportid=" &
                                    Scalar("SELECT fk_Report FROM Entity WHERE pk_Entity = @p0", entity).ToString())
        For Each shown As String In {"value=""County Court""", "value=""RO-" & tag & """", "value=""6/30/2028""", "value=""Stay away""",
                                     "value=""1"" selected=""selected"">Yes<", "value=""2"" selected=""selected"">Returning<",
                                     "value=""5"" selected=""selected"">Trespasser<", "value=""Library " & tag & """"}
            Assert.Contains(shown, page)
        Next
    End Sub

    ''' <summary>
    ''' The property screen lists the property dispositions; its side Save files the item in its
    ''' report's file in NetworkPath, which ReportSync's Submit stores with the report (an activity
    ''' or a case report; the file then holds none of the report's own sections).
    ''' </summary>
    <Theory>
    <InlineData("ActivityReportMainOffline.aspx", 104)>
    <InlineData("CaseReportMainOffline.aspx", 103)>
    Public Sub PropertySideSaveFilesTheItemThatReportSyncStores(ByVal reportPage As String, ByVal reportType As Integer)
        Dim b As Browser = Browser.LoggedOn()
        b.Open(reportPage & "?groupid=1")
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        b.Open("PropertySingleOffline.aspx?propertyid=0&itemtype=105&reporttype=" & reportType & "&reportid=" & reportId)
        Assert.Contains(">Returned to owner<", b.Page)   ' dispositionlist 135
        Dim description As String = "Bicycle " & Guid.NewGuid().ToString("N")
        Directory.CreateDirectory(NetworkPath)
        AssertNoError(b.Post("ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", C & "tbPropertyDescription$Textbox1", description, C & "tbBrand$Textbox1", "Trek"))
        Assert.Contains(description, File.ReadAllText(Path.Combine(NetworkPath, reportId & ".xml")))

        AssertNoError(b.Submit("hdnFilesToDeleteList", reportId & ".xml"))
        Assert.Equal("Trek", Scalar("SELECT Brand FROM Property WHERE Description = @p0 AND fk_Report = @p1", description, reportId))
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
        ' The menu's latest shift link opens this newest shift of the user's group.
        Assert.Contains(narrative, b.Open("ShiftInformationSingleOffline.aspx?windowed=0&id=latest&"))
    End Sub

    ''' <summary>
    ''' ReportSync's Submit reads the offline case report file named in hdnFilesToDeleteList from
    ''' NetworkPath and writes the report, its incident types, its cost items, its contact and its vehicle, which the online case report page shows.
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
        Assert.Equal("3:1 6:0", Scalar("SELECT GROUP_CONCAT(fk_IncidentType, ':', IsAttempted ORDER BY fk_IncidentType SEPARATOR ' ') FROM ReportIncident WHERE fk_Report = @p0", reportId))
        Assert.Equal("1:120.50 2:35", Scalar("SELECT GROUP_CONCAT(fk_IncidentCostItem, ':', ItemCost ORDER BY fk_IncidentCostItem SEPARATOR ' ') FROM IncidentCost WHERE fk_Report = @p0", reportId))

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

    ''' <summary>A person whose weight is typed with its unit syncs with the report all the same.</summary>
    <Fact>
    Public Sub ReportSyncStoresAPersonWhoseWeightHasItsUnit()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim xml As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OfflineCaseReport.xml")) _
            .Replace("{SYNOPSIS}", "Weighed " & tag).Replace("{LASTNAME}", "Lbs" & tag).Replace("{PLATE}", "W" & tag) _
            .Replace("<Weight/>", "<Weight>180 lbs</Weight>")
        AssertNoError(Browser.LoggedOn().Sync("hdnFilesToDeleteList", xml))
        Assert.NotNull(Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", "Lbs" & tag))
    End Sub

    ''' <summary>A case report synced with an incident date and a theft time (which ReportSync stores on the sync day) opens on
    ''' both case report pages with its incident date, and an unchanged side Save in headless Chromium keeps DateReported.</summary>
    <Fact>
    Public Sub SyncedCaseReportKeepsItsIncidentDateOnReopeningAndSave()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OfflineCaseReport.xml")) _
            .Replace("{SYNOPSIS}", "Kept " & tag).Replace("{LASTNAME}", "Kept" & tag).Replace("{PLATE}", "K" & tag))
        doc.SelectSingleNode("//IncidentDiscoveredAt/Date").InnerText = "3/5/2026"
        doc.SelectSingleNode("//IncidentDiscoveredAt/Time").InnerText = "10:30 AM"
        CType(doc.SelectSingleNode("//TheftInfo"), Xml.XmlElement).SetAttribute("HasTheftInfo", "True")
        doc.SelectSingleNode("//TimeSubjectEnteredOffice").InnerText = "11:15 PM"
        AssertNoError(Browser.LoggedOn().Sync("hdnFilesToDeleteList", doc.OuterXml))
        Dim reportId As String = Scalar("SELECT fk_Report FROM CaseReport WHERE Synopsis = @p0", "Kept " & tag).ToString()
        Dim reported As String = "SELECT DateReported FROM CaseReport WHERE fk_Report = @p0"
        Assert.Equal(New Date(2026, 3, 5, 10, 30, 0), CDate(Scalar(reported, reportId)))
        Dim shown As String = "value=""3/5/2026"" name=""" & C & "dtID$DateTextBox"""
        Assert.Contains(shown, Browser.LoggedOn().Open("CaseReportMainOffline.aspx?reportid=" & reportId & "&reporttype=103&groupid=1"))

        Dim b As New CleryInvestigationTests.Browser
        b.Logon()
        Dim page As String = "Reporting/CaseReportMain.aspx?reportid=" & reportId & "&reporttype=103&groupid=1"
        Dim dom As String = b.RunInChromium(page, "addEventListener('submit', function (e) { e.preventDefault(); var d = new FormData(e.target);" &
            "d.append(e.submitter.name + '.x', '3'); d.append(e.submitter.name + '.y', '3'); document.title = new URLSearchParams(d).toString(); });" &
            "addEventListener('load', function () { document.getElementsByName('ctl00$SideBtnSave')[0].click(); });")
        Dim posted As String = WebUtility.HtmlDecode(Regex.Match(dom, "<title>([^<]*)</title>").Groups(1).Value)
        Dim fields As New List(Of String)
        For Each pair As String In posted.Split("&"c)
            fields.AddRange(pair.Split("="c).Select(Function(x) Uri.UnescapeDataString(x.Replace("+", " "))))
        Next
        Assert.Equal("3/5/2026", fields(fields.IndexOf(C & "dtID$DateTextBox") + 1))
        AssertNoError(b.Post(page, fields.ToArray()))
        Assert.Equal(New Date(2026, 3, 5, 10, 30, 0), CDate(Scalar(reported, reportId)))
    End Sub

    ''' <summary>The group shift screen's toolbar Save files the shift in NetworkPath; ReportSync's module sync stores it.</summary>
    <Fact>
    Public Sub GroupShiftToolbarSaveFilesTheShiftThatReportSyncStores()
        Dim b As Browser = Browser.LoggedOn()
        b.Open("ShiftInformationGroupOffline.aspx?groupid=1")
        Dim narrative As String = "Group shift " & Guid.NewGuid().ToString("N")
        Directory.CreateDirectory(NetworkPath)
        AssertNoError(b.Post("__EVENTTARGET", C & "ModuleToolBar1", "__EVENTARGUMENT", "Save", C & "tbNarrative$Textbox1", narrative,
                             C & "dateShiftStartTime$DateTextBox", "12/14/2026", C & "timeShiftStartTime$TimeBox", "08:00"))
        Dim saved As String = Directory.GetFiles(NetworkPath).Single(Function(f) File.ReadAllText(f).Contains(narrative))

        AssertNoError(b.Submit("hdnModuleFilesToDeleteList", Path.GetFileName(saved)))
        Assert.Equal(New Date(2026, 12, 14, 8, 0, 0), CDate(Scalar("SELECT ShiftStart FROM GroupShiftInformation WHERE Narrative = @p0", narrative)))
    End Sub

    ''' <summary>The group shift screen opened with an existing shift's id shows, its XML naming the shift's group.</summary>
    <Fact>
    Public Sub GroupShiftOpensAnExistingShift()
        Dim id As Object = Scalar("INSERT INTO GroupShiftInformation (fk_Group, fk_User, ShiftStart, Narrative) VALUES (1, 1, NOW(), 'Existing shift'); SELECT LAST_INSERT_ID();")
        Dim b As Browser = Browser.LoggedOn()
        AssertNoError(b.Open("ShiftInformationGroupOffline.aspx?groupid=1&id=" & id.ToString()))
        Assert.Equal("1", b.PageXml().DocumentElement.GetAttribute("GroupId"))
    End Sub

    ''' <summary>
    ''' The citation screen (CitationReportMainOffline.aspx) creates its report and
    ''' lists its dispositions; its toolbar Save files the citation as the report's file in NetworkPath,
    ''' which ReportSync's Submit stores in that report.
    ''' </summary>
    <Fact>
    Public Sub CitationToolbarSaveFilesTheReportThatReportSyncStores()
        Dim b As Browser = Browser.LoggedOn()
        AssertNoError(b.Open("CitationReportMainOffline.aspx?groupid=1"))
        Dim reportId As String = Regex.Match(b.LastUrl.Query, "reportid=([0-9a-fA-F-]+)").Groups(1).Value
        Assert.Equal(111, CInt(Scalar("SELECT fk_ReportType FROM Report WHERE pk_Report = @p0", reportId)))
        Assert.Contains(">Voided<", b.Page)   ' dispositionlist 111

        Dim number As String = "C" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Directory.CreateDirectory(NetworkPath)
        Dim violation As Integer = CInt(Scalar("INSERT INTO h_Violation (Violation) VALUES (@p0); SELECT LAST_INSERT_ID();", "Parking " & number))
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save", C & "tbCitationNumber$Textbox1", number, C & "attViolation$value", violation.ToString()))
        Assert.Contains(number, b.PageXml().OuterXml)
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save"))   ' saved again: still one violation

        AssertNoError(b.Submit("hdnFilesToDeleteList", reportId & ".xml"))
        Assert.Equal(number, Scalar("SELECT ReferenceNumber FROM Report WHERE pk_Report = @p0", reportId))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM CitationReport WHERE fk_Report = @p0", reportId)))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ReportViolation WHERE fk_Report = @p0 AND fk_Violation = @p1", reportId, violation)))
    End Sub

    ''' <summary>
    ''' A new citation opens (after the page's redirect to its new report) with the creating officer chosen
    ''' in its officer list, so its Save files that officer.
    ''' </summary>
    <Fact>
    Public Sub NewCitationSavesTheCreatingOfficer()
        Dim b As Browser = Browser.LoggedOn()
        AssertNoError(b.Open("CitationReportMainOffline.aspx?groupid=1"))
        AssertNoError(b.Post("__EVENTTARGET", "ctl00$ReportToolBar1", "__EVENTARGUMENT", "Save"))
        Dim officer As Xml.XmlElement = CType(b.PageXml().SelectSingleNode("//CitationMainInfo/Officer"), Xml.XmlElement)
        Assert.Equal(CStr(Scalar("SELECT pk_User FROM [User] WHERE [User] = @p0", "admin")), officer.GetAttribute("Id"))
    End Sub

    ''' <summary>The offline lists that name the online pages' tables (or tables seeded for them) have items.</summary>
    <Fact>
    Public Sub OfflineListsHaveTheirTablesItems()
        Dim b As Browser = Browser.LoggedOn()
        Dim reportId As String = b.NewActivityReport()
        Dim lists As New Dictionary(Of String, String()) From {
            {"EntitySingleOffline.aspx?Id=0&Type=100&reportid=" & reportId, {"ddIsArrested", "ddArrestResist", "ddArrestHandcuffs", "ddHasRestrain",
                "ddlInjuryWearingGlasses", "ddlInjuryWearingContacts", "ddlInjuryCarryingPackages", "ddlInjuryFamilyFriendNotified", "ddlInjuryMedicalOffered",
                "ddlInjuryMedicalRefused", "ddlInjuryPhysicianReferred", "ddlInjuryTakenToHospital", "ddBPhoneType", "ddlBStreetDirection", "ddlBStreetType", "ddlBAddressType"}},
            {"CaseReportMainOffline.aspx?groupid=1", {"ddStreetDirection"}},
            {"PropertySingleOffline.aspx?propertyid=0&itemtype=105&reporttype=104&reportid=" & reportId, {"ddPropertyCategory", "ddPropertyType"}}}
        For Each page As KeyValuePair(Of String, String()) In lists
            AssertNoError(b.Open(page.Key))
            For Each list As String In page.Value
                Dim options As String = Regex.Match(b.Page, "<select name=""" & Regex.Escape(C & list & "$Item") & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
                Assert.True(Regex.IsMatch(options, "<option[^>]* value=""\d+"""), list & " has no items")
            Next
        Next
    End Sub

    ''' <summary>The page shown after an offline daily event is added: its group in the title, the message and Yes/No.</summary>
    <Fact>
    Public Sub DailyEventSingleAddedOfflineShowsItsMessageAndChoices()
        Dim b As Browser = Browser.LoggedOn()
        AssertNoError(b.Open("DailyEventSingleAddedOffline.aspx?groupid=1&eventid=1"))
        Assert.Contains("Successfully Added Daily Event For " & CStr(Scalar("SELECT [Group] FROM [Group] WHERE pk_Group = 1")) & ".", b.Page)
        Assert.Contains("You have entered a SINGLE entry", b.Page)
        Assert.Contains("value=""Yes""", b.Page)
        Assert.Contains("value=""No""", b.Page)
    End Sub

End Class
