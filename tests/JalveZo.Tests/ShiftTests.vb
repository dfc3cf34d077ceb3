Imports System.Text.RegularExpressions
Imports Browser = JalveZo.Tests.SiteTests.Browser

''' <summary>
''' Drives the running site's shift, daily event and schedule pages as a browser does (see SiteTests).
''' </summary>
Public Class ShiftTests

    ''' <summary>
    ''' Turns alternating name, value arguments into the collection that Browser.Post sends, so
    ''' Values("a", "1", "b", "2") gives a=1 and b=2. The argument count must be even: with an odd
    ''' count, the last i + 1 is past the end and the call throws. A name given twice is not sent as
    ''' two fields, because WebClient.UploadValues joins its values into one comma-separated value.
    ''' </summary>
    Private Shared Function Values(ByVal ParamArray nameValues() As String) As Specialized.NameValueCollection
        Dim v As New Specialized.NameValueCollection
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            v.Add(nameValues(i), nameValues(i + 1))
        Next
        Return v
    End Function

    ''' <summary>
    ''' The time pickers join their date boxes, so the group shift is saved with its start and end, and opens again
    ''' with them; Check Spelling names the narrative's box.
    ''' </summary>
    <Fact>
    Public Sub GroupShiftIsSavedWithItsTimesAndOpensAgain()
        ' The Ticks suffix makes the narrative unique to this run, so the later lookup by
        ' Narrative finds only this run's row even when earlier runs left rows behind.
        Dim narrative As String = "Quiet shift " & Date.Now.Ticks
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "Modules/EventShift/ShiftInformationGroup.aspx?windowed=0&groupid=1"
        Dim form As String = b.Get(page)
        ' The spell checker's launcher must carry the narrative box's rendered client id. The
        ' &#39; sequences are the HTML-encoded apostrophes as the page emits them.
        Assert.Contains("RapidSpellWebLauncher_Open(&#39;/spell_checker.aspx&#39;, &#39;ctl00_ContentMain_tbNarrative_Textbox1&#39;)", form)
        Assert.Contains("id=""ctl00_ContentMain_tbNarrative_Textbox1""", form)
        ' __EVENTTARGET and __EVENTARGUMENT imitate the toolbar's Save postback, and Post adds the
        ' page's hidden fields that are not given here. Start and end each go in as a separate
        ' date box and time box, which the page must join.
        Dim saved As String = b.Post(page, form, Values("__EVENTTARGET", "ctl00$ContentMain$ModuleToolBar1", "__EVENTARGUMENT", "Save",
                                  "ctl00$ContentMain$dateShiftStartTime$DateTextBox", "3/14/2025", "ctl00$ContentMain$timeShiftStartTime$TimeBox", "7:15 AM",
                                  "ctl00$ContentMain$dateShiftEndTime$DateTextBox", "3/14/2025", "ctl00$ContentMain$timeShiftEndTime$TimeBox", "3:45 PM",
                                  "ctl00$ContentMain$tbNarrative$Textbox1", narrative))
        ' A successful save redirects to the Dashboard. When the save fails, the page text
        ' returned by the post becomes the assertion message.
        Assert.True(String.Equals(b.LastUrl.AbsolutePath, "/Dashboard.aspx", StringComparison.OrdinalIgnoreCase), saved)
        Dim id As Object = SiteTests.Sql("SELECT pk_GroupShiftInformation FROM GroupShiftInformation WHERE Narrative = @n", "@n", narrative)
        ' %H is the 24-hour hour, so the typed 7:15 AM must read 07:15 and 3:45 PM must read
        ' 15:45.
        Assert.Equal("2025-03-14 07:15 2025-03-14 15:45", SiteTests.Sql("SELECT CONCAT(DATE_FORMAT(ShiftStart, '%Y-%m-%d %H:%i'), ' ', DATE_FORMAT(ShiftEnd, '%Y-%m-%d %H:%i')) FROM GroupShiftInformation WHERE pk_GroupShiftInformation = @id", "@id", id))

        ' Adding &id= to the same page loads the stored row. Its boxes must show the values in the
        ' form they were typed: 3/14/2025 and 3:45 PM.
        Dim again As String = b.Get(page & "&id=" & id.ToString)
        Assert.Contains(narrative, again)
        Assert.Contains("value=""3/14/2025""", again)
        Assert.Contains("value=""3:45 PM""", again)
    End Sub

    ''' <summary>Delete on a group shift opened from the menu (not windowed) removes it and leaves for the Dashboard.</summary>
    <Fact>
    Public Sub GroupShiftDeleteLeavesForTheDashboard()
        Dim narrative As String = "Deleted shift " & Date.Now.Ticks
        ' The row is written straight to the database, so this test depends only on Delete and not
        ' on Save.
        SiteTests.Sql("INSERT INTO GroupShiftInformation (fk_Group, fk_User, ShiftStart, Narrative) VALUES (1, 1, NOW(), @n)", "@n", narrative)
        Dim id As Object = SiteTests.Sql("SELECT pk_GroupShiftInformation FROM GroupShiftInformation WHERE Narrative = @n", "@n", narrative)
        Dim b As New Browser
        b.Logon("admin", "admin")
        ' windowed=false is the opening from the menu, the case this test expects to end on the
        ' Dashboard.
        Dim page As String = "Modules/EventShift/ShiftInformationGroup.aspx?windowed=false&groupid=1&id=" & id.ToString
        ' The GET's HTML provides the hidden fields that the Delete postback carries.
        Dim done As String = b.Post(page, b.Get(page), Values("__EVENTTARGET", "ctl00$ContentMain$ModuleToolBar1", "__EVENTARGUMENT", "Delete"))
        Assert.True(String.Equals(b.LastUrl.AbsolutePath, "/Dashboard.aspx", StringComparison.OrdinalIgnoreCase), done)
        ' ExecuteScalar returns Nothing when the query yields no row, so Nothing here means the
        ' row is gone.
        Assert.Null(SiteTests.Sql("SELECT pk_GroupShiftInformation FROM GroupShiftInformation WHERE Narrative = @n", "@n", narrative))
    End Sub

    ''' <summary>
    ''' UserDailyEventBrowse lists the user's daily events of its date range (the next 90 days at first) and no others:
    ''' the quick date range's StartDate/EndDate follow the logon's DateFormatOverride.
    ''' </summary>
    <Fact>
    Public Sub DailyEventBrowseListsOnlyTheEventsInTheDateRange()
        Dim mark As String = "Patrol " & Date.Now.Ticks
        ' One event 10 days ahead falls inside the default 90-day range, and one 200 days ahead
        ' falls outside it. Both are at 9:00, and each note ends with its day count, such as "
        ' +10".
        For Each days As Integer In New Integer() {10, 200}
            SiteTests.Sql("INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, EventStart, Note) VALUES (1, 1, 1, @start, @note)",
                          "@start", Date.Today.AddDays(days).AddHours(9), "@note", mark & " +" & days)
        Next
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = b.Get("Modules/EventShift/UserDailyEventBrowse.aspx")
        Assert.Contains(mark & " +10", page)
        Assert.DoesNotContain(mark & " +200", page)
    End Sub

    ''' <summary>A browse of one day (start and end the same date) lists that day's events and not the next day's.</summary>
    <Fact>
    Public Sub DailyEventBrowseOfOneDayListsOnlyThatDay()
        ' Each note starts with this mark, so only this run's events are counted even when older
        ' rows remain.
        Dim mark As String = "Rounds " & Date.Now.Ticks
        ' The test uses a day a month ahead and the day after it, each with an event at 9:00.
        Dim day As Date = Date.Today.AddDays(30)
        For Each days As Integer In New Integer() {0, 1}
            SiteTests.Sql("INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, EventStart, Note) VALUES (1, 1, 1, @start, @note)",
                          "@start", day.AddDays(days).AddHours(9), "@note", mark & " +" & days)
        Next
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "Modules/EventShift/UserDailyEventBrowse.aspx"
        ' The invariant culture keeps the date in M/d/yyyy form whatever culture the test machine
        ' uses.
        Dim shown As String = day.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' Start and end are the same date. The range must still take in that day's 9:00 event, but
        ' not the 9:00 event of the following day.
        Dim listed As String = b.Post(page, b.Get(page), Values("ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_start", shown,
                                                               "ctl00$ContentMain$qdDateSelection$qdDateSelection_QuickDateTimeRange_end", shown,
                                                               "ctl00$ContentMain$rdoList", "Myself", "ctl00$ContentMain$btnBrowse", "Browse"))
        Assert.Contains(mark & " +0", listed)
        Assert.DoesNotContain(mark & " +1", listed)
    End Sub

    ''' <summary>Posts back a form whose fields may repeat (a multiple-choice list), with its hidden fields.</summary>
    Private Shared Function PostPairs(ByVal b As Browser, ByVal page As String, ByVal html As String, ByVal ParamArray nameValues() As String) As String
        ' The body is built by hand because UploadValues would join a repeated name into one
        ' comma-separated value. Here each pair becomes its own name=value, so a list field can be
        ' sent once per chosen item.
        Dim body As New Text.StringBuilder
        ' This uses the same hidden-field pattern as Browser.Post. It matches only inputs whose
        ' attributes come in the order type, name, id, value. Each value is HTML-decoded from the
        ' page, then URL-encoded for the body.
        For Each m As Match In Regex.Matches(html, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            body.Append(Net.WebUtility.UrlEncode(m.Groups(1).Value) & "=" & Net.WebUtility.UrlEncode(Net.WebUtility.HtmlDecode(m.Groups(2).Value)) & "&")
        Next
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            ' Every pair, hidden or given, ends with &, so the body ends with a trailing &.
            body.Append(Net.WebUtility.UrlEncode(nameValues(i)) & "=" & Net.WebUtility.UrlEncode(nameValues(i + 1)) & "&")
        Next
        ' UploadString sends raw text, so this header is what makes the server read the body as
        ' form fields.
        b.Headers(Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
        Return b.UploadString(SiteTests.SiteUrl & page, body.ToString())
    End Function

    ''' <summary>
    ''' ShowReportsOptions' Print (several officers, the monthly report's dates) runs the daily event log for them and
    ''' opens it through OpenReport; BlankReport serves that run report from the session.
    ''' </summary>
    <Fact>
    Public Sub ShowReportsOptionsPrintsTheChosenOfficersDailyEventLog()
        Dim mark As String = "Lockup " & Date.Now.Ticks
        ' This creates a user whose name carries the last eight digits of the ticks. The second
        ' statement returns the new id as the first value.
        Dim officer As Object = SiteTests.Sql("INSERT INTO `User` (`User`, Password) VALUES (@name, 1); SELECT LAST_INSERT_ID();", "@name", "of" & Date.Now.Ticks Mod 100000000)
        ' Membership in group 1 is what lets this user be picked in the group's officer list.
        SiteTests.Sql("INSERT INTO GroupMember (fk_Group, fk_Member, IsGroup) VALUES (1, @id, 0)", "@id", officer)
        ' Three events are created: admin in April, the new officer in April, and admin in May.
        ' Only the first two fall within 4/1/2024 to 4/30/2024.
        For Each ev As String() In New String()() {New String() {"1", "2024-04-05 10:00", "admin April"}, New String() {officer.ToString, "2024-04-06 11:00", "officer April"},
                                                   New String() {"1", "2024-05-05 10:00", "admin May"}}
            ' @u fills both fk_User and fk_Officer, so each event belongs to the same person it is
            ' logged for.
            SiteTests.Sql("INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, EventStart, Note) VALUES (@u, @u, 1, @start, @note)",
                          "@u", CInt(ev(0)), "@start", ev(1), "@note", mark & " " & ev(2))
        Next
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "ShowReportsOptions.aspx?groupid=1"
        ' lstboxOfficerList is sent twice, once for admin (1) and once for the new officer. This
        ' is why the post goes through PostPairs.
        Dim done As String = PostPairs(b, page, b.Get(page), "rdlReportOptions", "2", "lstboxOfficerList", "1", "lstboxOfficerList", officer.ToString,
                                       "ddMonths", "4", "ddYears", "2024",
                                       "qdDateRangeForMonthlyReport$qdDateRangeForMonthlyReport_QuickDateTimeRange_start", "4/1/2024",
                                       "qdDateRangeForMonthlyReport$qdDateRangeForMonthlyReport_QuickDateTimeRange_end", "4/30/2024", "btnPrint", "Print")
        ' The chosen officers' ids reach OpenReport comma-joined in the order sent, for example
        ' '1,57'.
        Assert.Contains("OpenReport('1," & officer.ToString & "'", done)
        ' The run report lives in the session, so it must be fetched with the same Browser that
        ' printed it.
        Dim report As String = b.Get("BlankReport.aspx?fromPage=ShiftInformation.aspx")
        Assert.Contains(mark & " admin April", report)
        Assert.Contains(mark & " officer April", report)
        Assert.DoesNotContain(mark & " admin May", report)
    End Sub

    ''' <summary>
    ''' WeekSchedule shows the shifts of the chosen week (its calendar's AjaxRequest); the notes window of a row
    ''' (WeeklyViewNotesPopup) stores a note that the week then shows.
    ''' </summary>
    <Fact>
    Public Sub WeekScheduleShowsTheWeeksShiftsAndTakesANote()
        Dim shift As String = "Sw" & Date.Now.Ticks Mod 100000000
        Dim shiftId As Object = SiteTests.Sql("INSERT INTO Sch_Shift (shift_name, start_tm, end_tm, fk_groupid) VALUES (@n, '06:00', '14:00', 1); SELECT LAST_INSERT_ID();", "@n", shift)
        ' 3/9/2025 is a Sunday and 2025-03-12 is the Wednesday of that week, so this assignment
        ' belongs to the week asked for below.
        SiteTests.Sql("INSERT INTO Sch_OfficerDailyInfo (fk_officer_id, `date`, fk_groupid, fk_shift_id) VALUES (1, '2025-03-12', 1, @s)", "@s", shiftId)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "WeekSchedule.aspx?groupid=1"
        ' The week$$ argument, followed by a date, asks the ajax panel for the week containing
        ' that date.
        Dim week As String = b.Post(page, b.Get(page), Values("__EVENTTARGET", "RadAjaxPanel1", "__EVENTARGUMENT", "week$$3/9/2025"))
        Assert.Contains(shift & " 06:00-14:00", week)
        ' Singleline lets .*? cross line breaks, and being lazy it takes the first notes link
        ' after the row text. With no match, id is empty and the popup URL ends in id=.
        Dim id As String = Regex.Match(week, shift & " 06:00-14:00.*?WeeklyViewNotesPopup\.aspx\?id=(\d+)", RegexOptions.Singleline).Groups(1).Value
        Dim popup As String = "WeeklyViewNotesPopup.aspx?id=" & id
        b.Post(popup, b.Get(popup), Values("txtAddNotes$Textbox1", "Relieve at gate " & shift, "btnOk", "Ok"))
        ' Asking with 3/12/2025, a midweek day, must bring back the same week, now carrying the
        ' stored note.
        Assert.Contains("Relieve at gate " & shift, b.Post(page, b.Get(page), Values("__EVENTTARGET", "RadAjaxPanel1", "__EVENTARGUMENT", "week$$3/12/2025")))
    End Sub

    ''' <summary>WeekSchedule: choosing a week with no shifts after a week with shifts shows none of the earlier week's rows.</summary>
    <Fact>
    Public Sub WeekScheduleEmptiesForAWeekWithNoShifts()
        Dim shift As String = "Se" & Date.Now.Ticks Mod 100000000
        Dim shiftId As Object = SiteTests.Sql("INSERT INTO Sch_Shift (shift_name, start_tm, end_tm, fk_groupid) VALUES (@n, '07:00', '15:00', 1); SELECT LAST_INSERT_ID();", "@n", shift)
        ' 2025-05-14 is a Wednesday, so it lies in the week that 5/14/2025 selects.
        SiteTests.Sql("INSERT INTO Sch_OfficerDailyInfo (fk_officer_id, `date`, fk_groupid, fk_shift_id) VALUES (1, '2025-05-14', 1, @s)", "@s", shiftId)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "WeekSchedule.aspx?groupid=1"
        Dim week As String = b.Post(page, b.Get(page), Values("__EVENTTARGET", "RadAjaxPanel1", "__EVENTARGUMENT", "week$$5/14/2025"))
        Assert.Contains(shift & " 07:00-15:00", week)
        ' The post uses the shown week's HTML rather than a fresh GET, so the panel starts from
        ' the week with the shift. Moving to the week of 1/8/1975 must drop that row.
        Assert.DoesNotContain(shift, b.Post(page, week, Values("__EVENTTARGET", "RadAjaxPanel1", "__EVENTARGUMENT", "week$$1/8/1975")))
    End Sub

    ''' <summary>
    ''' MonthlyView's overtime calendar: the menu's AjaxRequest adds an overtime event (Sch_OTEvent) that the month
    ''' shows with its OTDetails link; choosing an officer shows that officer's shifts.
    ''' </summary>
    <Fact>
    Public Sub MonthlyViewAddsOvertimeEventsAndShowsTheOfficersShifts()
        Dim mark As String = "M" & Date.Now.Ticks Mod 100000000
        ' The night shift runs past midnight, from 22:00 to 06:00.
        Dim shiftId As Object = SiteTests.Sql("INSERT INTO Sch_Shift (shift_name, start_tm, end_tm, fk_groupid) VALUES (@n, '22:00', '06:00', 1); SELECT LAST_INSERT_ID();", "@n", mark & "night")
        SiteTests.Sql("INSERT INTO Sch_OfficerDailyInfo (fk_officer_id, `date`, fk_groupid, fk_shift_id) VALUES (1, '2025-04-09', 1, @s)", "@s", shiftId)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "MonthlyView.aspx?groupid=1&selectedsubmenutab=2"
        ' The argument is AddOT, the date and the event name, separated by single $ signs.
        Dim month As String = b.Post(page, b.Get(page), Values("__EVENTTARGET", "ctl00$ContentMain$RadAjaxPanel1", "__EVENTARGUMENT", "AddOT$4/22/2025$" & mark & " parade"))
        Dim ot As Object = SiteTests.Sql("SELECT pk_OTEventID FROM Sch_OTEvent WHERE OTEvent = @n AND StartTime = '2025-04-22' AND fk_groupid = 1", "@n", mark & " parade")
        Assert.NotNull(ot)
        ' In the HTML the link's & appears as &amp;, and the date's slashes are URL-encoded as
        ' %2f.
        Assert.Contains("OTDetails.aspx?OTEventID=" & ot.ToString & "&amp;SELECTEDDATE=4%2f22%2f2025&amp;groupid=1"">" & mark & " parade</a>", month)
        ' Before an officer is chosen, the month must not show that officer's shifts.
        Assert.DoesNotContain(mark & "night", month)
        ' The officer choice is posted from the month's own HTML, so the page keeps its state when
        ' switching to officer 1.
        Assert.Contains(mark & "night 22:00-06:00", b.Post(page, month, Values("ctl00$ContentMain$ddOfficer$Item", "1")))
    End Sub

    ''' <summary>MonthlyView's Officers tab: choosing an officer shows that officer's shifts and the group's overtime events of the month.</summary>
    <Fact>
    Public Sub MonthlyViewOfficersTabShowsTheOfficersShifts()
        Dim mark As String = "O" & Date.Now.Ticks Mod 100000000
        ' The 10th of the current month falls in the month the page opens on.
        Dim day As New Date(Date.Today.Year, Date.Today.Month, 10)
        Dim shiftId As Object = SiteTests.Sql("INSERT INTO Sch_Shift (shift_name, start_tm, end_tm, fk_groupid) VALUES (@n, '07:00', '15:00', 1); SELECT LAST_INSERT_ID();", "@n", mark & "day")
        SiteTests.Sql("INSERT INTO Sch_OfficerDailyInfo (fk_officer_id, `date`, fk_groupid, fk_shift_id) VALUES (1, @d, 1, @s)", "@d", day, "@s", shiftId)
        SiteTests.Sql("INSERT INTO Sch_OTEvent (fk_groupid, OTEvent, StartTime) VALUES (1, @n, @d)", "@n", mark & " game", "@d", day)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "MonthlyView.aspx?groupid=1"
        ' Only the officer field is posted, with no event target, and officer 1's month must come
        ' back.
        Dim month As String = b.Post(page, b.Get(page), Values("ctl00$ContentMain$ddlOfficer$Item", "1"))
        Assert.Contains(mark & "day 07:00-15:00", month)
        ' The " game</a>" ending checks that the overtime event appears as link text.
        Assert.Contains(mark & " game</a>", month)
        ' Opened without a group, as Page_Load allows (group 0), the page still lists the officers.
        Assert.Contains("ddlOfficer", b.Get("MonthlyView.aspx"))
    End Sub

    ''' <summary>OTDetails shows an overtime event; Request writes the officer's request and (an approver's) day.</summary>
    <Fact>
    Public Sub OvertimeRequestIsWritten()
        Dim name As String = "Game night " & Date.Now.Ticks
        ' The event asks for three officers from 18:00 to 23:00 on 3/15/2025, and the second
        ' statement returns its id.
        Dim ot As Object = SiteTests.Sql("INSERT INTO Sch_OTEvent (fk_groupid, OTEvent, StartTime, Endtime, NumberOfOfficers) VALUES (1, @n, '2025-03-15 18:00', '2025-03-15 23:00', 3); SELECT LAST_INSERT_ID();", "@n", name)
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "Modules/Scheduling/OTDetails.aspx?OTEventID=" & ot.ToString & "&SELECTEDDATE=3/15/2025&groupid=1"
        Dim details As String = b.Get(page)
        Assert.Contains(name, details)
        ' The page that comes back is not checked; the rows written are counted instead.
        b.Post(page, details, Values("btnRequest", "Request"))
        ' Exactly one request row is expected, so a single Request must not write two.
        Assert.Equal(1L, CLng(SiteTests.Sql("SELECT COUNT(*) FROM Sch_OfficerRequest WHERE fk_OTEventID = @ot AND fk_officer_id = 1 AND is_ot = 1", "@ot", ot)))
        ' The Request also writes a daily row on the event's date for this overtime event.
        Assert.Equal(1L, CLng(SiteTests.Sql("SELECT COUNT(*) FROM Sch_OfficerDailyInfo WHERE fk_OTEventID = @ot AND `date` = '2025-03-15'", "@ot", ot)))
    End Sub

    ''' <summary>UserDailyEventPrint (the browse page's Print) prints the user's daily events of the chosen dates.</summary>
    <Fact>
    Public Sub DailyEventPrintShowsTheEventsOfTheChosenDates()
        Dim mark As String = "Escort " & Date.Now.Ticks
        ' Both events use fixed 2024 dates, one in May and one in June, independent of today's
        ' date.
        SiteTests.Sql("INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, EventStart, Note) VALUES (1, 1, 1, '2024-05-10 08:30', @note)", "@note", mark & " in May")
        SiteTests.Sql("INSERT INTO UserDailyEvent (fk_User, fk_Officer, fk_Group, EventStart, Note) VALUES (1, 1, 1, '2024-06-20 08:30', @note)", "@note", mark & " in June")
        Dim b As New Browser
        b.Logon("admin", "admin")
        ' The browse page links to the print page by bare file name, which resolves inside
        ' Modules/EventShift.
        Assert.Contains("href=""UserDailyEventPrint.aspx""", b.Get("Modules/EventShift/UserDailyEventBrowse.aspx"))
        Dim page As String = "Modules/EventShift/UserDailyEventPrint.aspx"
        ' The range of 5/1/2024 to 5/31/2024 must take in the May event and leave out the June
        ' one.
        Dim printed As String = b.Post(page, b.Get(page), Values("rbl_dateselection", "range", "dtp_Fromdate$DateBox", "5/1/2024", "dtp_ToDate$DateBox", "5/31/2024",
                                                                 "rbl_GroupSelect", "all", "RadioButtonList1", "html", "btnPrint", "Print"))
        Assert.Contains(mark & " in May", printed)
        Assert.DoesNotContain(mark & " in June", printed)
    End Sub

End Class
