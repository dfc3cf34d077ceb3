Imports System.Text.RegularExpressions
Imports Browser = JalveZo.Tests.SiteTests.Browser

''' <summary>
''' Drives the running site's shift, daily event and schedule pages as a browser does (see SiteTests).
''' </summary>
Public Class ShiftTests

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
        Dim narrative As String = "Quiet shift " & Date.Now.Ticks
        Dim b As New Browser
        b.Logon("admin", "admin")
        Dim page As String = "Modules/EventShift/ShiftInformationGroup.aspx?windowed=0&groupid=1"
        Dim form As String = b.Get(page)
        Assert.Contains("RapidSpellWebLauncher_Open(&#39;/spell_checker.aspx&#39;, &#39;ctl00_ContentMain_tbNarrative_Textbox1&#39;)", form)
        Assert.Contains("id=""ctl00_ContentMain_tbNarrative_Textbox1""", form)
        Dim saved As String = b.Post(page, form, Values("__EVENTTARGET", "ctl00$ContentMain$ModuleToolBar1", "__EVENTARGUMENT", "Save",
                                  "ctl00$ContentMain$dateShiftStartTime$DateTextBox", "3/14/2025", "ctl00$ContentMain$timeShiftStartTime$TimeBox", "7:15 AM",
                                  "ctl00$ContentMain$dateShiftEndTime$DateTextBox", "3/14/2025", "ctl00$ContentMain$timeShiftEndTime$TimeBox", "3:45 PM",
                                  "ctl00$ContentMain$tbNarrative$Textbox1", narrative))
        Assert.True(String.Equals(b.LastUrl.AbsolutePath, "/Dashboard.aspx", StringComparison.OrdinalIgnoreCase), saved)
        Dim id As Object = SiteTests.Sql("SELECT pk_GroupShiftInformation FROM GroupShiftInformation WHERE Narrative = @n", "@n", narrative)
        Assert.Equal("2025-03-14 07:15 2025-03-14 15:45", SiteTests.Sql("SELECT CONCAT(DATE_FORMAT(ShiftStart, '%Y-%m-%d %H:%i'), ' ', DATE_FORMAT(ShiftEnd, '%Y-%m-%d %H:%i')) FROM GroupShiftInformation WHERE pk_GroupShiftInformation = @id", "@id", id))

        Dim again As String = b.Get(page & "&id=" & id.ToString)
        Assert.Contains(narrative, again)
        Assert.Contains("value=""03/14/2025""", again)
        Assert.Contains("value=""15:45""", again)
    End Sub

End Class
