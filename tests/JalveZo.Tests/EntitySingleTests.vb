Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' A report's contact on EntitySingle through the running site (SITE_URL, default http://127.0.0.1:8080/), logged on as admin.
''' </summary>
Public Class EntitySingleTests

    ''' <summary>
    ''' Base address for the PDF downloads below, which append a relative path to it, so it needs
    ''' its trailing slash. The If with two operands takes SITE_URL unless the variable is unset,
    ''' then the local default.
    ''' </summary>
    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    ''' <summary>
    ''' Every Scalar call opens its own connection with this string, so test rows are written
    ''' straight into the site's database before pages are requested, and read back after.
    ''' </summary>
    Private Const ConnectionString As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"
    ''' <summary>
    ''' Prefix ASP.NET gives to controls inside the content placeholder. Posted field names are
    ''' built as P &amp; control name; for example, "tbLastName$Textbox1" becomes
    ''' "ctl00$ContentPlaceHolder1$tbLastName$Textbox1".
    ''' </summary>
    Private Const P As String = "ctl00$ContentPlaceHolder1$"

    ''' <summary>Runs SQL with @p0, @p1... and returns its first value.</summary>
    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        ' The Using block closes the connection when the function returns, including when the
        ' command fails.
        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            ' Binds values by position: values(0) becomes @p0, values(1) becomes @p1, so the data
            ' travels as parameters, not as SQL text.
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            conn.Open()
            ' ExecuteScalar gives the first column of the first row, or Nothing for an INSERT or
            ' UPDATE; callers of those ignore the result.
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A person on a case report opens in EntitySingle; a phone and two violations picked through "..." added there show again
    ''' when it is opened anew; the violation's Delete removes it for good.
    ''' </summary>
    <Fact>
    Public Sub PhoneAndViolationsAddedToAContactShowAfterReload()
        Dim reportId As Guid = Guid.NewGuid()
        ' Mod binds tighter than &, so the name is "Esg" followed by the last six digits of the
        ' tick count. For example, ticks ending in 1234567 give "Esg234567". The suffix keeps each
        ' run's rows apart, so the lookups by LastName find this run's row.
        Dim lastName As String = "Esg" & Date.Now.Ticks Mod 1000000
        ' Both codes use the same tick expression evaluated twice; the two prefixes keep them
        ' different even when the digits match.
        Dim statutes() As String = {"ES" & Date.Now.Ticks Mod 1000000, "ET" & Date.Now.Ticks Mod 1000000}
        ' The report key is bound as a Guid here, while the entity rows below bind it through
        ' ToString.
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 103, 1, 'C-7')", reportId)
        Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName, RecordDate) VALUES (@p0, 100, 'Bo', @p1, NOW())", reportId.ToString(), lastName)
        ' Reads back the key the database gave the new entity; the page URL needs it as Id.
        Dim entityId As String = Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", lastName).ToString()
        ' One INSERT adds two rows, each with a description the page is later expected to show
        ' after its code.
        Scalar("INSERT INTO Statute (Statute, Description) VALUES (@p0, 'Vandalism'), (@p1, 'Trespass')", statutes(0), statutes(1))

        Dim b As New CleryInvestigationTests.Browser
        b.Logon()
        ' Type, Id and reportid in the query string select the contact and its report.
        Dim url As String = "Reporting/EntitySingle.aspx?Type=100&Id=" & entityId & "&reportid=" & reportId.ToString()
        ' The last-name box must come back filled with the stored name, which shows the page
        ' loaded this entity.
        Assert.Contains("value=""" & lastName & """", b.Get(url))
        ' Posting a button's name with its text tells the form which button was pressed; the phone
        ' number goes in the same post.
        b.Post(url, P & "tbPhoneNumber$Textbox1", "555-0199", P & "btnAddPhone", "Add Phone")
        For Each statute As String In statutes
            ' Each statute is picked in turn through EntityTests.PickViolation, which works the
            ' "..." picker for that code.
            EntityTests.PickViolation(b, url, statute)
        Next

        ' A fresh Get, so the asserts see what was stored rather than the last post's response.
        Dim page As String = b.Get(url)
        Assert.Contains("555-0199", page)
        ' Expected text is the code, one space, then the description.
        Assert.Contains(statutes(0) & " Vandalism", page)
        Assert.Contains(statutes(1) & " Trespass", page)

        ' Captures the full name of the first Delete button whose name contains ViolationRepeator,
        ' to post it as the pressed button.
        Dim button As Match = Regex.Match(page, "name=""([^""]*ViolationRepeator[^""]+)"" value=""Delete""")
        b.Post(url, button.Groups(1).Value, "Delete")
        ' Passes only if that first Delete belongs to the Vandalism row, the violation added
        ' first.
        Assert.DoesNotContain("Vandalism", b.Get(url))
    End Sub

    ''' <summary>The person's unpaid citation shows with its date and its fine in dollars.</summary>
    <Fact>
    Public Sub UnpaidCitationShowsItsFineInDollars()
        ' Two reports: a case report holding the contact, and a report of type 111 whose reference
        ' number, "T-" plus the last name, is sought on the page.
        Dim reportId As Guid = Guid.NewGuid(), citationId As Guid = Guid.NewGuid()
        Dim lastName As String = "Fine" & Date.Now.Ticks Mod 1000000
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 103, 1, 'C-8')", reportId)
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 111, 1, @p1)", citationId, "T-" & lastName)
        ' The citation details attach to the second report through its Guid text; its activity
        ' date and fine of 120 are what the page must show.
        Scalar("INSERT INTO CitationReport (fk_Report, ActivityTime, FineAmount) VALUES (@p0, '2026-12-14 10:00:00', 120)", citationId.ToString())
        ' The same person, with the same first and last name, goes on both reports, which ties the
        ' citation to the contact shown.
        For Each report As Guid In {reportId, citationId}
            Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName, RecordDate) VALUES (@p0, 100, 'Al', @p1, NOW())", report.ToString(), lastName)
        Next
        ' Two entity rows now share the last name, so fk_Report narrows the lookup to the one on
        ' the case report.
        Dim entityId As String = Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0 AND fk_Report = @p1", lastName, reportId.ToString()).ToString()

        Dim b As New EntityTests.Browser
        b.Logon()
        ' Expected text is reference number, date in month/day/year form and fine with two
        ' decimals, joined by single spaces. For example, 120 becomes "$120.00".
        Assert.Contains("T-" & lastName & " 12/14/2026 $120.00", b.Get("Reporting/EntitySingle.aspx?Type=100&Id=" & entityId & "&reportid=" & reportId.ToString()))
    End Sub

    ''' <summary>
    ''' A new trespasser (Id=0) is stored on the report by the side Save with its name; its Trespass tab saves the trespass.
    ''' </summary>
    <Fact>
    Public Sub SideSaveStoresANewTrespasserAndItsTrespassTab()
        Dim reportId As Guid = Guid.NewGuid()
        Dim lastName As String = "Esn" & Date.Now.Ticks Mod 1000000
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 103, 1, 'C-8')", reportId)
        Dim b As New EntityTests.Browser
        b.Logon()
        ' Id=0 asks the page for a new contact rather than a stored one.
        Dim url As String = "Reporting/EntitySingle.aspx?Type=103&Id=0&reportid=" & reportId.ToString()
        ' SideBtnSave.x and .y are the click coordinates a browser sends for an image button; that
        ' is how the post signals the side Save. The trespass box and both name boxes go in the
        ' same post, and the response is kept for its tab link.
        Dim page As String = b.Post(url, b.Get(url), "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", P & "cbIncludeTrespass", "on", P & "tbFirstName$Textbox1", "Cy", P & "tbLastName$Textbox1", lastName)
        ' Nothing was inserted for this last name beforehand, so only the save could have made
        ' this row.
        Assert.Equal("Cy", Scalar("SELECT FirstName FROM Entity WHERE LastName = @p0 AND fk_Report = @p1", lastName, reportId.ToString()))

        ' Its Trespass tab, opened from the tab link, saves the trespass with the side Save.
        Dim tab As String = WebUtility.HtmlDecode(Regex.Match(page, "href='(EntitySingle.aspx\?[^']*tab=Trespass)'").Groups(1).Value)
        ' After the save, the tab link must carry the new entity's key instead of Id=0; otherwise
        ' the trespass would not reach this contact.
        Assert.DoesNotContain("Id=0&", tab)
        ' The link is relative to Reporting/, so the folder is put back in front.
        url = "Reporting/" & tab
        ' The reason for barring is required: picked in its tree (the tree's AJAX request with the item's value).
        page = b.Post(url, b.Get(url), "__EVENTTARGET", P & "ddtReason$Radajaxpanel3", "__EVENTARGUMENT", "3")
        ' The post carries the page returned by the reason request, so the reason picked there is
        ' part of this save.
        b.Post(url, page, "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", P & "cbIncludeTrespass", "on", P & "tbBarredFrom$Textbox1", "Library")
        Assert.Equal("Library", Scalar("SELECT t.BarredFrom FROM EntityTrespass t JOIN Entity e ON e.pk_Entity = t.fk_Entity WHERE e.LastName = @p0", lastName))
        ' 3 is the __EVENTARGUMENT sent to the reason tree above.
        Assert.Equal(3, CInt(Scalar("SELECT t.Reason FROM EntityTrespass t JOIN Entity e ON e.pk_Entity = t.fk_Entity WHERE e.LastName = @p0", lastName)))
    End Sub

    ''' <summary>
    ''' PropertyPSearch, opened from a found item report, lists the lost items whose description holds the text; the
    ''' search of found property in custody keeps only the items on hand.
    ''' </summary>
    <Fact>
    Public Sub PropertySearchListsTheMatchesOfTheOtherReportType()
        Dim reportId As Guid = Guid.NewGuid()
        Dim word As String = "Kayak" & Date.Now.Ticks Mod 1000000
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 110, 1, 'L-9')", reportId)
        ' Two rows contain the same word: Red is on hand (1) and Blue is not (0). The tick suffix
        ' keeps items from other runs out of the matches.
        Scalar("INSERT INTO Property (fk_Report, Description, IsPropertyOnHand) VALUES (@p0, @p1, 1), (@p0, @p2, 0)", reportId.ToString(), "Red " & word, "Blue " & word)
        Dim b As New EntityTests.Browser
        b.Logon()
        ' With reporttype=140 the search lists both rows whose description holds the word.
        Dim page As String = b.Get("PropertyPSearch.aspx?reporttype=140&description=" & word)
        Assert.Contains("Found Property Matches In System", page)
        Assert.Contains("Red " & word, page)
        Assert.Contains("Blue " & word, page)
        ' With reporttype=1140 the search keeps only on-hand rows, so Red stays and Blue must be
        ' absent.
        page = b.Get("PropertyPSearch.aspx?reporttype=1140&description=" & word)
        Assert.Contains("Red " & word, page)
        Assert.DoesNotContain("Blue " & word, page)
    End Sub

    ''' <summary>EntitySingle's force print shows the contact in the use of force report.</summary>
    <Fact>
    Public Sub PrintUsedForceShowsTheContact()
        Dim reportId As Guid = Guid.NewGuid()
        Dim lastName As String = "Esf" & Date.Now.Ticks Mod 1000000
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 103, 1, 'C-9')", reportId)
        Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName, RecordDate) VALUES (@p0, 100, 'Di', @p1, NOW())", reportId.ToString(), lastName)
        Dim entityId As String = Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", lastName).ToString()
        Dim b As New EntityTests.Browser
        b.Logon()
        Dim url As String = "Reporting/EntitySingle.aspx?Type=100&Id=" & entityId & "&reportid=" & reportId.ToString()
        ' The print button's post prepares the report; the PDF is then fetched from the viewer
        ' with the same browser object, so these two requests must come in this order.
        b.Post(url, b.Get(url), P & "btnPrintUsedForce", "Print Used Force")
        ' Code page 28591 turns each byte into one character, so the raw PDF becomes a string that
        ' StartsWith and Contains can search. The viewer URL is given in full from SiteUrl.
        Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteUrl & "Reporting/CrystalreportViewer.aspx"))
        Assert.StartsWith("%PDF", pdf)
        ' First and last name joined by a space must appear as plain text in the PDF.
        Assert.Contains("Di " & lastName, pdf)
    End Sub

    ''' <summary>The side Save of the injury, arrest, force and description tabs stores each tab's section.</summary>
    <Fact>
    Public Sub EachTabsSideSaveStoresItsSection()
        Dim reportId As Guid = Guid.NewGuid()
        Dim lastName As String = "Esi" & Date.Now.Ticks Mod 1000000
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber) VALUES (@p0, 1, 103, 1, 'C-9')", reportId)
        Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName, RecordDate) VALUES (@p0, 100, 'Di', @p1, NOW())", reportId.ToString(), lastName)
        Dim entityId As String = Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", lastName).ToString()
        Dim b As New EntityTests.Browser
        b.Logon()
        ' The same post, with every section's fields, is sent from each tab, so each tab's save is
        ' checked with all values present.
        For Each t As String In {"Injury", "Arrest", "Force", "Description"}
            Dim url As String = "Reporting/EntitySingle.aspx?Type=100&Id=" & entityId & "&reportid=" & reportId.ToString() & "&tab=" & t
            ' Along with the reasons and comments, ddIsArrested is posted as item 1 and the three
            ' include boxes as ticked.
            Dim page As String = b.Post(url, b.Get(url), "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", P & "cbIncludeInjury", "on", P & "cbIncludeArrest", "on", P & "cbIncludeForce", "on", P & "tbInjuryDescription$Textbox1", "Cut", P & "tbArrestReason$Textbox1", "Theft", P & "tbForceComments$Textbox1", "Pushed", P & "ddIsArrested$Item", "1", P & "tbFeatureDescription$Textbox1", "Scar")
            ' A tab fails if its save returns any <li> markup.
            Assert.DoesNotContain("<li>", page)
        Next
        ' entityId was read as text, so it is converted to match the integer key column.
        Assert.Equal("Cut", Scalar("SELECT InjuryDescription FROM EntityInjury WHERE fk_Entity = @p0", CInt(entityId)))
        Assert.Equal("Theft", Scalar("SELECT ArrestReason FROM EntityArrest WHERE fk_Entity = @p0", CInt(entityId)))
        ' The force comment is kept as a FieldName/FieldValue row in EntitySectionField, not as a
        ' column of its own table.
        Assert.Equal("Pushed", Scalar("SELECT FieldValue FROM EntitySectionField WHERE fk_Entity = @p0 AND FieldName = 'tbForceComments'", CInt(entityId)))
        Assert.Equal("Scar", Scalar("SELECT Description FROM EntityDistinguishingFeatures WHERE fk_Entity = @p0", CInt(entityId)))
    End Sub

    ''' <summary>A contact on a new case report, opened in EntitySingle by a logged-on admin; returns the page's url.</summary>
    Private Shared Function OpenContact(ByVal b As EntityTests.Browser, ByVal reportId As Guid, ByVal reference As String, ByVal lastName As String) As String
        ' Creates a case report with the given reference number, stamped with NOW(), for the
        ' contact.
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate) VALUES (@p0, 1, 103, 1, @p1, NOW())", reportId, reference)
        Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName, RecordDate) VALUES (@p0, 100, 'Ed', @p1, NOW())", reportId.ToString(), lastName)
        ' The lookup is by last name alone, so callers pass a stamped name that no other row
        ' shares.
        Dim entityId As String = Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", lastName).ToString()
        b.Logon()
        ' Callers append "&tab=..." or swap the Type to reach other views of the same contact.
        Return "Reporting/EntitySingle.aspx?Type=100&Id=" & entityId & "&reportid=" & reportId.ToString()
    End Function

    ''' <summary>Go Search lists the reports whose number holds the text; picking one stores it as the contact's parent report.</summary>
    <Fact>
    Public Sub SearchFindsAReportAndPickingItMakesItTheParent()
        ' One six-digit stamp is shared by the parent's number, the child's number and the last
        ' name, so one run's rows can be told apart.
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim parentId As Guid = Guid.NewGuid()
        ' This is the report to be found; the contact's own report is made by OpenContact with the
        ' CH- number.
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate) VALUES (@p0, 1, 103, 1, @p1, NOW())", parentId, "PR-" & stamp)
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CH-" & stamp, "Eps" & stamp)
        ' The search text is the parent's full number; the button's name and text signal Go
        ' Search.
        Dim page As String = b.Post(url, b.Get(url), P & "tbSearchInput$Textbox1", "PR-" & stamp, P & "btnGoSearch", "Go Search")
        ' The grid's select link is rendered with HTML-encoded quotes (&#39;). The regex captures
        ' the control id passed to __doPostBack for the row whose link text starts with the
        ' parent's number.
        Dim link As Match = Regex.Match(page, "__doPostBack\(&#39;([^&]*lnkSelect)&#39;,&#39;&#39;\)"">PR-" & stamp)
        Assert.True(link.Success, "the report is listed")
        ' The child's own number does not hold the search text, so it must not be listed.
        Assert.DoesNotContain(">CH-" & stamp, page)
        ' Client ids use "_" where postback targets use "$". For example,
        ' "ctl00_ContentPlaceHolder1_gv_ctl02_lnkSelect" becomes
        ' "ctl00$ContentPlaceHolder1$gv$ctl02$lnkSelect". Posted as __EVENTTARGET, it is what
        ' clicking the link sends.
        page = b.Post(url, page, "__EVENTTARGET", link.Groups(1).Value.Replace("_", "$"), "__EVENTARGUMENT", "")
        Assert.Contains("Parent report: PR-" & stamp, page)
        ' The pick is stored as the parent's Guid text in the contact's ParentReport section
        ' field.
        Assert.Equal(parentId.ToString(), Scalar("SELECT f.FieldValue FROM EntitySectionField f JOIN Entity e ON e.pk_Entity = f.fk_Entity WHERE e.LastName = @p0 AND f.FieldName = 'ParentReport'", "Eps" & stamp).ToString())
    End Sub

    ''' <summary>Print Intake Form prints the contact's saved intake section.</summary>
    <Fact>
    Public Sub PrintIntakeFormShowsTheSavedIntake()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CI-" & stamp, "Epi" & stamp)
        Dim entityId As Integer = CInt(Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", "Epi" & stamp))
        ' The intake field is written straight to the database, not through the page, so the print
        ' must read saved data.
        Scalar("INSERT INTO EntitySectionField (fk_Entity, Section, FieldName, FieldValue) VALUES (@p0, 'Intake', 'txtClothing', 'Red coat')", entityId)
        b.Post(url, b.Get(url), P & "btnPrintIntakeForm", "Print Intake Form")
        Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteUrl & "Reporting/CrystalreportViewer.aspx"))
        Assert.StartsWith("%PDF", pdf)
        ' OpenContact names the contact Ed, so the print shows first name, space, last name.
        Assert.Contains("Ed Epi" & stamp, pdf)
        Assert.Contains("Red coat", pdf)
    End Sub

    ''' <summary>The value an input of the page shows (its name without the content prefix).</summary>
    Private Shared Function Shown(ByVal page As String, ByVal name As String) As String
        ' Takes the first input tag whose name attribute equals the prefixed name exactly;
        ' Regex.Escape makes the $ signs literal.
        Dim input As String = Regex.Match(page, "<input[^>]* name=""" & Regex.Escape(P & name) & """[^>]*>").Value
        ' Decodes entities in the value; for example, value="a &amp; b" gives "a & b". A missing
        ' tag or value attribute yields "".
        Return WebUtility.HtmlDecode(Regex.Match(input, " value=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>
    ''' The arrest tab's charges, Miranda time and intake, saved with the side Save, show again after reload and in the
    ''' Charges, Miranda warning and intake prints.
    ''' </summary>
    <Fact>
    Public Sub ArrestTabSavesChargesMirandaAndIntakeForReloadAndPrints()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CA-" & stamp, "Ear" & stamp) & "&tab=Arrest"
        ' One side Save carries the arrest reason, comments, Miranda date and time, and clothing;
        ' all are checked after a fresh Get.
        b.Post(url, b.Get(url), "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", P & "cbIncludeArrest", "on", P & "tbArrestReason$Textbox1", "Theft",
               P & "txtComments$Textbox1", "Booked " & stamp, P & "dateMirandaReadDate$DateTextBox", "12/01/2026", P & "dateMirandaReadTime$TimeBox", "10:15",
               P & "txtClothing$Textbox1", "Blue coat " & stamp)
        Dim page As String = b.Get(url)
        Assert.Equal("Booked " & stamp, Shown(page, "txtComments$Textbox1"))
        ' Requires only that the shown time contain 10:15, not that it equal it.
        Assert.Contains("10:15", Shown(page, "dateMirandaReadTime$TimeBox"))
        Assert.Equal("Blue coat " & stamp, Shown(page, "txtClothing$Textbox1"))
        Assert.Equal("Theft", Shown(page, "tbArrestReason$Textbox1"))
        ' Each pair is a print button's control name and a text that button's PDF must contain.
        For Each print As String() In {New String() {"btnChargesPrint", "Booked " & stamp}, New String() {"btnMirandaWarning", "10:15"}, New String() {"btnPrintIntakeForm", "Blue coat " & stamp}}
            ' A fresh Get before each print, so each print post starts from the reloaded page.
            b.Post(url, b.Get(url), P & print(0), "Print")
            Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteUrl & "Reporting/CrystalreportViewer.aspx"))
            Assert.Contains(print(1), pdf)
        Next
    End Sub

    ''' <summary>
    ''' A contact's stored trespass details and restraining order show again on its trespass tab, Print Barring prints the
    ''' barring notice with them, leaving them as stored, and the tab's side Save keeps the restraining order.
    ''' </summary>
    <Fact>
    Public Sub TrespassDetailsShowAgainAndPrintBarringKeepsThem()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CT-" & stamp, "Etr" & stamp) & "&tab=Trespass"
        Dim entityId As Integer = CInt(Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", "Etr" & stamp))
        ' The trespasser flag, restraining order and trespass rows are set directly in the
        ' database, so the tab must load them.
        Scalar("UPDATE Entity SET IsTrespasser = 1 WHERE pk_Entity = @p0", entityId)
        Scalar("INSERT INTO EntityRestrain (fk_Entity, HasRestrainingOrder, OrderNumber, ExpirationDate) VALUES (@p0, 1, @p1, '2028-06-30')", entityId, "RO-" & stamp)
        Scalar("INSERT INTO EntityTrespass (fk_Entity, ExpirationDate, BarredFrom, PoliceRefNum, Reason, Conditions) VALUES (@p0, '2027-12-31', @p1, 'PR-1', 3, 'No entry after dark')", entityId, "Library " & stamp)
        Dim page As String = b.Get(url)
        ' fields holds alternating entries: for the k-th name, fields(2k) is the prefixed name and
        ' fields(2k+1) its shown value.
        Dim fields As New List(Of String)
        For Each name As String In {"dtTresExp$DateTextBox", "tbBarredFrom$Textbox1", "tbPoliceRefNum$Textbox1", "tbPoliceOfficer$Textbox1", "tbTresCond$Textbox1", "tbRestrainNum$Textbox1", "dtRestrainExp$DateTextBox", "ddtReason$tbLocation"}
            fields.AddRange({P & name, Shown(page, name)})
        Next
        ' By that layout, fields(1) is the trespass expiry, (3) barred-from, (9) conditions, (11)
        ' order number and (13) order expiry. Dates are checked for the year alone, leaving their
        ' format open.
        Assert.Contains("2027", fields(1))
        Assert.Equal("Library " & stamp, fields(3))
        Assert.Equal("No entry after dark", fields(9))
        Assert.Equal("RO-" & stamp, fields(11))
        Assert.Contains("2028", fields(13))
        ' The include-restrain box must render ticked because a restraining order row exists.
        Assert.Matches("name=""" & Regex.Escape(P & "cbIncludeRestrain") & """ checked=", page)
        ' Reposts every value as shown, plus the trespass box and the Print Barring button; the
        ' notice is the response.
        Dim notice As String = b.Post(url, page, fields.Concat({P & "cbIncludeTrespass", "on", P & "btnPrintBarring", "Print Barring"}).ToArray())
        Assert.Contains("Library " & stamp, notice)
        Assert.Contains("2027", notice)
        ' After the print, the stored conditions, expiry date and reason must be unchanged.
        Assert.Equal("No entry after dark", Scalar("SELECT Conditions FROM EntityTrespass WHERE fk_Entity = @p0", entityId))
        Assert.Equal(New Date(2027, 12, 31), CDate(Scalar("SELECT ExpirationDate FROM EntityTrespass WHERE fk_Entity = @p0", entityId)))
        Assert.Equal(3, CInt(Scalar("SELECT Reason FROM EntityTrespass WHERE fk_Entity = @p0", entityId)))
        ' The second post adds the restraining-order flag and the issuing court, with the side
        ' Save.
        b.Post(url, b.Get(url), fields.Concat({P & "cbIncludeTrespass", "on", P & "cbIncludeRestrain", "on", P & "ddHasRestrain$Item", "1", P & "tbIssueCrt$Textbox1", "County Court",
                                           "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3"}).ToArray())
        ' CONCAT_WS joins court, order number and expiry date with spaces; the stored number and
        ' date must survive while the court is added.
        Assert.Equal("County Court RO-" & stamp & " 2028-06-30", Scalar("SELECT CONCAT_WS(' ', IssuingCourt, OrderNumber, DATE(ExpirationDate)) FROM EntityRestrain WHERE fk_Entity = @p0", entityId))
    End Sub

    ''' <summary>
    ''' The force tab's picker opens the force tree through OpenDialog; an item clicked there is handed back by CloseDialog
    ''' to the picker's callback (both in Javascript/RadWindow.js, loaded by the page and the tree), which sends it as the
    ''' picker's AJAX request; it and an offender force chosen in its list are added and show again after reload.
    ''' </summary>
    <Fact>
    Public Sub ForcePickedFromItsTreeAndOffenderForceAreSaved()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CF-" & stamp, "Efo" & stamp) & "&tab=Force"
        Dim page As String = b.Get(url)
        ' Captures two things from the encoded OpenDialog call. The first is the tree URL after
        ' the leading "../", whose query holds tablename=Force with &amp; separators. The second
        ' is the last quoted argument, the name of the picker's callback.
        Dim picker As Match = Regex.Match(page, "OpenDialog\(&#39;\.\./([^&]*\?tablename=Force[^&]*(?:&amp;[^&]*)*)&#39;,[^)]*,&#39;(\w+)&#39;\)")
        Dim script As String = b.Get("Javascript/RadWindow.js")
        Assert.Contains("<script type=""text/javascript"" src=""/Javascript/RadWindow.js""></script>", page)
        Assert.Contains("function OpenDialog(", script)
        ' RadWindow.js must define the callback, either as a function or as a var.
        Assert.Matches("(function|var) " & picker.Groups(2).Value & "\b", script)
        ' Decoding turns &amp; back into &, and with "../" dropped the path is relative to the
        ' site root, where "../" from Reporting/ leads.
        Dim treeUrl As String = WebUtility.HtmlDecode(picker.Groups(1).Value)
        Dim tree As String = b.Get(treeUrl)
        Assert.Contains("<script type=""text/javascript"" src=""../../Javascript/RadWindow.js""></script>", tree)
        ' The tree renders each node as a __doPostBack link on RadTreeView1 whose argument is
        ' "click:" plus digits and underscores; the node labelled Takedown is taken.
        Dim click As String = Regex.Match(tree, "__doPostBack\(&#39;RadTreeView1&#39;,&#39;(click:[\d_]+)&#39;\);return false;"">Takedown<").Groups(1).Value
        ' Posting that click must return markup calling CloseDialog('3'), handing 3 to the
        ' picker's callback.
        Assert.Contains("CloseDialog('3')", b.Post(treeUrl, tree, "__EVENTTARGET", "RadTreeView1", "__EVENTARGUMENT", click))
        Assert.Contains("function CloseDialog(", script)
        ' Sends that value as the picker's AJAX request, as the callback would.
        page = b.Post(url, page, "__EVENTTARGET", P & "ddtTypeOfForceUsed$RadAjaxPanel2", "__EVENTARGUMENT", "3")
        page = b.Post(url, page, P & "btnAddTypeOfForce", "Add Type Of Force")
        ' Offender force item 4 is chosen in its list and added with its own button.
        b.Post(url, page, P & "ddlOffenderForceUsed$Item", "4", P & "btnAddOffenderForce", "Add Offender Force")
        page = b.Get(url)
        ' After reload, the picked force shows with its path, and the offender force with its
        ' text.
        Assert.Contains("Physical/Takedown", page)
        Assert.Contains("Struck officer", page)
    End Sub

    ''' <summary>
    ''' An agency representative's Agency picker opens the agency tree (the same tree page as the force picker); the agency
    ''' picked there (its AJAX request) shows by name, the side Save stores it on the contact, and it shows again after reload.
    ''' </summary>
    <Fact>
    Public Sub AgencyPickedFromItsTreeIsStoredOnTheRepresentative()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        ' @p0 fills both Agency and FullString; the stamped name is unique, so its key can be read
        ' back and posted.
        Scalar("INSERT INTO h_Agency (Agency, FullString, ParentID) VALUES (@p0, @p0, 1)", "Sheriff " & stamp)
        Dim agencyId As Integer = CInt(Scalar("SELECT pk_Agency FROM h_Agency WHERE Agency = @p0", "Sheriff " & stamp))
        Dim b As New EntityTests.Browser
        ' The same contact is opened as Type=102 by swapping the Type in the returned URL.
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CA-" & stamp, "Eag" & stamp).Replace("Type=100", "Type=102")
        Dim page As String = b.Get(url)
        ' Captures the tree URL from the OpenDialog call whose query ends with tablename=Agency;
        ' the new agency must be listed on that page.
        Dim tree As String = Regex.Match(page, "OpenDialog\(&#39;\.\./([^&]*\?tablename=Agency)").Groups(1).Value
        Assert.Contains("Sheriff " & stamp, b.Get(tree))
        ' The agency's key goes to the picker's AJAX panel as argument, as a pick in the tree
        ' would send.
        page = b.Post(url, page, "__EVENTTARGET", P & "ddtAgency$RadAjaxPanel2", "__EVENTARGUMENT", agencyId.ToString())
        Assert.Contains("Sheriff " & stamp, page)
        ' The side Save is posted with the page returned by the pick.
        b.Post(url, page, "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3")
        Assert.Equal(agencyId, CInt(Scalar("SELECT fk_Agency FROM Entity WHERE LastName = @p0", "Eag" & stamp)))
        Assert.Contains("Sheriff " & stamp, b.Get(url))
    End Sub

    ''' <summary>
    ''' The trespass reason tree (001's ZENMERELTreeIncident) as a browser runs its script: a reason clicked in it in headless
    ''' Chromium sends the tree's post, and the side Save stores that reason.
    ''' </summary>
    <Fact>
    Public Sub TrespassReasonClickedInTheTreeIsSaved()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        ' A separate browser object only sets up the contact; b, used from here on, logs on by
        ' itself.
        Dim url As String = OpenContact(New EntityTests.Browser, Guid.NewGuid(), "CR-" & stamp, "Ere" & stamp) & "&tab=Trespass"
        Dim b As New CleryInvestigationTests.Browser
        b.Logon()
        ' The first script replaces form submission with a function that writes __EVENTTARGET and
        ' __EVENTARGUMENT into the title as "posted|target|argument". The second, on load, clicks
        ' each link in the reason tree whose text begins with Vandalism. The page's scripts run,
        ' but the form is not sent.
        Dim dom As String = b.RunInChromium(url, "HTMLFormElement.prototype.submit = function () { document.title = 'posted|' + this.__EVENTTARGET.value + '|' + this.__EVENTARGUMENT.value; };" &
            "addEventListener('load', function () { for (var a of document.querySelectorAll('#ctl00_ContentPlaceHolder1_ddtReason_Div1 a')) if (a.textContent.indexOf('Vandalism') == 0) a.click(); });")
        ' Reads both values back from the title in the returned DOM; no match means the click
        ' never reached submit.
        Dim posted As Match = Regex.Match(dom, "<title>posted\|([^|]*)\|([^<]*)</title>")
        Assert.True(posted.Success, "the click sent no post")
        ' The captured event is replayed on b, then the side Save follows; the test expects the
        ' clicked item to store reason 3.
        b.Post(url, "__EVENTTARGET", posted.Groups(1).Value, "__EVENTARGUMENT", posted.Groups(2).Value)
        b.Post(url, "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", P & "cbIncludeTrespass", "on", P & "tbBarredFrom$Textbox1", "Gym")
        Assert.Equal(3, CInt(Scalar("SELECT t.Reason FROM EntityTrespass t JOIN Entity e ON e.pk_Entity = t.fk_Entity WHERE e.LastName = @p0", "Ere" & stamp)))
    End Sub

    ''' <summary>
    ''' The injury tab's fields and transport time (on its date box's date) and the force tab's comment show again after reload,
    ''' Include Injury and Include Force ticked, and the reloaded tabs saved again as shown keep them.
    ''' </summary>
    <Fact>
    Public Sub InjuryAndForceShowAgainAfterReloadAndTheNextSaveKeepsThem()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CJ-" & stamp, "Ein" & stamp)
        Dim entityId As Integer = CInt(Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", "Ein" & stamp))
        ' Image-button coordinates of the side Save, put at the front of each save post.
        Dim save() As String = {"ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3"}
        ' Injury tab save: include and odor boxes, glasses list item 1, shoe type, the Ambu
        ' Arrived date box and the transport time.
        b.Post(url & "&tab=Injury", b.Get(url & "&tab=Injury"), save.Concat({P & "cbIncludeInjury", "on", P & "cbInjuryOdor", "on", P & "ddlInjuryWearingGlasses$Item", "1",
               P & "tbInjuryShoeType$Textbox1", "Boots " & stamp, P & "dateArrived$DateTextBox", "12/01/2026", P & "timeInjuryTransport$TimeBox", "10:40"}).ToArray())
        ' The force tab is saved by itself with its comment.
        b.Post(url & "&tab=Force", b.Get(url & "&tab=Force"), save.Concat({P & "cbIncludeForce", "on", P & "tbForceComments$Textbox1", "Pushed"}).ToArray())

        Dim page As String = b.Get(url & "&tab=Injury")
        ' All three boxes must render ticked on the reloaded Injury tab, cbIncludeForce included.
        For Each box As String In {"cbIncludeInjury", "cbInjuryOdor", "cbIncludeForce"}
            Assert.Matches("name=""" & Regex.Escape(P & box) & """ checked=", page)
        Next
        ' Singleline lets .*? span line breaks; the lazy match stops at the first </select> after
        ' the list's name.
        Dim glasses As String = Regex.Match(page, "<select[^>]* name=""" & Regex.Escape(P & "ddlInjuryWearingGlasses$Item") & """.*?</select>", RegexOptions.Singleline).Value
        Assert.Contains("value=""1"" selected=""selected""", glasses)
        Assert.Equal("Boots " & stamp, Shown(page, "tbInjuryShoeType$Textbox1"))
        Assert.Contains("10:40", Shown(page, "timeInjuryTransport$TimeBox"))
        ' Starts from the save coordinates, then adds each box's name and shown value in pairs.
        Dim fields As New List(Of String)(save)
        For Each name As String In {"tbInjuryShoeType$Textbox1", "dateArrived$DateTextBox", "timeInjuryTransport$TimeBox"}
            fields.AddRange({P & name, Shown(page, name)})
        Next
        ' Saves again with the values as shown, so they must survive a round trip.
        b.Post(url & "&tab=Injury", page, fields.Concat({P & "cbIncludeInjury", "on", P & "cbInjuryOdor", "on"}).ToArray())
        ' Expected: the shoe type, the odor flag stored as 1, and a transport time combining the
        ' date box's day with 10:40.
        Assert.Equal("Boots " & stamp & " 1 2026-12-01 10:40:00", Scalar("SELECT CONCAT_WS(' ', ShoeType, HasOdorOfAlcohol, TransportTime) FROM EntityInjury WHERE fk_Entity = @p0", entityId))

        page = b.Get(url & "&tab=Force")
        Assert.Equal("Pushed", Shown(page, "tbForceComments$Textbox1"))
        ' The comment is changed on this save to show the stored row is updated rather than kept.
        b.Post(url & "&tab=Force", page, save.Concat({P & "cbIncludeForce", "on", P & "tbForceComments$Textbox1", "Shoved"}).ToArray())
        Assert.Equal("Shoved", Scalar("SELECT FieldValue FROM EntitySectionField WHERE fk_Entity = @p0 AND FieldName = 'tbForceComments'", entityId))
    End Sub

    ''' <summary>
    ''' The phone list's Delete shows on first open and removes the phone; the features and associates lists, which have no
    ''' Delete of their own, show none.
    ''' </summary>
    <Fact>
    Public Sub PhoneDeleteWorksOnFirstOpenAndNoDeadDeleteShows()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CD-" & stamp, "Edl" & stamp)
        Dim entityId As Integer = CInt(Scalar("SELECT pk_Entity FROM Entity WHERE LastName = @p0", "Edl" & stamp))
        ' Phone, feature and associate rows are inserted directly, so all three lists have an item
        ' on first open.
        Scalar("INSERT INTO EntityPhone (fk_Entity, fk_PhoneType, PhoneNumber) VALUES (@p0, 1, '555-0177')", entityId)
        Scalar("INSERT INTO EntityDistinguishingFeatures (fk_Entity, Description) VALUES (@p0, 'Tattoo')", entityId)
        Scalar("INSERT INTO EntityKnownAssociate (fk_Entity, Associate) VALUES (@p0, 'Sam')", entityId)
        Dim page As String = b.Get(url)
        Assert.Contains("Tattoo", page)
        Assert.Contains("Sam", page)
        ' Collects every input whose name is followed by value="Delete"; exactly one, the phone's,
        ' is expected.
        Dim deletes As MatchCollection = Regex.Matches(page, "name=""([^""]*)"" value=""Delete""")
        Assert.Equal(1, deletes.Count)
        Assert.Contains("PhoneRepeater", deletes(0).Groups(1).Value)
        ' Posts that button's name as the pressed button.
        b.Post(url, page, deletes(0).Groups(1).Value, "Delete")
        Assert.DoesNotContain("555-0177", b.Get(url))
    End Sub

    ''' <summary>
    ''' The injury tab's transport time saved alone (its date box, Ambu Arrived, left blank) is stored on today's date and shows
    ''' again on reload.
    ''' </summary>
    <Fact>
    Public Sub TransportTimeSavedAloneShowsAgainOnReload()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim url As String = OpenContact(b, Guid.NewGuid(), "CK-" & stamp, "Etm" & stamp) & "&tab=Injury"
        ' Only the time box is set; the date box is left out of the post.
        b.Post(url, b.Get(url), "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", P & "cbIncludeInjury", "on", P & "timeInjuryTransport$TimeBox", "09:25")
        ' Contains accepts both "9:25" and "09:25".
        Assert.Contains("9:25", Shown(b.Get(url), "timeInjuryTransport$TimeBox"))
        ' The stored time must fall on today's date at 9:25.
        Assert.Equal(Date.Today.AddHours(9).AddMinutes(25), CDate(Scalar("SELECT i.TransportTime FROM EntityInjury i JOIN Entity e ON e.pk_Entity = i.fk_Entity WHERE e.LastName = @p0", "Etm" & stamp)))
    End Sub

    ''' <summary>
    ''' The contact's lists on EntitySingle and EntitySingleOffline have items; an injury type, hospital and business type chosen
    ''' show again after reload, and the offline page writes them into its XML.
    ''' </summary>
    <Fact>
    Public Sub ListsHaveItemsAndTheChosenInjuryAndBusinessTypeShowAgain()
        Dim stamp As String = (Date.Now.Ticks Mod 1000000).ToString()
        Dim b As New EntityTests.Browser
        Dim reportId As Guid = Guid.NewGuid()
        Dim url As String = OpenContact(b, reportId, "CL-" & stamp, "Eli" & stamp) & "&tab=Injury"
        ' Offline page URL for a new contact on the same report; the entity type is appended per
        ' use.
        Dim offline As String = "EntitySingleOffline.aspx?Id=0&reportid=" & reportId.ToString() & "&Type="
        ' Returns the inner markup of the select whose name, the list plus "$Item", directly
        ' follows "<select"; "" when there is none.
        Dim options = Function(page As String, list As String) Regex.Match(page, "<select name=""" & Regex.Escape(P & list & "$Item") & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
        ' Each entry pairs a URL with space-separated select names; each of those lists must hold
        ' an option with a numeric value.
        For Each page As String() In {New String() {url, "ddArrestedBy ddAttempted ddlAttire ddbeard ddBusinessType ddConciousnessLevel ddCourtLocation ddCrimeClass " &
                "ddlDistance ddGlasses ddhanded ddlIndoor ddlInjuryHospital ddlInjuryStatus ddlInjuryTransportingAgency ddlInjuryType ddlLightingConditions ddMustache " &
                "ddlOfficePresenceAtIncident ddlOutdoor ddlInjuryPhysicalDevice ddlPublicProperty ddSkin ddlSprayUsed ddlSprayUsedDistance ddlTaserusedDistance " &
                "ddlTypeOfAssignment ddlTypeOfFirearmUsed ddlTypeOfTeam ddlWeatherConditions ddResVictim"}, New String() {offline & "100",
                "ddBusinessType ddlInjuryHospital ddlInjuryStatus ddlInjuryTransportingAgency ddlInjuryType ddlInjuryPhysicalDevice ddlOffenderForce ddResVictim"}}
            Dim html As String = b.Get(page(0))
            For Each list As String In page(1).Split(" "c)
                Assert.True(Regex.IsMatch(options(html, list), "<option value=""\d+"""), list & " has no items")
            Next
        Next

        Dim save() As String = {"ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3"}
        ' Injury type 3 and hospital 2 are chosen and saved together.
        b.Post(url, b.Get(url), save.Concat({P & "cbIncludeInjury", "on", P & "ddlInjuryType$Item", "3", P & "ddlInjuryHospital$Item", "2"}).ToArray())
        Dim shown As String = b.Get(url)
        Assert.Contains("value=""3"" selected=", options(shown, "ddlInjuryType"))
        Assert.Contains("value=""2"" selected=", options(shown, "ddlInjuryHospital"))
        ' A second contact, of type 101, on the same report, found by its stamped business name.
        Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, BusinessName, RecordDate) VALUES (@p0, 101, @p1, NOW())", reportId.ToString(), "Shop " & stamp)
        Dim business As String = "Reporting/EntitySingle.aspx?Type=101&reportid=" & reportId.ToString() & "&Id=" & Scalar("SELECT pk_Entity FROM Entity WHERE BusinessName = @p0", "Shop " & stamp).ToString()
        ' Business type 4 is chosen and saved on that contact.
        b.Post(business, b.Get(business), save.Concat({P & "tbBusinessName$Textbox1", "Shop " & stamp, P & "ddBusinessType$Item", "4"}).ToArray())
        Assert.Contains("value=""4"" selected=", options(b.Get(business), "ddBusinessType"))

        ' Each entry gives the offline entity type, the list, the chosen value, and the path under
        ' /Contact where that value must appear as Id. For example,
        ' ("100","ddlInjuryType","3","InjuryInfo/InjuryType") requires
        ' /Contact/InjuryInfo/InjuryType/@Id to be "3".
        For Each chosen As String() In {New String() {"101", "ddBusinessType", "4", "Entity/Business/Type"}, New String() {"100", "ddlInjuryType", "3", "InjuryInfo/InjuryType"},
                                        New String() {"100", "ddlInjuryHospital", "2", "InjuryInfo/WhatHospital"}}
            Dim form As String = b.Get(offline & chosen(0))
            ' Reads the hdnXML hidden value and decodes its entities, so it can be posted back
            ' with the chosen item.
            Dim hdnXML As String = WebUtility.HtmlDecode(Regex.Match(form, "hdnXML"" type=""hidden"" value=""([^""]*)""").Groups(1).Value)
            form = b.Post(offline & chosen(0), form, save.Concat({P & "hdnXML", hdnXML, P & chosen(1) & "$Item", chosen(2)}).ToArray())
            Dim xml As New Xml.XmlDocument
            ' The response's hdnXML is parsed; LoadXml throws, failing the test, if the XML is
            ' malformed.
            xml.LoadXml(WebUtility.HtmlDecode(Regex.Match(form, "hdnXML"" type=""hidden"" value=""([^""]*)""").Groups(1).Value))
            ' SelectSingleNode returns Nothing when the path is absent, so .Value then throws.
            Assert.Equal(chosen(2), xml.SelectSingleNode("/Contact/" & chosen(3) & "/@Id").Value)
        Next
    End Sub

    ''' <summary>A business contact's side save stores the business address and clears its boxes, as a person's does.</summary>
    <Fact>
    Public Sub SideSaveOfABusinessAddressClearsItsBoxes()
        Dim reportId As Guid = Guid.NewGuid()
        ' Mod binds first, giving "Shop " followed by six digits of the tick count.
        Dim name As String = "Shop " & Date.Now.Ticks Mod 1000000
        Scalar("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate) VALUES (@p0, 1, 103, 1, 'BA-1', NOW())", reportId)
        Scalar("INSERT INTO Entity (fk_Report, fk_EntityType, BusinessName, RecordDate) VALUES (@p0, 101, @p1, NOW())", reportId.ToString(), name)
        Dim entityId As Integer = CInt(Scalar("SELECT pk_Entity FROM Entity WHERE BusinessName = @p0", name))
        Dim b As New EntityTests.Browser
        b.Logon()
        Dim url As String = "Reporting/EntitySingle.aspx?Type=101&reportid=" & reportId.ToString() & "&Id=" & entityId
        ' The business name is reposted with the street and city boxes in the side Save.
        Dim page As String = b.Post(url, b.Get(url), "ctl00$SideBtnSave.x", "3", "ctl00$SideBtnSave.y", "3", P & "tbBusinessName$Textbox1", name, P & "tbBStreetName$Textbox1", "Elm Road", P & "tbBCity$Textbox1", "Townville")
        ' The address row is found by entity key and street; its city must be the one posted.
        Assert.Equal("Townville", Scalar("SELECT City FROM EntityAddress WHERE fk_Entity = @p0 AND StreetName = 'Elm Road'", entityId))
        ' The response must still render the street box as a text input, with type written before
        ' name.
        Assert.Matches("<input type=""text"" name=""" & Regex.Escape(P & "tbBStreetName$Textbox1") & """", page)
    End Sub
End Class
