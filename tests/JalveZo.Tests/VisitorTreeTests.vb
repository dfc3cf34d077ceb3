Imports System.Text.RegularExpressions
Imports Browser = JalveZo.Tests.CleryInvestigationTests.Browser

' AddVisitor's location tree (001's ZENMERELTree) as a browser runs its script: the served page in
' headless Chromium (Debian's chromium).
Partial Public Class VisitorTests

    <Fact>
    Public Sub A_Location_Clicked_In_The_Tree_Is_Stored_With_The_Visit()
        Dim pid As Integer = MakePerson("Tree" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Dim url As String = Page & "?PID=" & pid & "&groupid=1"
        Dim b As New Browser
        b.Logon()
        ' A click on Campus in the checked-in tree; the form's submit records the post it would send.
        Dim dom As String = b.RunInChromium(url, "HTMLFormElement.prototype.submit = function () { document.title = 'posted|' + this.__EVENTTARGET.value + '|' + this.__EVENTARGUMENT.value; };" &
            "addEventListener('load', function () { for (var a of document.querySelectorAll('#ctl00_ContentMain_ddTreeCheckedInLocation_Div1 a')) if (a.textContent == 'Campus CMP') a.click(); });")
        Dim posted As Match = Regex.Match(dom, "<title>posted\|([^|]*)\|([^<]*)</title>")
        Assert.True(posted.Success, "the click sent no post")

        ' The post the click sends picks the location; Check In stores it with the visit.
        b.Post(url, "__EVENTTARGET", posted.Groups(1).Value, "__EVENTARGUMENT", posted.Groups(2).Value)
        Assert.Contains("Checked in at", b.Post(url, "ctl00$ContentMain$ddlVisitingWhoDepartment$Item", "2", "ctl00$ContentMain$txtReasonToVisit$Textbox1", "Delivery",
                                              "ctl00$ContentMain$btnCheckIn", "Check In"))
        Assert.Equal(CInt(CleryInvestigationTests.Sql("SELECT pk_Location FROM h_Location WHERE Location = 'Campus'")),
                     CInt(CleryInvestigationTests.Sql("SELECT fk_CheckedInLocation FROM OLRVisit WHERE fk_Person = @p0", pid)))
    End Sub

End Class
