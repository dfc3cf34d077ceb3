Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Export.Pdf
Imports Browser = JalveZo.Tests.SiteTests.Browser

''' <summary>
''' The statistics and print reports (db/003-reports.sql), one family each, on rows the test enters as the pages
''' write them (on a day of their own, so other rows stay out): the printed PDF lists those rows. The statistics
''' classes, which no page of the site creates, run as a page would run them, on the site's database.
''' </summary>
Public Class ReportPrintTests

    ''' <summary>
    ''' Each report class gets this connection string, so it reads the same database the site
    ''' writes.
    ''' </summary>
    Private Const ConnectionString As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"

    ''' <summary>A day of its own for each test run, and a mark to name its rows.</summary>
    Private ReadOnly _day As Date = New Date(2031, 1, 1).AddDays(CInt(Date.Now.Ticks \ TimeSpan.TicksPerSecond Mod 3000))
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own mark (R plus the tick
    ''' count's last eight digits) and its own day. The day is offset by up to 2999 days from the
    ''' seconds count.
    ''' </summary>
    Private ReadOnly _mark As String = "R" & (Date.Now.Ticks Mod 100000000).ToString

    ''' <summary>
    ''' Runs the report, exports it into memory and reads it back with a single-byte encoding, so
    ''' binary bytes cannot break decoding and the text stays searchable.
    ''' </summary>
    Private Shared Function Pdf(ByVal rpt As ActiveReport) As String
        rpt.Run()
        Dim ms As New MemoryStream
        Call New PdfExport().Export(rpt.Document, ms)
        ' The stream must be rewound after the export, or ReadToEnd starts at the end and returns
        ' nothing.
        ms.Position = 0
        Dim text As String = New StreamReader(ms, System.Text.Encoding.GetEncoding(28591)).ReadToEnd()
        ' The header check proves the export produced a PDF before any content is searched.
        Assert.StartsWith("%PDF", text)
        Return text
    End Function

    ''' <summary>
    ''' Inserts the name, then reads back the largest pk_&lt;column&gt; for that name. This relies
    ''' on the pk_ prefix convention, and MAX picks the newest row if the name already exists. For
    ''' example, ("ActivityType", "ActivityType", "Patrol R5") returns the new pk_ActivityType.
    ''' </summary>
    Private Function NewKey(ByVal table As String, ByVal column As String, ByVal name As String) As Integer
        SiteTests.Sql("INSERT INTO " & table & " (" & column & ") VALUES (@n)", "@n", name)
        Return CInt(SiteTests.Sql("SELECT MAX(pk_" & column & ") FROM " & table & " WHERE " & column & " = @n", "@n", name))
    End Function

    ''' <summary>A report of the admin's group (1) with its reference number, made on the test's day at the hour.</summary>
    Private Function NewReport(ByVal reportType As Integer, ByVal hour As Integer, ByVal reference As String) As String
        ' The new report's key is returned so the caller can attach child rows to it.
        Dim id As String = Guid.NewGuid().ToString()
        ' RecordDate is the test's day plus the hour. A START and END of that same day must
        ' therefore include late hours such as 22 or 23.
        SiteTests.Sql("INSERT INTO Report (pk_Report, fk_User, fk_ReportType, fk_Group, ReferenceNumber, RecordDate) VALUES (@id, 1, @t, 1, @ref, @d)",
                      "@id", id, "@t", reportType, "@ref", reference, "@d", _day.AddHours(hour))
        Return id
    End Function

    ''' <summary>Daily event counts: the activities of the day's events, counted by type, with each event's officer.</summary>
    <Fact>
    Public Sub DailyEventCountsCountTheDaysEventsByActivity()
        Dim activity As Integer = NewKey("ActivityType", "ActivityType", "Patrol " & _mark)
        ' The events at 9:00 and 22:00 both fall on the day, and the 22:00 one checks that the end
        ' date covers the whole day.
        For Each hour As Integer In New Integer() {9, 22}
            SiteTests.Sql("INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, fk_ActivityType, EventStart, EventEnd, Note) VALUES (1, 1, 1, @a, @s, @s, 'x')",
                          "@a", activity, "@s", _day.AddHours(hour))
        Next
        Dim rpt As New JalveZo.DailyEventCounts With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .USERTOGET = -1, .FK_Group = 1,
            .SESSIONID = "t", .STARTDATE = _day, .ENDDATE = _day, .GroupBy = "Activities", .SortBy = "Date", .Activities = "", .Locations = "",
            .ReportName = "Daily Event Counts", .IncludeDetails = True}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        ' Counts print as "name = n". Here n is 2, one for each inserted hour.
        Assert.Contains("Patrol " & _mark & " = 2", pdf)
    End Sub

    ''' <summary>Field incident counts: the day's activity reports, counted by activity type.</summary>
    <Fact>
    Public Sub FieldIncidentCountsCountTheDaysActivityReports()
        Dim activity As Integer = NewKey("ActivityType", "ActivityType", "Escort " & _mark)
        ' Three activity reports at 8, 10 and 23 give "= 3" below. Each report gets the reference
        ' mark-hour.
        For Each hour As Integer In New Integer() {8, 10, 23}
            SiteTests.Sql("INSERT INTO ActivityReport (fk_Report, ActivityTime, fk_ActivityType) VALUES (@r, @t, @a)",
                          "@r", NewReport(104, hour, _mark & "-" & hour), "@t", _day.AddHours(hour), "@a", activity)
        Next
        Dim rpt As New JalveZo.FieldIncidentCounts With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .USERTOGET = -1, .FK_Group = 1,
            .SESSIONID = "t", .STARTDATE = _day, .ENDDATE = _day, .GroupBy = "Activities", .SortBy = "Date", .Activities = "", .Locations = "",
            .ReportName = "Field Incident Counts", .IncludeDetails = True}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        Assert.Contains("Escort " & _mark & " = 3", pdf)
    End Sub

    ''' <summary>Field incident counts sorted by case number, without group sections: the rows print in reference order.</summary>
    <Fact>
    Public Sub FieldIncidentCountsSortedByCaseNumberPrintInReferenceOrder()
        ' Each row is hour, reference suffix and activity name. By time the order is Late, First,
        ' Middle, but by reference (a, b, c) it is First, Middle, Late. Only a case-number sort
        ' passes the checks.
        For Each row As String() In New String()() {New String() {"8", "c", "Late"}, New String() {"10", "a", "First"}, New String() {"23", "b", "Middle"}}
            SiteTests.Sql("INSERT INTO ActivityReport (fk_Report, ActivityTime, fk_ActivityType) VALUES (@r, @t, @a)",
                          "@r", NewReport(104, CInt(row(0)), _mark & "-" & row(1)), "@t", _day.AddHours(CInt(row(0))),
                          "@a", NewKey("ActivityType", "ActivityType", row(2) & " " & _mark))
        Next
        Dim rpt As New JalveZo.FieldIncidentCounts With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .USERTOGET = -1, .FK_Group = 1,
            .SESSIONID = "t", .STARTDATE = _day, .ENDDATE = _day, .GroupBy = "Locations", .SortBy = "CaseNumber", .Activities = "", .Locations = "",
            .NoGroupGrouping = True, .ReportName = "Field Incident Counts", .IncludeDetails = True}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        ' InRange(x, 0, y) requires x to be found (not -1) and to come no later than y, so First
        ' must print before Middle.
        Assert.InRange(pdf.IndexOf("First " & _mark), 0, pdf.IndexOf("Middle " & _mark))
        Assert.InRange(pdf.IndexOf("Middle " & _mark), 0, pdf.IndexOf("Late " & _mark))
    End Sub

    ''' <summary>Field incident counts by time of day: each activity's header charts its reports by hour.</summary>
    <Fact>
    Public Sub FieldIncidentCountsByTimeOfDayChartsTheActivityByHour()
        Dim activity As Integer = NewKey("ActivityType", "ActivityType", "Patrol " & _mark)
        ' Two reports at 13:00 and one at 20:00. The random suffix keeps the two 13:00 references
        ' distinct.
        For Each hour As Integer In New Integer() {13, 13, 20}
            SiteTests.Sql("INSERT INTO ActivityReport (fk_Report, ActivityTime, fk_ActivityType) VALUES (@r, @t, @a)",
                          "@r", NewReport(104, hour, _mark & "-" & hour & "-" & Guid.NewGuid().ToString("N").Substring(0, 4)), "@t", _day.AddHours(hour), "@a", activity)
        Next
        ' The Activities filter is given the new type's key as text, so only this test's reports
        ' are charted.
        Dim rpt As New JalveZo.FieldIncidentCountsByTimeofDay With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .USERTOGET = -1, .FK_Group = 1,
            .SESSIONID = "t", .STARTDATE = _day, .ENDDATE = _day, .SortBy = "Date", .Activities = activity.ToString, .Locations = "",
            .NoUserGrouping = True, .ReportName = "Field Incident Counts By Time of Day", .IncludeDetails = True, .ChartType = JalveZo.ReportChartType.bar}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        ' The hour buckets print as hhmm, so the two 13:00 reports show as "1300 = 2".
        Assert.Contains("1300 = 2", pdf)
        Assert.Contains("2000 = 1", pdf)
    End Sub

    ''' <summary>Incident counts by day of week: the incidents of the day's case reports, on the day's weekday; the Crystal
    ''' damage report lists them with their damage.</summary>
    <Fact>
    Public Sub IncidentCountsByDayOfWeekCountTheCaseReportsIncidents()
        ' NewKey on h_IncidentType reads back pk_IncidentType.
        Dim incident As Integer = NewKey("h_IncidentType", "IncidentType", "Vandalism " & _mark)
        Dim report As String = NewReport(103, 14, _mark)
        ' The case report occurs and is reported at 14:00 on the day, inside the report's range.
        SiteTests.Sql("INSERT INTO CaseReport (fk_Report, OccurredAfter, DateReported) VALUES (@r, @d, @d)", "@r", report, "@d", _day.AddHours(14))
        SiteTests.Sql("INSERT INTO ReportIncident (fk_Report, fk_IncidentType, IsAttempted) VALUES (@r, @i, 0)", "@r", report, "@i", incident)
        Dim rpt As New JalveZo.IncidentCountsByDayofWeek With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .USERTOGET = -1, .FK_Group = 1,
            .SESSIONID = "t", .STARTDATE = _day, .ENDDATE = _day, .Incidents = "", .Locations = "", .ReportName = "Incident Counts", .IncludeDetails = True}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        Assert.Contains("Vandalism " & _mark, pdf)
        ' The weekday label is the enum name of the day's DayOfWeek, with one incident.
        Assert.Contains(_day.DayOfWeek.ToString() & " = 1", pdf)

        ' The typed Crystal damage report (created by no page) runs its procedure once logged on.
        SiteTests.Sql("INSERT INTO DamageInfoReport (fk_Report, DamagedItems, EstDamageAmount) VALUES (@r, 'Lobby window', 400)", "@r", report)
        Dim crystal As New JalveZo.Incident_Counts_Damage_Reported
        ' The typed report's procedure parameters are set to the same day, group and user as the
        ' statistics run above.
        For Each p As KeyValuePair(Of String, Object) In New Dictionary(Of String, Object) From {{"@fk_UserToGet", -1}, {"@StartDate", _day}, {"@EndDate", _day},
                                                                                                 {"@fk_User", 1}, {"@fk_Group", 1}, {"@Locations", ""}}
            crystal.SetParameterValue(p.Key, p.Value)
        Next
        ' The report's tables carry their own logon information. Applying new information to each
        ' table points it at the test database before the export runs the procedure.
        For Each t As CrystalDecisions.CrystalReports.Engine.Table In crystal.Database.Tables
            Dim logon As CrystalDecisions.Shared.TableLogOnInfo = t.LogOnInfo
            logon.ConnectionInfo = New CrystalDecisions.Shared.ConnectionInfo With {.ServerName = "127.0.0.1", .DatabaseName = "zenmerel", .UserID = "sa", .Password = "Zen_Sa_2026"}
            t.ApplyLogOnInfo(logon)
        Next
        Dim stream As Stream = crystal.ExportToStream(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat)
        ' The exported stream is read with the same single-byte decoding as Pdf, so its text can
        ' be searched.
        pdf = New StreamReader(stream, System.Text.Encoding.GetEncoding(28591)).ReadToEnd()
        Assert.Contains("Vandalism " & _mark, pdf)
        Assert.Contains("Lobby window", pdf)
    End Sub

    ''' <summary>Incident counts by day of week without officer grouping: the incidents print in week-day order.</summary>
    <Fact>
    Public Sub IncidentCountsByDayOfWeekWithoutOfficersPrintsInWeekDayOrder()
        Dim incident As Integer = NewKey("h_IncidentType", "IncidentType", "Trespass " & _mark)
        ' Days to add to reach the next Saturday, counting the day itself: (6 - day + 7) Mod 7. A
        ' Wednesday (3) gives 3, and a Saturday (6) gives 0.
        Dim saturday As Date = _day.AddDays((6 - CInt(_day.DayOfWeek) + 7) Mod 7)
        For Each day As Date In New Date() {saturday, saturday.AddDays(1)}
            ' The reference ends in the weekday name, so its print position shows which day it
            ' belongs to.
            Dim report As String = NewReport(103, 0, _mark & "-" & day.DayOfWeek.ToString())
            ' NewReport stamps the test's day, so this moves the record to the loop's Saturday or
            ' Sunday at 9:00.
            SiteTests.Sql("UPDATE Report SET RecordDate = @d WHERE pk_Report = @r", "@r", report, "@d", day.AddHours(9))
            SiteTests.Sql("INSERT INTO CaseReport (fk_Report, OccurredAfter, DateReported) VALUES (@r, @d, @d)", "@r", report, "@d", day.AddHours(9))
            SiteTests.Sql("INSERT INTO ReportIncident (fk_Report, fk_IncidentType, IsAttempted) VALUES (@r, @i, 0)", "@r", report, "@i", incident)
        Next
        Dim rpt As New JalveZo.IncidentCountsByDayofWeek With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .USERTOGET = -1, .FK_Group = 1,
            .SESSIONID = "t", .STARTDATE = saturday, .ENDDATE = saturday.AddDays(1), .Incidents = "", .Locations = "",
            .NoUserGrouping = True, .ReportName = "Incident Counts", .IncludeDetails = True}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        ' Saturday comes first by date, but the assertion expects the Sunday row to print before
        ' it, in week-day order.
        Assert.InRange(pdf.IndexOf(_mark & "-Sunday"), 0, pdf.IndexOf(_mark & "-Saturday"))
    End Sub

    ''' <summary>ORIO counts: the day's reports by type, under their group and officer.</summary>
    <Fact>
    Public Sub OrioCountsListTheDaysReportsByType()
        ' Two case reports on the day. Their keys are not needed, because the assertions only look
        ' for group and type labels.
        NewReport(103, 9, _mark & "-a")
        NewReport(103, 11, _mark & "-b")
        ' USERTOGET is 1 here, where the other statistics tests pass -1.
        Dim rpt As New JalveZo.OrioCounts With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .USERTOGET = 1, .FK_Group = 1,
            .SESSIONID = "t", .STARTDATE = _day, .ENDDATE = _day}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        ' The test expects group 1 to print as "Administration" and type 103 as "Case Report".
        Assert.Contains("Administration", pdf)
        Assert.Contains("Case Report", pdf)
    End Sub

    ''' <summary>Group activity summary: the group's daily events counted by activity.</summary>
    <Fact>
    Public Sub GroupActivitySummaryCountsTheGroupsActivities()
        Dim activity As Integer = NewKey("ActivityType", "ActivityType", "Lockup " & _mark)
        For Each hour As Integer In New Integer() {1, 2, 3}
            ' Three events with no end time, still counted by activity.
            SiteTests.Sql("INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, fk_ActivityType, EventStart, Note) VALUES (1, 1, 1, @a, @s, 'x')",
                          "@a", activity, "@s", _day.AddHours(hour))
        Next
        ' GROUPTOGET 1 with IsAllGroups False limits the summary to the admin's group.
        Dim rpt As New JalveZo.groupactivityUberReport With {.CONNECTIONSTRING = ConnectionString, .FK_USER = 1, .GROUPTOGET = 1,
            .SESSIONID = "t", .STARTDATE = _day, .ENDDATE = _day, .IsAllGroups = False}
        Dim pdf As String = ReportPrintTests.Pdf(rpt)
        Assert.Contains("Lockup " & _mark, pdf)
    End Sub

    ''' <summary>The property release letter (PropertyReleaseLetter's Print): the item, how it is released and its note.</summary>
    <Fact>
    Public Sub PropertyReleaseLetterPrintsTheItem()
        Dim report As String = NewReport(103, 12, _mark)
        ' Uses the lowest existing disposition. Its label is read back from the same row at the
        ' end, so no label is written into the test.
        Dim disposition As Object = SiteTests.Sql("SELECT MIN(pk_Disposition) FROM Disposition")
        SiteTests.Sql("INSERT INTO Property (fk_Report, fk_User, Description, Note, fk_Disposition, IsPropertyOnHand) VALUES (@r, 1, @d, 'Blue strap', @p, 1)",
                      "@r", report, "@d", "Wristwatch " & _mark, "@p", disposition)
        ' The new report holds exactly one property, so the scalar is that item's key.
        Dim id As Object = SiteTests.Sql("SELECT pk_Property FROM Property WHERE fk_Report = @r", "@r", report)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "PropertyReleaseLetter.aspx?propertyid=" & id.ToString
        Dim form As String = b.Get(page)
        ' The fetched form goes to Post together with the radio choice "False" and the Print
        ' button.
        Dim printed As String = b.Post(page, form, New Specialized.NameValueCollection From {{"RadioButtonList1", "False"}, {"btnPrint", "Print"}})
        Assert.Contains("Wristwatch " & _mark, printed)
        Assert.Contains("Blue strap", printed)
        Assert.Contains(CStr(SiteTests.Sql("SELECT Disposition FROM Disposition WHERE pk_Disposition = @p", "@p", disposition)), printed)
    End Sub

    ''' <summary>
    ''' Training: TrainingReportPrint prints a person's training of the dates; TrainingReporting's print opens the expired
    ''' training (Training_Expired_Report.rpt, which the first commit lacks) in the Crystal viewer as a PDF.
    ''' </summary>
    <Fact>
    Public Sub TrainingPrintsListThePersonsTraining()
        SiteTests.Sql("INSERT INTO Person (FirstName, LastName) VALUES ('Ada', @n)", "@n", _mark)
        ' The mark is unique to this test, so it selects exactly the person just inserted.
        Dim person As Object = SiteTests.Sql("SELECT pk_Person FROM Person WHERE LastName = @n", "@n", _mark)
        Dim type As Integer = NewKey("TrainingType", "TrainingType", "First aid " & _mark)
        ' The training date falls inside the sdate to edate range requested below, and it expires
        ' one year later.
        SiteTests.Sql("INSERT INTO PersonTraining (fk_Person, fk_TrainingType, fk_Group, TrainingDate, ExpirationDate) VALUES (@p, @t, 1, '2024-03-05', '2025-03-05')",
                      "@p", person, "@t", type)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim record As String = b.Get("TrainingReportPrint.aspx?sdate=3/1/2024&edate=3/31/2024&trainingtype=-1&personid=" & person.ToString)
        ' The person prints as "Last, First".
        Assert.Contains(_mark & ", Ada", record)
        Assert.Contains("First aid " & _mark, record)

        Dim page As String = "Reporting/TrainingReporting.aspx"
        Dim form As String = b.Get(page)
        ' The button post prepares the report in the session. The viewer below is fetched
        ' afterwards with the same cookies.
        b.Post(page, form, New Specialized.NameValueCollection From {{"ctl00$ContentMain$Button1", "Button1"}})
        Dim pdf As String = System.Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteTests.SiteUrl & "Reporting/CrystalreportViewer.aspx"))
        Assert.StartsWith("%PDF", pdf)
        ' The report's name is expected in the PDF text, which shows which report the viewer
        ' rendered.
        Assert.Contains("Training_Expired_Report", pdf)
        Assert.Contains("First aid " & _mark, pdf)
    End Sub

    ''' <summary>PrintIntermediatePage (a property item's tracking, the group's inventory): the item and its check-out, shown as PDF by the Crystal viewer.</summary>
    <Fact>
    Public Sub PropertyTrackingPrintsTheItemsCheckOuts()
        ' Two items go on one report, but only the laptop gets a check-out, so the inventory
        ' options below can tell them apart.
        Dim report As String = NewReport(103, 12, _mark)
        SiteTests.Sql("INSERT INTO Property (fk_Report, fk_User, Description, IsPropertyOnHand) VALUES (@r, 1, @d, 1)", "@r", report, "@d", "Laptop " & _mark)
        Dim id As Object = SiteTests.Sql("SELECT pk_Property FROM Property WHERE fk_Report = @r", "@r", report)
        SiteTests.Sql("INSERT INTO Property (fk_Report, fk_User, Description, IsPropertyOnHand) VALUES (@r, 1, @d, 1)", "@r", report, "@d", "Radio " & _mark)
        ' Checked out on the test's day, and sent to the crime lab.
        SiteTests.Sql("INSERT INTO PropertyCheckInOut (fk_PropertyId, CheckOutDate, CheckOutOfficer, WhereBeingBrought) VALUES (@p, @d, 1, 'Crime lab')",
                      "@p", id, "@d", _day)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim pdf As String = System.Text.Encoding.GetEncoding(28591).GetString(
            b.DownloadData(SiteTests.SiteUrl & "Modules/PropertyOnHand/PrintIntermediatePage.aspx?pkid=" & id.ToString & "&reportid=" & report))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Laptop " & _mark, pdf)
        Assert.Contains("Crime lab", pdf)

        ' The group's inventory: the checked-out item is in the difference, not among the items in custody.
        Dim print As Func(Of String, String) = Function(query) System.Text.Encoding.GetEncoding(28591).GetString(
            b.DownloadData(SiteTests.SiteUrl & "Modules/PropertyOnHand/PrintIntermediatePage.aspx?pk_Group=1&" & query))
        Assert.Contains("Laptop " & _mark, print("InventoryReportOption=1"))
        Dim scanned As String = print("InventoryReportOption=2&OrderBy=Location")
        Assert.Contains("Radio " & _mark, scanned)
        Assert.DoesNotContain("Laptop " & _mark, scanned)
    End Sub

    ''' <summary>PrintOLRComplaints: the online complaint of the number and module type, as a PDF.</summary>
    <Fact>
    Public Sub OnlineComplaintPrintsAsPdf()
        ' The request below must pass m=2 and cn set to the mark so that it finds this row.
        SiteTests.Sql("INSERT INTO OLRComplaint (ComplaintNumber, ModuleType, fk_Group, ComplainantName, Complaint) VALUES (@n, 2, 1, 'Lee Park', 'Bike stolen from rack')",
                      "@n", _mark)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim pdf As String = System.Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteTests.SiteUrl & "PrintOLRComplaints.aspx?m=2&GroupId=1&cn=" & _mark))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Online_Reporting_Main", pdf)
        Assert.Contains("Lee Park", pdf)
        Assert.Contains("Bike stolen from rack", pdf)
    End Sub

    ''' <summary>ReportContactPrint's Print: the ticked contact of the report, with the force used on it, in the Crystal viewer.</summary>
    <Fact>
    Public Sub ReportContactPrintPrintsTheTickedContact()
        Dim report As String = NewReport(103, 12, _mark)
        For Each name As String In New String() {"Ticked", "Unticked"}
            SiteTests.Sql("INSERT INTO Entity (fk_Report, FirstName, LastName) VALUES (@r, @f, @l)", "@r", report, "@f", name, "@l", _mark)
        Next
        ' INSERT ... SELECT adds a force row only for the contact named Ticked.
        SiteTests.Sql("INSERT INTO EntityOffenderForceUsedByOfficer (fk_Entity, fk_Force, fk_User) SELECT pk_Entity, 3, 1 FROM Entity WHERE fk_Report = @r AND FirstName = 'Ticked'", "@r", report)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "Reporting/ReportContactPrint.aspx?reportid=" & report
        Dim form As String = b.Get(page)
        ' Finds the checkbox name ending in "chk" whose table row reaches "Ticked". The (?!</tr>)
        ' guard keeps the match inside one row, and Singleline lets it cross line breaks.
        ' "Unticked" has a lowercase t, so it cannot match.
        Dim row As String = Text.RegularExpressions.Regex.Match(form, "name=""([^""]*chk)""[^>]*>(?:(?!</tr>).)*Ticked", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
        Assert.NotEqual("", row)
        ' Only that checkbox is posted as "on", together with Print.
        b.Post(page, form, New Specialized.NameValueCollection From {{row, "on"}, {"btnPrint", "Print"}})
        Dim pdf As String = System.Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteTests.SiteUrl & "Reporting/CrystalreportViewer.aspx"))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("UseOfForceReport", pdf)
        Assert.Contains("Ticked " & _mark, pdf)
        Assert.DoesNotContain("Unticked", pdf)
    End Sub

    ''' <summary>ReportContactPrint's All box, clicked in headless Chromium with every contact row unticked, ticks them all and stays ticked.</summary>
    <Fact>
    Public Sub ReportContactPrintAllBoxTicksEveryRow()
        Dim report As String = NewReport(103, 12, _mark)
        For Each name As String In New String() {"Ann", "Bob"}
            SiteTests.Sql("INSERT INTO Entity (fk_Report, FirstName, LastName) VALUES (@r, @f, @l)", "@r", report, "@f", name, "@l", _mark)
        Next
        ' This browser, unlike SiteTests.Browser, can run a page in headless Chromium. It logs on
        ' with its own Logon.
        Dim b As New CleryInvestigationTests.Browser
        b.Logon()
        ' On load the script unticks every grid checkbox, clicks the All box, then writes the
        ' count of checked rows and the All box state into the title.
        Dim dom As String = b.RunInChromium("Reporting/ReportContactPrint.aspx?reportid=" & report,
            "addEventListener('load', function () { var rows = document.querySelectorAll('#gvSupplements input[type=checkbox]'), n = 0;" &
            "for (var r of rows) r.checked = false; document.getElementById('chkAll').click();" &
            "for (var r of rows) if (r.checked) n++; document.title = 'ticked|' + n + '|' + document.getElementById('chkAll').checked; });")
        ' Two rows checked and the All box still checked.
        Assert.Contains("<title>ticked|2|true</title>", dom)
    End Sub

    ''' <summary>PersonalProperty's Print: the personal property kept for the chosen contact (Jail_Personal_Property.rpt) as PDF.</summary>
    <Fact>
    Public Sub PersonalPropertyPrintsTheContactsProperty()
        Dim report As String = NewReport(103, 12, _mark)
        SiteTests.Sql("INSERT INTO Entity (fk_Report, fk_EntityType, FirstName, LastName) VALUES (@r, 100, 'Al', @l)", "@r", report, "@l", _mark)
        ' The report holds one contact, so this is its key. It is posted as the dropdown choice.
        Dim contact As String = SiteTests.Sql("SELECT pk_Entity FROM Entity WHERE fk_Report = @r", "@r", report).ToString
        SiteTests.Sql("INSERT INTO ArrestPersonalProperty (fk_ReportID, fk_MasterName, PropertyItem, Description, Quantity) VALUES (@r, @e, 'Wallet', 'Brown leather', 1)",
                      "@r", report, "@e", contact)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "Reporting/PersonalProperty.aspx?groupid=1&reportid=" & report
        ' The naming prefix that the master page gives the form controls.
        Const P As String = "ctl00$ContentPlaceHolder1$"
        ' The first post selects the contact and returns the refreshed form. The second sends that
        ' form with the same contact and the Print button.
        Dim form As String = b.Post(page, b.Get(page), New Specialized.NameValueCollection From {{P & "ddContact$Item", contact}})
        b.Post(page, form, New Specialized.NameValueCollection From {{P & "ddContact$Item", contact}, {P & "btnPrint", "Print"}})
        ' The viewer is fetched in the same session after the print post.
        Dim pdf As String = System.Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteTests.SiteUrl & "Reporting/CrystalreportViewer.aspx"))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Jail_Personal_Property", pdf)
        Assert.Contains("Al " & _mark, pdf)
        Assert.Contains("Brown leather", pdf)
    End Sub

End Class
