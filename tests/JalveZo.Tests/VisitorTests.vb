Imports System.Net
Imports System.Text.RegularExpressions
Imports Browser = JalveZo.Tests.CleryInvestigationTests.Browser

''' <summary>
''' Visitor check-in through the running site (SITE_URL, default http://127.0.0.1:8080/): AddVisitor
''' with a vehicle, the visit on FrequentVisitorDetails, check-out, and the photo that the capture
''' page (006_TorlaDex) posts to the site's CustomHttpHandler.
''' </summary>
Public Class VisitorTests

    ''' <summary>
    ''' Base address of the running site, with a localhost fallback; here it only turns the image's
    ''' relative src into an absolute URL at the end of the photo test.
    ''' </summary>
    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private Const Page As String = "Modules/VisitorTracking/AddVisitor.aspx"

    ' A person to visit, made here; returns its id.
    Private Shared Function MakePerson(ByVal lastName As String) As Integer
        ' Inserts the person and then finds it again by last name, so the lookup returns the new
        ' row only if that name is unique. Every caller appends a GUID fragment to make it so.
        CleryInvestigationTests.Sql("INSERT INTO Person (FirstName, LastName) VALUES ('Vera', @p0)", lastName)
        Return CInt(CleryInvestigationTests.Sql("SELECT pk_Person FROM Person WHERE LastName = @p0", lastName))
    End Function

    <Fact>
    Public Sub VisitorIsCheckedInWithAVehicleCheckedOutAndShownInTheDetails()
        ' Six hex digits of a fresh GUID make the name unique. MakePerson's lookup and the later
        ' OLRVisit lookup by fk_Person both depend on that.
        Dim lastName As String = "Visitor" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The plate is uppercased so it matches its cell in the rendered vehicle row exactly.
        Dim plate As String = "PL" & Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim pid As Integer = MakePerson(lastName)
        Dim url As String = Page & "?PID=" & pid & "&groupid=1"
        Dim b As New Browser
        b.Logon()
        ' Logon must come first. This GET also shows that the PID resolved to the person just
        ' made.
        Assert.Contains("Visiting information for Vera " & lastName, b.Get(url))

        ' The vehicle panel is posted twice: first with the "parking" argument, then with "add"
        ' and the vehicle fields. chkNeedParking is sent as "on" in every later post, because a
        ' browser leaves an unchecked box out of the form, which would clear the option.
        b.Post(url, "__EVENTTARGET", "ctl00$ContentMain$VehicleInfoPanel", "__EVENTARGUMENT", "parking", "ctl00$ContentMain$chkNeedParking", "on")
        Dim html As String = b.Post(url, "__EVENTTARGET", "ctl00$ContentMain$VehicleInfoPanel", "__EVENTARGUMENT", "add", "ctl00$ContentMain$chkNeedParking", "on",
                                    "ctl00$ContentMain$txtVehiclePlate$Textbox1", plate, "ctl00$ContentMain$txtVehicleState$Textbox1", "NY",
                                    "ctl00$ContentMain$txtVehicleYear$Textbox1", "2019", "ctl00$ContentMain$txtVehicleModel$Textbox1", "Corolla",
                                    "ctl00$ContentMain$ddVehicleMake$Item", "2", "ctl00$ContentMain$ddVehicleColor$Item", "3")
        ' Ids 2 and 3 were posted for make and color, and the row must show names in those cells.
        ' The adjacent cells fix the column order as plate, state, year, model, make, color.
        Assert.Contains("<td>" & plate & "</td><td>NY</td><td>2019</td><td>Corolla</td><td>Toyota</td><td>Red</td>", html)

        html = b.Post(url, "ctl00$ContentMain$chkNeedParking", "on", "ctl00$ContentMain$ddlVisitingWhoDepartment$Item", "2",
                      "ctl00$ContentMain$txtReasonToVisit$Textbox1", "Boiler inspection",
                      "ctl00$ContentMain$dtDateofArrival$DateTextBox", "7/1/2024", "ctl00$ContentMain$dtTimeofArrival$TimeBox", "09:00",
                      "ctl00$ContentMain$btnCheckIn", "Check In")
        Assert.Contains("Checked in at", html)
        ' The person is new, so this check-in is the only OLRVisit row with this fk_Person.
        Dim visit As Integer = CInt(CleryInvestigationTests.Sql("SELECT pk_OLRVisit FROM OLRVisit WHERE fk_Person = @p0", pid))
        Assert.Equal("Boiler inspection", CStr(CleryInvestigationTests.Sql("SELECT ReasonToVisit FROM OLRVisit WHERE pk_OLRVisit = @p0", visit)))
        ' The vehicle added before check-in must be stored against this visit, with the make id
        ' that was posted.
        Assert.Equal(2, CInt(CleryInvestigationTests.Sql("SELECT fk_VehicleMake FROM OLRVisitVehicle WHERE fk_OLRVisit = @p0 AND Plate = @p1", visit, plate)))

        html = b.Post(url, "ctl00$ContentMain$chkNeedParking", "on", "ctl00$ContentMain$btnCheckOut", "Check Out")
        Assert.Contains("Checked out at", html)
        ' A database NULL would not be a Date, so this fails unless check-out stored a time.
        Assert.IsType(Of Date)(CleryInvestigationTests.Sql("SELECT CheckOutTime FROM OLRVisit WHERE pk_OLRVisit = @p0", visit))

        Dim details As String = b.Get("FrequentVisitorDetails.aspx?PID=" & pid)
        Assert.Contains("<b>Name : </b>Vera " & lastName, details)
        ' The name holds only letters and hex digits, so the regex pattern has no metacharacters
        ' in it.
        Assert.Matches("<td>Vera " & lastName & "</td>", details)
    End Sub

    <Fact>
    Public Sub CapturedPhotoPostedToTheHandlerIsStoredAndShownOnAddVisitor()
        ' A JPEG as the capture page's encoder writes it: start and end markers around the data.
        Dim jpeg(4095) As Byte
        ' Fixed seed 7, so the payload is the same on every run.
        Call New Random(7).NextBytes(jpeg)
        ' Overwrites the first two and last two bytes with the markers; the bytes between stay
        ' random.
        jpeg(0) = &HFF : jpeg(1) = &HD8 : jpeg(4094) = &HFF : jpeg(4095) = &HD9
        Dim b As New Browser
        b.Logon()
        Dim url As String = Page & "?PID=" & MakePerson("Photo" & Guid.NewGuid().ToString("N").Substring(0, 6))
        ' The page hands the capture page its upload address; WebRequest.Create needs it absolute.
        Dim upload As String = Regex.Match(b.Get(url), "UrlForUpload=([^""]*)""").Groups(1).Value
        ' The anchors require an absolute http URL that ends exactly with RequestType=4.
        Assert.Matches("^http://[^/]+/CustomHttpHandler\.ashx\?RequestType=4$", upload)
        ' MainPage posts the encoded snapshot as the request body, with this content type.
        b.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
        Dim answer As String = Text.Encoding.UTF8.GetString(b.UploadData(upload, "POST", jpeg))
        ' [^<]+ requires a non-empty name inside the Result element.
        Dim m As Match = Regex.Match(answer, "<Result>([^<]+)</Result>")
        ' The raw answer is the failure message, so a failed upload shows what the handler
        ' returned.
        Assert.True(m.Success, answer)
        Dim stored As String = m.Groups(1).Value

        ' FileUploadComplete puts the name in hidCapturedImageID and raises PersonImageAjaxPanel.AjaxRequest.
        Dim html As String = b.Post(url, "ctl00$ContentMain$hidCapturedImageID", stored, "__EVENTTARGET", "ctl00$ContentMain$PersonImageAjaxPanel", "__EVENTARGUMENT", "")
        ' Two alternatives cover either attribute order of id and src. Only the matching
        ' alternative fills its group, so joining both groups at the next line yields that one
        ' src.
        Dim img As Match = Regex.Match(html, "id=""ctl00_ContentMain_Image1""[^>]*src=""([^""]+)""|src=""([^""]+)""[^>]*id=""ctl00_ContentMain_Image1""")
        Assert.True(img.Success)
        ' HtmlDecode turns &amp; in the src's query string back into &.
        Dim src As String = WebUtility.HtmlDecode(img.Groups(1).Value & img.Groups(2).Value)
        Assert.Contains(stored, src)
        ' The src is resolved against the page's own URL, so a relative path resolves from
        ' Modules/VisitorTracking/.
        Dim shown As Byte() = b.DownloadData(New Uri(New Uri(SiteUrl & Page), src))
        ' Compares byte for byte: the photo must be stored and served unchanged, markers included.
        Assert.Equal(jpeg, shown)
    End Sub

End Class
