Imports System.Text.RegularExpressions
Imports Browser = JalveZo.Tests.EntityTests.Browser

''' <summary>
''' The report pages around the case report through the running site (SITE_URL), logged on as admin: the
''' supplements list, a warrant's report link, the client functions of the report menu, the notification rules'
''' tree and the property check-out dialog, task notes, a new investigation from frameleft and the expired
''' training report's custom range.
''' </summary>
Public Class ReportPagesTests

    Private Shared ReadOnly Mark As String = Guid.NewGuid().ToString("N").Substring(0, 6)

    ''' <summary>A case report of group 1 with that reference number; returns its id.</summary>
    Private Shared Function NewCaseReport(ByVal reference As String) As String
        Dim id As String = Guid.NewGuid().ToString()
        SiteTests.Sql("CALL ReportNew(1, @id, 103, 1, @r)", "@id", id, "@r", reference)
        Return id
    End Function

    ''' <summary>Opens the link of that text on the page (under Reporting/) and, where it is Report.aspx, the page of its frame.</summary>
    Private Shared Function OpenReportLink(ByVal b As Browser, ByVal page As String, ByVal text As String) As String
        Dim href As Match = Regex.Match(page, "href=""([^""]+)"">" & Regex.Escape(text) & "</a>")
        Assert.True(href.Success, text)
        Dim opened As String = b.Get("Reporting/" & Net.WebUtility.HtmlDecode(href.Groups(1).Value))
        Dim frame As Match = Regex.Match(opened, "<iframe[^>]* src=""([^""]+)""")
        If frame.Success Then opened = b.Get("Reporting/" & Net.WebUtility.HtmlDecode(frame.Groups(1).Value))
        Return opened
    End Function

    ''' <summary>A report that is a supplement to two reports lists both; a link opens the case report.</summary>
    <Fact>
    Public Sub SupplementToReportsListsBothReports()
        Dim report As String = NewCaseReport("S-" & Mark)
        For Each other As String In {"A-" & Mark, "B-" & Mark}
            SiteTests.Sql("INSERT INTO ReportSupplement (fk_Report, fk_SupplementTo) VALUES (@r, @s)", "@r", report, "@s", NewCaseReport(other))
        Next
        Dim b As New Browser
        b.Logon()
        Dim page As String = b.Get("Reporting/SupplementToReports.aspx?reportid=" & report)
        Assert.Contains(">Case Report A-" & Mark & "</a>", page)
        Assert.Contains(">Case Report B-" & Mark & "</a>", page)
        Assert.Contains("value=""B-" & Mark & """", OpenReportLink(b, page, "Case Report B-" & Mark))
    End Sub

    ''' <summary>A warrant's report link opens the case report.</summary>
    <Fact>
    Public Sub WarrantReportLinkOpensTheCaseReport()
        Dim report As String = NewCaseReport("W-" & Mark)
        SiteTests.Sql("INSERT INTO Warrant (WarrantNumber) VALUES (@w)", "@w", "WN-" & Mark)
        Dim warrant As Object = SiteTests.Sql("SELECT pk_Warrant FROM Warrant WHERE WarrantNumber = @w", "@w", "WN-" & Mark)
        SiteTests.Sql("INSERT INTO WarrantReport (fk_Warrant, fk_Report) VALUES (@w, @r)", "@w", warrant, "@r", report)
        Dim b As New Browser
        b.Logon()
        Dim page As String = b.Get("Reporting/EntityWarrantReports.aspx?warrantid=" & warrant.ToString())
        Assert.Contains("value=""W-" & Mark & """", OpenReportLink(b, page, "Case Report W-" & Mark))
    End Sub

    ''' <summary>The report menu's items call CanNavigate (GetMainPageUrl for the main section), which the master loads:
    ''' the script maps an item's page to the page served under that name, and that page opens for the same report.</summary>
    <Fact>
    Public Sub ReportMenuItemOpensTheSectionOfTheReport()
        Dim report As String = NewCaseReport("M-" & Mark)
        Dim b As New Browser
        b.Logon()
        Dim page As String = b.Get("Reporting/CaseReportMain.aspx?reporttype=103&groupid=1&reportid=" & report)
        Dim script As Match = Regex.Match(page, "<script type=""text/javascript"" src=""/(Javascript/ReportMenu\.js)""></script>")
        Assert.True(script.Success)
        Assert.Contains("CanNavigate(GetMainPageUrl(),&#39;reporttype=103&#39;)", page)
        Assert.Contains("CanNavigate(&#39;Reporting/Entitysingle.htm&#39;,&#39;reporttype=103&amp;Id=0&amp;Type=100", page)
        Dim js As String = b.Get(script.Groups(1).Value)
        Assert.Contains("function CanNavigate(page, query)", js)
        Assert.Contains("function GetMainPageUrl()", js)
        Assert.Contains("'entitysingle': 'Reporting/EntitySingle.aspx'", js)
        ' The offline report master builds the same menu and loads the same script.
        Assert.Contains("src=""/Javascript/ReportMenu.js""", b.Get("ActivityReportMainOffline.aspx?groupid=1"))
        ' Where the item leads: the person section of the same report, and back to the report.
        Dim section As String = b.Get("Reporting/EntitySingle.aspx?reportid=" & report & "&groupid=1&reporttype=103&Id=0&Type=100&sm=rm_entity_newperson")
        Assert.DoesNotContain("An error occurred", section)
        Assert.Contains("EntitySingle.aspx?reportid=" & report & "&amp;groupid=1", section)
        Assert.Contains("value=""M-" & Mark & """", b.Get("Reporting/CaseReportMain.aspx?reportid=" & report & "&groupid=1&reporttype=103"))
    End Sub

    ''' <summary>A click in the incident tree fills hdnNodeValue (GetClientSelectedNodeValue, on the page); Add Incidents
    ''' then lists the incident and Save stores the rule with it.</summary>
    <Fact>
    Public Sub NotificationRuleIsSavedFromTheTree()
        Dim b As New Browser
        b.Logon()
        Dim url As String = "ReportNotificationSetup.aspx?groupid=1"
        Dim page As String = b.Get(url)
        Assert.Matches("function GetClientSelectedNodeValue\(node\) \{\s*document\.getElementById\('hdnNodeValue'\)\.value = node\.Value;", page)
        Dim node As Match = Regex.Match(page, "GetClientSelectedNodeValue\(\{Text:&#39;([^&]+)&#39;,Value:&#39;(\d+)&#39;")
        Assert.True(node.Success)
        page = b.Post(url, page, "hdnNodeValue", node.Groups(2).Value, "btnAddIncidents", "Add Incidents")
        Assert.Contains(node.Groups(1).Value, page)
        b.Post(url, page, "ddConditions", "0", "txtDays$Textbox1", "3", "ddNotificationType", "0", "txtEmails$Textbox1", Mark & "@example.org", "btnSave", "Save")
        Assert.Equal(CLng(1), CLng(SiteTests.Sql("SELECT COUNT(*) FROM IncidentSetup s JOIN IncidentSetupIncident i ON i.fk_IncidentSetup = s.pk_IncidentSetup " &
                                                 "WHERE s.Emails = @e AND i.fk_IncidentType = @t", "@e", Mark & "@example.org", "@t", CInt(node.Groups(2).Value))))
    End Sub

    ''' <summary>A property check-out's Save stores it and calls CloseDialogRefreshParent, which the page loads from Javascript/RadWindow.js;
    ''' its locations are the property location tree's items.</summary>
    <Fact>
    Public Sub PropertyCheckOutSaveClosesTheDialog()
        Dim report As String = NewCaseReport("P-" & Mark)
        SiteTests.Sql("INSERT INTO Property (fk_Report, fk_User, Description, IsPropertyOnHand) VALUES (@r, 1, @d, 1)", "@r", report, "@d", "Camera " & Mark)
        Dim pid As String = SiteTests.Sql("SELECT pk_Property FROM Property WHERE Description = @d", "@d", "Camera " & Mark).ToString()
        Dim b As New Browser
        b.Logon()
        Dim url As String = "PropertyCheckOutIn.aspx?mode=0&groupid=1&pid=" & pid
        Dim page As String = b.Get(url)
        Assert.Contains("<script type=""text/javascript"" src=""Javascript/RadWindow.js""></script>", page)
        Assert.Contains("function CloseDialogRefreshParent(", b.Get("Javascript/RadWindow.js"))
        ' The location list leaves out the location tree's hidden top node (item 1), which showed as a blank choice.
        Dim locations As String = Regex.Match(page, "name=""ddPropertyLocation\$Item""[\s\S]*?</select>").Value
        Assert.Contains(">Evidence Room<", locations)
        Assert.DoesNotContain("value=""1""", locations)
        page = b.Post(url, page, "dtChkOutDate$DateTextBox", "5/4/2026", "ddlChkOutOfficers$Item", "1", "txtWhereBeingBrought", "Lab " & Mark, "btnSave", "Save")
        Assert.Contains("CloseDialogRefreshParent(", page)
        Assert.Equal("Lab " & Mark, SiteTests.Sql("SELECT WhereBeingBrought FROM PropertyCheckInOut WHERE fk_PropertyId = @p", "@p", CInt(pid)))
    End Sub

    ''' <summary>A task note typed and saved is stored and shows when the notes open again.</summary>
    <Fact>
    Public Sub TaskNoteTypedIsSaved()
        SiteTests.Sql("INSERT INTO Task (fk_User, Task, Notes) VALUES (1, @t, 'Old notes')", "@t", "Task " & Mark)
        Dim url As String = "TaskNotes.aspx?isEdit=1&id=" & SiteTests.Sql("SELECT pk_Task FROM Task WHERE Task = @t", "@t", "Task " & Mark).ToString()
        Dim b As New Browser
        b.Logon()
        b.Post(url, b.Get(url), "ctl00$ContentMain$tbNotes$Textbox1", "Called back " & Mark, "ctl00$ContentMain$btnSave", "Save")
        Assert.Contains("Called back " & Mark, b.Get(url))
    End Sub

    ''' <summary>frameleft's New Investigation makes an investigation of the user's group, which the group's report lists.</summary>
    <Fact>
    Public Sub NewInvestigationFromFrameleftBelongsToTheGroup()
        Dim b As New Browser
        b.Logon()
        Dim link As Match = Regex.Match(b.Get("frameleft.aspx"), "href=""(Modules/Investigation/Investigation\.aspx[^""]*)""")
        Dim id As String = Regex.Match(b.Get(Net.WebUtility.HtmlDecode(link.Groups(1).Value)), "Investigation (\d+)").Groups(1).Value
        Assert.Equal(1, CInt(SiteTests.Sql("SELECT fk_Group FROM Investigation WHERE pk_Investigation = @i", "@i", CInt(id))))

        Dim reports As String = "Modules/Investigation/InvestigationReports.aspx?groupid=1"
        Dim page As String = b.Post(reports, b.Get(reports), "ctl00$ContentMain$rdbtnReports", "open", "ctl00$ContentMain$btnGetReport", "Get Report")
        Dim pdf As String = b.Get("ViewReport.aspx?" & Regex.Match(page, "ViewReport\.aspx\?([^']*)'").Groups(1).Value)
        Assert.Matches("admin \| " & id & " \| Lead", pdf)
    End Sub

    ''' <summary>TrainingReporting with a custom range prints only the training that expired in that range.</summary>
    <Fact>
    Public Sub TrainingReportingPrintsTheCustomRange()
        SiteTests.Sql("INSERT INTO Person (FirstName, LastName) VALUES ('Bo', @n)", "@n", "Trn" & Mark)
        Dim person As Object = SiteTests.Sql("SELECT pk_Person FROM Person WHERE LastName = @n", "@n", "Trn" & Mark)
        SiteTests.Sql("INSERT INTO TrainingType (TrainingType) VALUES (@t), (@u)", "@t", "CPR " & Mark, "@u", "Radio " & Mark)
        SiteTests.Sql("INSERT INTO PersonTraining (fk_Person, fk_TrainingType, fk_Group, TrainingDate, ExpirationDate) " &
                      "SELECT @p, pk_TrainingType, 1, '2024-01-01', IF(TrainingType = @t, '2025-03-05', '2025-06-10') FROM TrainingType WHERE TrainingType IN (@t, @u)",
                      "@p", person, "@t", "CPR " & Mark, "@u", "Radio " & Mark)
        Dim b As New Browser
        b.Logon()
        Dim url As String = "Reporting/TrainingReporting.aspx?groupid=1"
        Dim P As String = "ctl00$ContentMain$"
        Dim page As String = b.Post(url, b.Get(url), P & "DateChoice", "rdoCustomRange", "__EVENTTARGET", P & "rdoCustomRange")
        Assert.DoesNotContain("An error occurred", page)
        b.Post(url, page, P & "DateChoice", "rdoCustomRange", P & "qdrDateRange$qdrDateRange_QuickDateTimeRange_start", "3/1/2025",
               P & "qdrDateRange$qdrDateRange_QuickDateTimeRange_end", "3/31/2025", P & "Button1", "Button1")
        Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(b.DownloadData(SiteTests.SiteUrl & "Reporting/CrystalreportViewer.aspx"))
        Assert.Contains("CPR " & Mark, pdf)
        Assert.DoesNotContain("Radio " & Mark, pdf)
    End Sub

End Class
