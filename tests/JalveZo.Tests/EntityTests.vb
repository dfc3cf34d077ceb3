Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' People and vehicles through the running site (SITE_URL, default http://127.0.0.1:8080/), logged on as admin:
''' MasterNameEdit adds a person with its lists, EntitySearchMain finds it, the prints show it.
''' </summary>
Public Class EntityTests

    ''' <summary>
    ''' The site root comes from SITE_URL, with a fallback when the variable is unset. Every page
    ''' name is appended to it directly, so the value must end with a slash.
    ''' </summary>
    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")

    ''' <summary>A browser session: keeps the cookie; Post sends a page's hidden fields back with the given fields.</summary>
    Friend Class Browser
        Inherits WebClient
        ''' <summary>
        ''' This one container is attached to every request the session makes. The logon cookie set
        ''' by Logon is therefore sent with each later Get, Post and DownloadData.
        ''' </summary>
        Private ReadOnly _cookies As New CookieContainer

        ''' <summary>
        ''' The base request is wrapped so that each request shares the session's cookies. The
        ''' timeout is raised to 120000 ms so slow pages and prints are not cut off.
        ''' </summary>
        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim request As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            request.CookieContainer = _cookies
            request.Timeout = 120000
            Return request
        End Function

        ''' <summary>
        ''' Returns the page's HTML as a string. Callers pass it to Post as the form to echo back.
        ''' </summary>
        Public Function [Get](ByVal page As String) As String
            Return DownloadString(SiteUrl & page)
        End Function

        ''' <summary>
        ''' Hidden inputs are collected only when their attributes appear in the order type, name,
        ''' id, value. Hidden fields written any other way are not sent back. The extra fields come
        ''' as name/value pairs and replace any hidden field of the same name. An odd count makes
        ''' fields(i + 1) run past the array end.
        ''' </summary>
        Public Function Post(ByVal page As String, ByVal form As String, ByVal ParamArray fields() As String) As String
            Dim values As New Specialized.NameValueCollection
            ' Hidden values are HTML-encoded in the markup, so they are decoded before being
            ' posted back as form data.
            For Each m As Match In Regex.Matches(form, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
                values.Add(m.Groups(1).Value, WebUtility.HtmlDecode(m.Groups(2).Value))
            Next
            For i As Integer = 0 To fields.Length - 1 Step 2
                ' Set rather than Add ensures a given field replaces a hidden value instead of
                ' being sent twice.
                values.Set(fields(i), fields(i + 1))
            Next
            ' UploadValues posts URL-encoded form data and returns raw bytes. These are read as
            ' UTF-8 to give the page that comes back.
            Return Encoding.UTF8.GetString(UploadValues(SiteUrl & page, values))
        End Function

        ''' <summary>
        ''' The logon page is fetched first so its hidden page state goes back with the credentials.
        ''' The client time uses the invariant culture so the format does not depend on the test
        ''' machine's locale.
        ''' </summary>
        Public Sub Logon()
            Post("logon.aspx", [Get]("logon.aspx"), "tbUserName", "admin", "tbPassword", "admin",
                 "tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture), "btnLogon", "Log on")
        End Sub
    End Class

    ''' <summary>Adds a person with an alias, a phone, an address with a caution and a caution; returns its entity id.</summary>
    Private Shared Function AddPerson(ByVal b As Browser, ByVal lastName As String) As String
        ' The person's name and birth date are resent with every later post on this page. Each
        ' post echoes the page returned by the one before, so the page state carries on from save
        ' to save.
        Dim person() As String = {"tbFirstName$Textbox1", "Ann", "tbLastName$Textbox1", lastName, "dateDOB$DateTextBox", "3/7/1990"}
        Dim page As String = b.Get("MasterNameEdit.aspx")
        ' The first Save must succeed before the alias, phone, address and caution buttons are
        ' used; the assertion stops the helper there if it fails.
        page = b.Post("MasterNameEdit.aspx", page, person.Concat({"btnSave", "Save"}).ToArray())
        Assert.Contains("The master name has been saved.", page)
        ' Each list-add post uses the page from the previous post as its form. Skipping one would
        ' send stale page state.
        page = b.Post("MasterNameEdit.aspx", page, person.Concat({"ddlAliasType$Item", "1", "tbAliasName$Textbox1", "Annie " & lastName, "btnAddAlias", "Add Alias"}).ToArray())
        page = b.Post("MasterNameEdit.aspx", page, person.Concat({"ddlPhoneType$Item", "3", "tbPhoneNumber$Textbox1", "555-0142", "btnAddPhone", "Add Phone"}).ToArray())
        ' The address goes in with its caution box checked and the caution text, which the later
        ' tests expect to see on the person page and the rap sheet.
        page = b.Post("MasterNameEdit.aspx", page, person.Concat({"tbStreetNumber$Textbox1", "12", "tbStreetName$Textbox1", "Elm", "tbCity$Textbox1", "Springfield",
                                                                  "ddlAddressType$Item", "1", "chkHasCaution", "on", "tbAddressCaution$Textbox1", "Loose dog", "btnAddAddress", "Add Address"}).ToArray())
        page = b.Post("MasterNameEdit.aspx", page, person.Concat({"ddlCautionType$Item", "1", "tbCaution$Textbox1", "Carries a knife", "btnAddCaution", "Add Caution"}).ToArray())

        ' The search is by last name only. The last names are random digits behind a fixed prefix,
        ' so the row found is the one just added.
        Dim search As String = b.Get("EntitySearchMain.aspx")
        search = b.Post("EntitySearchMain.aspx", search, "ctl00$ContentMain$tbLastName$Textbox1", lastName, "ctl00$ContentMain$btnSearch", "Search")
        ' Captures the digits of entityid from the result link labelled "lastName, Ann". The last
        ' name goes into the pattern unescaped, which works because it holds only letters and
        ' digits.
        Dim link As Match = Regex.Match(search, "MasterNameEdit.aspx\?entityid=(\d+)'>" & lastName & ", Ann")
        Assert.True(link.Success, "EntitySearchMain did not find " & lastName)
        Return link.Groups(1).Value
    End Function

    ''' <summary>
    ''' Needs the site running and the database reachable. The test adds a person through the page,
    ''' links a case report contact to it, checks the shown lists and deletes two rows.
    ''' </summary>
    <Fact>
    Public Sub MasterNameEditAddsAPersonThatTheSearchFindsAndOpens()
        Dim b As New Browser
        b.Logon()
        ' Mod binds tighter than &, so only the last six digits of Ticks are appended. For
        ' example, Ticks ending in 004521 gives "Zyx4521", because leading zeros are dropped.
        Dim lastName As String = "Zyx" & Date.Now.Ticks Mod 1000000
        Dim id As String = AddPerson(b, lastName)
        ' A case report that names the same person shows in the person's contact history.
        Dim report As Tuple(Of Guid, String) = ReportWithContact(lastName)
        ' Gives the report's contact the same name and birth date as the person just saved. The
        ' person page is then expected to list case report C-5 in its history.
        Exec("EntityUpdate", "@fk_User", 1, "@pk_entity", report.Item2, "@FirstName", "Ann", "@LastName", lastName, "@DateOfBirth", "3/7/1990")

        ' A fresh Get by id shows what was stored, not what was last posted.
        Dim person As String = b.Get("MasterNameEdit.aspx?entityid=" & id)
        Assert.Contains("href=""Reporting/CaseReportMain.aspx?reportid=" & report.Item1.ToString() & """>Case Report C-5</a>", person)
        Assert.Contains("value=""" & lastName & """", person)
        Assert.Contains("value=""3/7/1990""", person)
        For Each shown As String In {"Annie " & lastName, "555-0142", "Elm", "Springfield", "Loose dog", "Carries a knife"}
            Assert.Contains(shown, person)
        Next

        ' A row's Delete button removes it.
        Dim button As Match = Regex.Match(person, "name=""(CautionRepeater[^""]+)"" value=""Delete""")
        ' There is only one caution, so the first CautionRepeater Delete button found is the one
        ' removed.
        person = b.Post("MasterNameEdit.aspx?entityid=" & id, person, button.Groups(1).Value, "Delete")
        ' Reloaded again so the check reads the saved state.
        Assert.DoesNotContain("Carries a knife", b.Get("MasterNameEdit.aspx?entityid=" & id))

        ' So does a second address's.
        person = b.Post("MasterNameEdit.aspx?entityid=" & id, b.Get("MasterNameEdit.aspx?entityid=" & id), "tbStreetNumber$Textbox1", "14", "tbStreetName$Textbox1", "Oak " & lastName, "btnAddAddress", "Add Address")
        ' Takes the first submit named Delete that follows the "Oak" text, with one input in
        ' between. That is the Delete button on the second address's row.
        button = Regex.Match(person, "Oak " & lastName & "[^<]*<input[^>]*>\s*<input type=""submit"" name=""([^""]+)"" value=""Delete""")
        b.Post("MasterNameEdit.aspx?entityid=" & id, person, button.Groups(1).Value, "Delete")
        person = b.Get("MasterNameEdit.aspx?entityid=" & id)
        Assert.DoesNotContain("Oak " & lastName, person)
        ' Only the second address is gone; the first address, on Elm, stays.
        Assert.Contains("Elm", person)
    End Sub

    ''' <summary>
    ''' Adds a person, then puts the same person on a case report with a charge, and checks the
    ''' master name print and the rap sheet.
    ''' </summary>
    <Fact>
    Public Sub MasterNameListAndRapSheetPrintThePerson()
        Dim b As New Browser
        b.Logon()
        Dim lastName As String = "Pqr" & Date.Now.Ticks Mod 1000000
        Dim id As String = AddPerson(b, lastName)
        ' The same person on a case report, with a charge.
        Dim report As Tuple(Of Guid, String) = ReportWithContact(lastName)
        Exec("EntityUpdate", "@fk_User", 1, "@pk_entity", report.Item2, "@FirstName", "Ann", "@LastName", lastName, "@DateOfBirth", "3/7/1990")
        ' The statute code is made unique the same way as the last name, so NewStatute's lookup by
        ' code finds this row.
        Dim statute As String = "RS" & Date.Now.Ticks Mod 1000000
        ' Attaches the new statute as a charge against the contact on the report. The rap sheet
        ' must show it as "code description".
        Exec("ArrestReportViolationInsert", "@fk_Report", report.Item1, "@fk_Violation", NewStatute(statute, "Arson"), "@fk_MasterName", report.Item2)

        ' The master name print is filtered by last name and must link the person's id to "Ann
        ' lastName", followed by the street address entered in AddPerson.
        Assert.Matches("MasterNameEdit.aspx\?entityid=" & id & """>Ann " & lastName & "</a>[^<]* 12 Elm Springfield</div>", b.Get("MasterNamePrint.aspx?l=" & lastName))

        ' The page is fetched first so the print post carries its hidden page state. The person id
        ' is passed as both mid and entityId.
        Dim form As String = b.Get("EntityRapSheetPrint.aspx?mid=" & id & "&entityId=" & id)
        ' Chooses the pdf option and presses Print. The assertions below look for pipe-separated
        ' values in the text that comes back.
        Dim sheet As String = b.Post("EntityRapSheetPrint.aspx?mid=" & id & "&entityId=" & id, form, "RadioButtonList1", "pdf", "btnPrint", "Print")
        ' The birth date entered as 3/7/1990 must appear zero-padded in the sheet.
        Assert.Contains("Ann | " & lastName & " | 03/07/1990", sheet)
        Assert.Contains("12 Elm Springfield", sheet)
        For Each shown As String In {"Annie " & lastName, "555-0142", "Carries a knife", "C-5 | Case Report", statute & " Arson"}
            Assert.Contains(shown, sheet)
        Next
    End Sub

    ''' <summary>
    ''' Puts a towed vehicle report and its vehicle straight into the database, then looks the plate
    ''' up through two search pages.
    ''' </summary>
    <Fact>
    Public Sub VehicleSearchesFindAVehicleByItsPlate()
        ' A towed vehicle report (type 108) with its vehicle.
        Dim plate As String = "T" & (Date.Now.Ticks Mod 100000).ToString("00000")
        Dim reportId As Guid = Guid.NewGuid()
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            ' The report row is written directly with a new Guid key, so the test knows the id the
            ' search link must carry.
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@id, 1, 108, 1, 'TV-9')", conn)
            cmd.Parameters.AddWithValue("@id", reportId)
            conn.Open()
            cmd.ExecuteNonQuery()
            ' The same command and connection are reused. @id still holds the report key, so the
            ' vehicle row belongs to that report; @plate is added next to it.
            cmd.CommandText = "INSERT INTO Vehicle (fk_Report, Plate, PlateState, fk_PlateType, fk_VehicleMake, VehicleYear, Model, RecordDate) " &
                              "VALUES (@id, @plate, 'NY', 1, 2, '2015', 'Corolla', GETDATE())"
            cmd.Parameters.AddWithValue("@plate", plate)
            cmd.ExecuteNonQuery()
        End Using
        Dim b As New Browser
        b.Logon()
        ' The plate is "T" plus five zero-padded digits; a remainder of 42, for example, gives
        ' "T00042". Only the first four characters are sent, so this search must find the plate
        ' from a prefix.
        Dim page As String = b.Get("VehicleSearch.aspx?platenumber=" & plate.Substring(0, 4))
        ' The plate type, make and model in this row come from the plate type and make keys
        ' inserted above.
        Assert.Matches("<td>" & plate & "</td><td>Passenger</td><td>Toyota</td><td>Corolla</td><td>NY</td>", page)

        ' The second search uses the full plate and must link to the towed vehicle report by its
        ' id, followed by plate, state, year and model.
        page = b.Post("Reporting/VehicleSearchMain2.aspx", b.Get("Reporting/VehicleSearchMain2.aspx"), "ctl00$ContentMain$tbPlate$Textbox1", plate, "ctl00$ContentMain$btnSearch", "Search")
        Assert.Contains("href=""TowedVehicleReportMain.aspx?reportid=" & reportId.ToString() & """>" & plate & " NY</a> 2015 Corolla", page)
    End Sub

    ''' <summary>
    ''' Checks that an error from one search does not stay on the page for the next search.
    ''' </summary>
    <Fact>
    Public Sub VehicleSearchWithNoMatchesAfterAFailedSearchSaysSo()
        Dim b As New Browser
        b.Logon()
        ' A vehicle year of "abc" cannot be converted, so the page must report a conversion
        ' failure.
        Dim page As String = b.Post("Reporting/VehicleSearchMain2.aspx", b.Get("Reporting/VehicleSearchMain2.aspx"), "ctl00$ContentMain$tbVehicleYear$Textbox1", "abc", "ctl00$ContentMain$btnSearch", "Search")
        Assert.Contains("Failed to convert", page)
        ' Reuses the failed page as the form, clears the year and searches for a plate made unique
        ' with the full tick count, which no vehicle has.
        page = b.Post("Reporting/VehicleSearchMain2.aspx", page, "ctl00$ContentMain$tbVehicleYear$Textbox1", "", "ctl00$ContentMain$tbPlate$Textbox1", "NONE" & Date.Now.Ticks, "ctl00$ContentMain$btnSearch", "Search")
        Assert.DoesNotContain("Failed to convert", page)
        Assert.Contains("No matching vehicles were found.", page)
    End Sub

    ''' <summary>
    ''' Each database step below opens its own connection with this string and closes it when its
    ''' Using block ends.
    ''' </summary>
    Private Const ConnectionString As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"

    ''' <summary>A new statute (code and description); returns its key.</summary>
    Private Shared Function NewStatute(ByVal code As String, ByVal description As String) As String
        ' Inserts the statute and reads back its key by code. A duplicate code would return the
        ' first matching row. No row makes ToString fail on Nothing.
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO Statute (Statute, Description) VALUES (@s, @d)", conn)
            cmd.Parameters.AddWithValue("@s", code)
            cmd.Parameters.AddWithValue("@d", description)
            conn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "SELECT pk_Statute FROM Statute WHERE Statute = @s"
            Return cmd.ExecuteScalar().ToString()
        End Using
    End Function

    ''' <summary>Runs a stored procedure with the given name/value pairs; returns its first value.</summary>
    Private Shared Function Exec(ByVal procedure As String, ByVal ParamArray nameValues() As Object) As Object
        ' The arguments alternate name and value; for example, "@fk_User", 1 adds @fk_User = 1.
        ' ExecuteScalar returns the first column of the first row, or Nothing when the procedure
        ' returns no rows.
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand(procedure, conn)
            cmd.CommandType = CommandType.StoredProcedure
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Builds a trespass report with one trespasser in the database, then prints the letter, the
    ''' barring notice and the active trespass report in HTML and PDF.
    ''' </summary>
    <Fact>
    Public Sub TrespassLetterAndActiveTrespassReportPrintTheTrespasser()
        ' A trespass report (type 109) of the admin's group with one trespasser on it.
        Dim reportId As Guid = Guid.NewGuid()
        Dim lastName As String = "Trz" & Date.Now.Ticks Mod 1000000
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@id, 1, 109, 1, 'T-77')", conn)
            cmd.Parameters.AddWithValue("@id", reportId)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
        ' The key EntityInsert returns is used as the entity for the trespass details that follow.
        Dim entityId As Object = Exec("EntityInsert", "@fk_User", 1, "@fk_Report", reportId, "@fk_EntityType", 100, "@FirstName", "Bob", "@LastName", lastName,
                                      "@StreetNumber", "5", "@Street", "Main St", "@City", "Town")
        ' The expiration is set two years ahead. The letter and notice must print it as
        ' MM/dd/yyyy.
        Exec("EntityTrespassUpdate", "@fk_User", 1, "@fk_Entity", entityId, "@ExpirationDate", Date.Today.AddYears(2), "@BarredFrom", "Library",
             "@fk_Report", reportId)

        Dim b As New Browser
        b.Logon()
        Dim page As String = b.Get("TrespassLetterPrint.aspx?reportid=" & reportId.ToString())
        ' Finds the include-in-letter checkbox by the label "lastName, Bob". Posting its name with
        ' "on" checks it.
        Dim box As Match = Regex.Match(page, "name=""(DataList1[^""]+cbIncludeInLetter)"" /><label[^>]*>" & lastName & ", Bob</label>")
        Dim letter As String = b.Post("TrespassLetterPrint.aspx?reportid=" & reportId.ToString(), page, box.Groups(1).Value, "on", "btnPrint", "Print")
        Assert.Contains("Trespass Warning | Bob " & lastName & " | 5 Main St Town | ", letter)
        Assert.Contains("| Library | " & Date.Today.AddYears(2).ToString("MM/dd/yyyy") & " | ", letter)
        Assert.Contains("| T-77", letter)
        ' The barring notice (second choice) shows the premises and until when.
        Dim notice As String = b.Post("TrespassLetterPrint.aspx?reportid=" & reportId.ToString(), page, box.Groups(1).Value, "on", "RadioButtonList2", "1", "btnPrint", "Print")
        Assert.Contains("| Library | " & Date.Today.AddYears(2).ToString("MM/dd/yyyy") & " | ", notice)

        ' The active trespass report is requested once per export format and checked differently
        ' for each.
        For Each format As String In {"HTML", "PDF"}
            Dim prep As String = b.Get("Reporting/ActiveTrespassPrintPrep.aspx")
            prep = b.Post("Reporting/ActiveTrespassPrintPrep.aspx", prep, "ctl00$ContentMain$ddGroups$Item", "1", "ctl00$ContentMain$rdlExportFormat", format, "ctl00$ContentMain$btnReport", "Report")
            ' The prep page answers with a window.open script. The path after "../" is taken and
            ' fetched from the site root.
            Dim printUrl As Match = Regex.Match(prep, "window.open\('../(PrintReport.aspx\?reportid=[^']+)'")
            ' Read as raw bytes and turned into text with the single-byte code page, so each byte
            ' becomes one character. That keeps the "%PDF" header and the text inside the PDF
            ' searchable.
            Dim printed As String = Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteUrl & printUrl.Groups(1).Value))
            If format = "HTML" Then
                Assert.Matches("<td>" & lastName & ", Bob</td><td>[^<]*</td><td>Library</td>", printed)
            Else
                Assert.StartsWith("%PDF", printed)
                Assert.Contains(lastName & ", Bob", printed)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts a report and a contact straight into the database, then finds them through the
    ''' profiling search.
    ''' </summary>
    <Fact>
    Public Sub ProfilingSearchFindsAProfilingReportByItsContact()
        Dim reportId As Guid = Guid.NewGuid()
        Dim lastName As String = "Prf" & Date.Now.Ticks Mod 1000000
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@id, 1, 176, 1, 'PRF-9')", conn)
            cmd.Parameters.AddWithValue("@id", reportId)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
        ' The contact's name is the only searched value, and it is unique to this run through the
        ' tick digits.
        Exec("EntityInsert", "@fk_User", 1, "@fk_Report", reportId, "@fk_EntityType", 100, "@FirstName", "Pam", "@LastName", lastName)

        Dim b As New Browser
        b.Logon()
        Dim page As String = b.Get("Modules/Profiling/ProfilingSearch.aspx")
        page = b.Post("Modules/Profiling/ProfilingSearch.aspx", page, "ctl00$ContentMain$tbSearch$Textbox1", lastName, "ctl00$ContentMain$RadioButtonList1", "30",
                      "ctl00$ContentMain$ddRecords", "50", "ctl00$ContentMain$btnSearch", "Search")
        ' The result must link the report id, with an encoded ampersand before refreshp, and show
        ' the reference number.
        Assert.Contains("ProfilingMain.aspx?reportid=" & reportId.ToString() & "&amp;refreshp=no""><span>PRF-9</span></a>", page)
        Assert.Contains("<span>Pam " & lastName & "</span>", page)
        ' Records left at All.
        page = b.Post("Modules/Profiling/ProfilingSearch.aspx", page, "ctl00$ContentMain$tbSearch$Textbox1", lastName, "ctl00$ContentMain$RadioButtonList1", "30",
                      "ctl00$ContentMain$ddRecords", "-1", "ctl00$ContentMain$btnSearch", "Search")
        Assert.Contains("<span>Pam " & lastName & "</span>", page)
    End Sub

    ''' <summary>A case report of the admin's group with one arrested contact; returns (report id, contact id).</summary>
    Private Shared Function ReportWithContact(ByVal lastName As String) As Tuple(Of Guid, String)
        ' Creates a case report with a new key and reference C-5, and adds one arrested contact
        ' named Al. The tests that use it rename the contact or pick it on report pages.
        Dim reportId As Guid = Guid.NewGuid()
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@id, 1, 103, 1, 'C-5')", conn)
            cmd.Parameters.AddWithValue("@id", reportId)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
        ' EntityInsert's first returned value is the contact key. It is returned as a string for
        ' use in URLs, form fields and parameters.
        Dim entityId As Object = Exec("EntityInsert", "@fk_User", 1, "@fk_Report", reportId, "@fk_EntityType", 100, "@FirstName", "Al", "@LastName", lastName, "@IsArrested", True)
        Return Tuple.Create(reportId, entityId.ToString())
    End Function

    ''' <summary>
    ''' The control name prefix of the report pages. The field() helper in PostFromChromium and the
    ''' direct posts below put it before short field names.
    ''' </summary>
    Private Const P As String = "ctl00$ContentPlaceHolder1$"

    ''' <summary>The browser name the site serves its client scripts (validators, submit checks) to.</summary>
    Private Const Chromium As String = "Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36"

    ''' <summary>Runs the script at load in headless Chromium on the page the session served last (as Chromium gets it), sends
    ''' the post its form makes (a submit its scripts let through, or __doPostBack) and returns the page that comes back.</summary>
    Private Shared Function PostFromChromium(ByVal b As CleryInvestigationTests.Browser, ByVal url As String, ByVal script As String) As String
        ' The injected script records what would be posted instead of sending it. form.submit is
        ' replaced so __doPostBack's submit is caught, and the submit listener records only when
        ' no page script cancelled it. Its submitter button is added to the recorded data. Every
        ' real submit is then cancelled.
        Dim dom As String = b.RunInChromium(url, "function field(n) { return document.getElementsByName('" & P & "' + n)[0]; }" &
            "function sent(f, by) { var d = new FormData(f); if (by && by.name) d.append(by.name, by.value); var o = document.createElement('pre'); o.id = 'posted'; o.textContent = new URLSearchParams(d).toString(); document.body.appendChild(o); }" &
            "HTMLFormElement.prototype.submit = function () { sent(this); };" &
            "addEventListener('submit', function (e) { if (!e.defaultPrevented) sent(e.target, e.submitter); e.preventDefault(); });" &
            "addEventListener('load', function () { " & script & " });", True)
        ' A missing pre element means no post came about, for example when a validator blocked the
        ' submit.
        Dim posted As Match = Regex.Match(dom, "<pre id=""posted"">([^<]*)</pre>")
        Assert.True(posted.Success, "no post from " & script)
        Dim fields As New List(Of String)
        ' The recorded data is URL-encoded. Splitting on & and = gives a flat list of names and
        ' values. "+" is turned into a space before unescaping, so "a+b%2B" becomes "a b+". An
        ' empty value gives an empty string.
        For Each pair As String In WebUtility.HtmlDecode(posted.Groups(1).Value).Split("&"c)
            fields.AddRange(pair.Split("="c).Select(Function(x) Uri.UnescapeDataString(x.Replace("+", " "))))
        Next
        ' The same user agent is sent as the headless browser used, so the server accepts the
        ' posted fields as it would from that browser.
        b.Headers(HttpRequestHeader.UserAgent) = Chromium
        Return b.Post(url, fields.ToArray())
    End Function

    ''' <summary>Picks the contact in the page's drop-down as a user does (ContactChange posts it).</summary>
    Private Shared Function PickContact(ByVal b As CleryInvestigationTests.Browser, ByVal url As String, ByVal contact As String) As String
        ' The agent is set before the Get, so the page that PostFromChromium runs on is the one
        ' the server gives that browser.
        b.Headers(HttpRequestHeader.UserAgent) = Chromium
        b.Get(url)
        ' Setting the value alone does not post. The dispatched change event triggers the
        ' drop-down's own postback.
        Return PostFromChromium(b, url, "var s = field('ddContact$Item'); s.value = '" & contact & "'; s.dispatchEvent(new Event('change'));")
    End Function

    ''' <summary>Picks the statute in the violation picker that attViolation's "..." opens (the picker run in headless Chromium,
    ''' its opener's callback taking what the click hands over), hands that to the page's own callback as CloseDialog does and
    ''' presses Add Violation; returns the page that comes back.</summary>
    Friend Shared Function PickViolation(ByVal b As CleryInvestigationTests.Browser, ByVal url As String, ByVal statute As String) As String
        ' The current report page is kept, since the picker run below happens in between.
        Dim page As String = b.LastPage
        ' The "..." button's OpenDialog call holds the picker path between HTML-encoded quotes.
        ' The path is decoded before it is opened.
        Dim picker As String = WebUtility.HtmlDecode(Regex.Match(page, "OpenDialog\(&#39;\.\./(Controls/.*?)&#39;").Groups(1).Value)
        ' A fake opener catches the picker's callback and writes its value as JSON into the title.
        ' The link whose text starts with the statute code and a space is clicked, so one code
        ' that is a prefix of another is not picked.
        Dim picked As String = WebUtility.HtmlDecode(Regex.Match(b.RunInChromium(picker, "window.opener = {radDialog: {Callback: function (d, v) { document.title = JSON.stringify(v); }}};" &
            "addEventListener('load', function () { for (var a of document.querySelectorAll('a')) if (a.textContent.indexOf('" & statute & " ') == 0) a.click(); });"), "<title>([^<]*)</title>").Groups(1).Value)
        ' PostFromChromium works on the page the session served last, so that is set back to the
        ' report page.
        b.LastPage = page
        ' window.open is stubbed so the "..." click opens nothing. The picked JSON is spliced in
        ' as a literal and handed to the page's callback before Add Violation is pressed.
        Return PostFromChromium(b, url, "window.open = function () { }; field('attViolation$button').click(); window[radDialog.Callback](radDialog, " & picked & "); field('btnAddViolation').click();")
    End Function

    <Fact>
    Public Sub WarrantWithTwoViolationsAddedInChromiumIsSavedForTheContact()
        ' The warrant page needs a report with a contact; this helper creates both.
        Dim report As Tuple(Of Guid, String) = ReportWithContact("Wrt" & Date.Now.Ticks Mod 1000000)
        ' Two distinct codes from two tick readings, with different prefixes so they never
        ' collide.
        Dim statutes() As String = {"PC" & Date.Now.Ticks Mod 1000000, "PD" & Date.Now.Ticks Mod 1000000}
        NewStatute(statutes(0), "Burglary")
        NewStatute(statutes(1), "Arson")
        Dim b As New CleryInvestigationTests.Browser
        b.Logon()
        Dim url As String = "Reporting/Warrant.aspx?groupid=1&reportid=" & report.Item1.ToString()
        ' The contact first, then two violations picked through "..." and Add Violation (the violation count it fills stays hidden), then Save.
        Assert.DoesNotContain("Text Box1", PickContact(b, url, report.Item2))
        ' Each violation is added through its own picker run and Add Violation post, in order.
        For Each statute As String In statutes
            PickViolation(b, url, statute)
        Next
        ' The count is filled as 2 to match the two violations. The saved page must list the
        ' second one.
        Assert.Contains("Arson", PostFromChromium(b, url, "field('txtWarrant$Textbox1').value = 'W-554'; field('txtCounts$Textbox1').value = '2'; field('btnSave').click();"))
        ' Saved again in the same visit: one warrant.
        b.Post(url, P & "ddContact$Item", report.Item2, P & "txtWarrant$Textbox1", "W-555", P & "txtCounts$Textbox1", "2", P & "btnSave", "Save")

        ' A fresh visit, then the contact is picked by a direct post, so the page shows what was
        ' saved, not what is still held in page state.
        b.Get(url)
        Dim page As String = b.Post(url, P & "ddContact$Item", report.Item2)
        Assert.Contains("value=""W-555""", page)
        Assert.Contains("Burglary", page)
        Assert.Contains("Arson", page)

        ' The warrant lists the report it was saved on.
        Dim warrantId As String
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand("SELECT pk_Warrant FROM Warrant WHERE fk_MasterName = @id", conn)
            ' The contact key is passed as an Integer for the fk_MasterName comparison.
            cmd.Parameters.AddWithValue("@id", CInt(report.Item2))
            conn.Open()
            warrantId = cmd.ExecuteScalar().ToString()
            cmd.CommandText = "SELECT COUNT(*) FROM Warrant WHERE fk_MasterName = @id"
            Assert.Equal(1, CInt(cmd.ExecuteScalar()))
        End Using
        ' The warrant's report list must link back to the case report it was saved on.
        Assert.Contains("reportid=" & report.Item1.ToString() & """>Case Report C-5</a>", b.Get("Reporting/EntityWarrantReports.aspx?warrantid=" & warrantId))
    End Sub

    ''' <summary>A warrant saved with a court date and time shows both when its contact is picked again, and an unchanged Save
    ''' keeps them.</summary>
    <Fact>
    Public Sub WarrantCourtDateAndTimeReloadAndSaveAgain()
        ' Only the warrant number and the court date and time are filled in before saving.
        Dim report As Tuple(Of Guid, String) = ReportWithContact("Wcd" & Date.Now.Ticks Mod 1000000)
        ' A charge is placed on the contact before the warrant page is opened.
        Exec("ArrestReportViolationInsert", "@fk_Report", report.Item1, "@fk_Violation", NewStatute("CD" & Date.Now.Ticks Mod 1000000, "Theft"), "@fk_MasterName", report.Item2)
        Dim b As New CleryInvestigationTests.Browser
        b.Logon()
        Dim url As String = "Reporting/Warrant.aspx?groupid=1&reportid=" & report.Item1.ToString()
        PickContact(b, url, report.Item2)
        ' Saves the warrant with a court date and a court time through the page scripts.
        PostFromChromium(b, url, "field('txtWarrant$Textbox1').value = 'W-7'; field('dateCourt$DateTextBox').value = '12/21/2026'; field('timeCourt$TimeBox').value = '9:30 AM'; field('btnSave').click();")

        ' The pattern needs the value attribute right before the prefixed name, as the date box is
        ' rendered.
        Dim court As String = "value=""12/21/2026"" name=""" & Regex.Escape(P & "dateCourt$DateTextBox") & """"
        Dim page As String = PickContact(b, url, report.Item2)
        Assert.Matches(court, page)
        Assert.Matches("value=""9:30 AM"" name=""" & Regex.Escape(P & "timeCourt$TimeBox") & """", page)
        ' A save that changes only the number must keep the court date on the page that comes
        ' back.
        Assert.Matches(court, PostFromChromium(b, url, "field('txtWarrant$Textbox1').value = 'W-8'; field('btnSave').click();"))
        ' The date and time entered separately must be stored together in one CourtDateTime value
        ' on the warrant saved under the new number.
        Assert.Equal(New Date(2026, 12, 21, 9, 30, 0), CDate(CleryInvestigationTests.Sql("SELECT CourtDateTime FROM Warrant WHERE WarrantNumber = 'W-8' AND fk_MasterName = @p0", CInt(report.Item2))))
    End Sub

    <Fact>
    Public Sub ProbableCauseIsSavedWithTheReport()
        Dim report As Tuple(Of Guid, String) = ReportWithContact("Pcs" & Date.Now.Ticks Mod 1000000)
        Dim b As New Browser
        b.Logon()
        Dim url As String = "Reporting/ProbableCause.aspx?groupid=1&reportid=" & report.Item1.ToString()
        ' The save button is an image input, so it is posted by its click coordinates,
        ' ctl00$SideBtnSave.x and .y, rather than by a value.
        b.Post(url, b.Get(url), P & "tbNarrativeEditBox$Textbox1", "Seen breaking a window", "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3")
        ' A plain Get after the save must show the stored narrative.
        Assert.Contains("Seen breaking a window", b.Get(url))
    End Sub

    <Fact>
    Public Sub PersonalPropertyTypedAfterTheContactIsSavedByTheFirstSave()
        Dim report As Tuple(Of Guid, String) = ReportWithContact("Ppr" & Date.Now.Ticks Mod 1000000)
        Dim b As New CleryInvestigationTests.Browser
        b.Logon()
        Dim url As String = "Reporting/PersonalProperty.aspx?groupid=1&reportid=" & report.Item1.ToString()
        ' The contact must be picked before the property fields are typed, so the item is tied to
        ' it.
        PickContact(b, url, report.Item2)
        PostFromChromium(b, url, "field('txtPropertyItem$Textbox1').value = 'Wallet'; field('txtDescription$Textbox1').value = 'Brown leather'; field('txtQuantity$Textbox1').value = '1';" &
                         "field('txtItemValue$Textbox1').value = '20'; field('ddEnteredBy$Item').value = '1'; field('btnSave').click();")

        ' A fresh visit, then posting the contact, lists that contact's saved items. The pattern
        ' checks item, one cell, then description.
        b.Get(url)
        Assert.Matches("<td>Wallet</td><td>[^<]*</td><td>Brown leather</td>", b.Post(url, P & "ddContact$Item", report.Item2))
    End Sub

End Class
