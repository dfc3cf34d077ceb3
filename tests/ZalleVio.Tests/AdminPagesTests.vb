
''' <summary>
''' The administration pages as the running site serves them under Admin/ (scripts/start-site.sh;
''' address from SITE_URL, default http://127.0.0.1:8080/), driven as a browser posts them, logged on
''' as the seeded admin / admin. Each test makes its own names, so runs do not meet.
''' </summary>
Public Class AdminPagesTests

    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")

    ''' <summary>A browser session: keeps the cookie and the last page, posts back its forms.</summary>
    Private Class Browser
        Inherits WebClient
        ''' <summary>
        ''' One cookie jar for each Browser, attached to every request, so the session cookie from
        ''' Logon carries over. A new Browser starts without it, which the expired-session test
        ''' relies on.
        ''' </summary>
        Private ReadOnly _cookies As New CookieContainer
        ''' <summary>
        ''' Page is the last response's HTML, which Post scrapes for hidden fields; Url is the
        ''' address that response came from after redirects.
        ''' </summary>
        Public Page As String
        Public Url As String

        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            ' The cast to HttpWebRequest holds only for http and https addresses.
            Dim request As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            request.CookieContainer = _cookies
            Return request
        End Function

        Protected Overrides Function GetWebResponse(ByVal request As WebRequest) As WebResponse
            Dim response As WebResponse = MyBase.GetWebResponse(request)
            ' ResponseUri is the address after redirects, so Post goes to the page actually served
            ' rather than the one requested.
            Url = response.ResponseUri.ToString()
            Return response
        End Function

        Public Function Open(ByVal relativeUrl As String) As String
            ' Plain GET. Url is updated by GetWebResponse as a side effect.
            Page = DownloadString(SiteUrl & relativeUrl)
            Return Page
        End Function

        ''' <summary>Posts the last page's form back with its hidden fields and the given ones.</summary>
        Public Function Post(ByVal ParamArray fields() As String) As String
            Dim values As New Specialized.NameValueCollection
            ' Requires the attributes in exactly the order type, name, id, value. Hidden inputs
            ' written any other way are not posted back.
            For Each m As Match In Regex.Matches(Page, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
                ' Values are HTML-encoded in the page, and HtmlDecode restores what a browser
                ' would send.
                values(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
            Next
            ' Fields come as name/value pairs and override hidden fields of the same name. An odd
            ' count makes fields(i + 1) run past the end.
            For i As Integer = 0 To fields.Length - 1 Step 2
                values(fields(i)) = fields(i + 1)
            Next
            ' Posts form-urlencoded to the current Url. The response becomes Page, so each chained
            ' Post sends the latest form.
            Page = Encoding.UTF8.GetString(UploadValues(Url, values))
            Return Page
        End Function

        ''' <summary>Clicks a link button (a __doPostBack link) whose text is given.</summary>
        Public Function Click(ByVal linkText As String) As String
            ' Finds a postback link whose text is exactly linkText followed by "<". The target
            ' sits between encoded quotes, and [^&]+ stops at the first &.
            Dim m As Match = Regex.Match(Page, "__doPostBack\(&#39;([^&]+)&#39;[^>]*>" & Regex.Escape(linkText) & "<")
            Assert.True(m.Success, "no link " & linkText)
            Return Post("__EVENTTARGET", m.Groups(1).Value, "__EVENTARGUMENT", "")
        End Function

        ''' <summary>The form name of the field whose name ends as given.</summary>
        Public Function Field(ByVal nameEnd As String) As String
            ' Returns "" when nothing matches. It takes the first name ending in the suffix, which
            ' suits repeater controls whose prefix varies.
            Return Regex.Match(Page, "name=""([^""]*" & Regex.Escape(nameEnd) & ")""").Groups(1).Value
        End Function

        Public Sub Logon()
            Open("logon.aspx")
            ' The client time is formatted invariantly as M/d/yyyy H:mm:ss, so the page parses it
            ' the same way on any culture.
            Post("tbUserName", "admin", "tbPassword", "admin", "tbClientDateTime", Date.Now.ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture), "btnLogon", "Log on")
        End Sub
    End Class

    Private Shared Function Tag() As String
        ' Eight hex digits of a fresh GUID, so names from separate runs do not collide.
        Return Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Makes a group on NewGroup and returns its id as GroupChoose links it.</summary>
    Private Shared Function NewGroup(ByVal b As Browser, ByVal name As String) As String
        b.Open("Admin/NewGroup.aspx")
        Assert.Contains("The " & name & " group has been sucessfully added.", b.Post("tbGroupName$Textbox1", name, "btnAddNewGroup", "Add group"))
        ' The id is read from the GroupChoose link whose text is exactly the new name, so it needs
        ' that name to be unique.
        Return Regex.Match(b.Open("Admin/GroupChoose.aspx"), "editgroupwizard\.aspx\?groupid=(\d+)"">" & name & "<").Groups(1).Value
    End Function

    Private Shared Sub NewUser(ByVal b As Browser, ByVal userName As String)
        b.Open("Admin/User.aspx?userid=0")
        ' The save result is not checked; tests that depend on the user find it afterwards.
        b.Post("tbFirstName$Textbox1", "Jane", "tbLastName$Textbox1", userName, "tbUserName$Textbox1", userName, "tbPassword$Textbox1", "pw", "CESIvistazo1$btnSave", "Save")
    End Sub

    <Fact>
    Public Sub GroupIsCreatedAndItsOverviewShowsThatGroup()
        Dim b As New Browser
        b.Logon()
        Dim name As String = "g" & Tag()
        Dim id As String = NewGroup(b, name)
        ' GetGroupInfo passes the group as @fk_Group: the overview names this group, not the user's.
        Assert.Contains("id=""WelcomeLabel"" style=""font-weight:bold;"">" & name & "<", b.Open("Admin/Group.aspx?groupid=" & id))
    End Sub

    <Fact>
    Public Sub UserIsCreatedAndFoundAndAnEmptyUserNameIsRefused()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/User.aspx?userid=0")
        ' An empty user name is refused by the validator message, and nothing is saved.
        Assert.Contains("A value is required.", b.Post("tbLastName$Textbox1", "Doe", "tbUserName$Textbox1", "", "CESIvistazo1$btnSave", "Save"))
        Dim name As String = "u" & Tag()
        NewUser(b, name)
        b.Open("Admin/User.aspx?userid=-1")
        Assert.Contains(">" & name & "</a>", b.Post("tbSearchUsername$Textbox1", name, "btnSearch", "Search"))
    End Sub

    <Fact>
    Public Sub UserPickedAfterAnotherDoesNotShowTheOthersPhone()
        Dim b As New Browser
        b.Logon()
        Dim first As String = "u" & Tag(), second As String = "u" & Tag(), phone As String = "p" & Tag()
        NewUser(b, first)
        NewUser(b, second)
        b.Open("Admin/User.aspx?userid=-1")
        b.Post("tbSearchUsername$Textbox1", first, "btnSearch", "Search")
        b.Click(first)
        b.Post("tbHomePhone$Textbox1", phone, "CESIvistazo1$btnSave", "Save")
        ' This search is posted from the first user's page, still held in b.Page, so it carries
        ' that page's hidden state. That is the state that could leak the phone.
        b.Post("tbSearchUsername$Textbox1", second, "btnSearch", "Search")
        Assert.Contains("value=""" & second & """", b.Click(second))
        Assert.DoesNotContain(phone, b.Page)
    End Sub

    <Fact>
    Public Sub UserJoinsGroupWithRoleAndGroupGetsModule()
        Dim b As New Browser
        b.Logon()
        Dim userName As String = "u" & Tag()
        NewUser(b, userName)
        Dim id As String = NewGroup(b, "g" & Tag())
        b.Open("Admin/GroupMemberAssignment.aspx?groupid=" & id)
        ' NewUser always saves first name Jane with last name userName, hence the "Add last,
        ' first" link text.
        b.Click("Add " & userName & ", Jane")
        ' The membership id is read from the link added once the user has joined.
        Dim member As String = Regex.Match(b.Page, "GroupUser\.aspx\?groupid=" & id & "&groupmember=(\d+)").Groups(1).Value
        b.Open("Admin/GroupUser.aspx?groupid=" & id & "&groupmember=" & member)
        ' After the role is added, its link turns into a Remove link.
        Assert.Contains("Remove Officer", b.Click("Add Officer"))
        b.Open("Admin/Group.aspx?groupid=" & id)
        Assert.Contains("Add Case Report", b.Click("Group modules"))
        Assert.Contains(">Remove<", b.Click("Add Case Report"))
        ' The role links of the group menu lead to the members of that role.
        Assert.Contains("Remove " & userName & ", Jane", b.Open("Admin/GroupModules.aspx?groupid=" & id & "&roleid=116"))
        Assert.Contains("GroupModules.aspx?groupid=" & id & "&roleid=116", b.Page)
    End Sub

    <Fact>
    Public Sub LookupTreeItemGetsChildAndNewName()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/HierarchicalDictionaries.aspx")
        ' Selects Agency by its scraped option value and names the dropdown as __EVENTTARGET, as
        ' its auto postback would.
        b.Post("ddTableSelect$Item", Regex.Match(b.Page, "<option value=""(\d+)"">Agency<").Groups(1).Value, "__EVENTTARGET", "ddTableSelect$Item")
        Dim root As String = "r" & Tag()
        b.Post("btnAddRoot", "Add root")
        ' The edit row's control names are resolved with Field, because their repeater prefixes
        ' are not fixed.
        b.Post(b.Field("tbNameChange"), root, b.Field("tbAbbreviationChange"), "R", b.Field("btnUpdateItem"), "Save")
        ' Cancel leaves edit mode so the rows render with their links.
        b.Post(b.Field("btnCancelItem"), "Cancel")
        Dim rows() As String = Regex.Split(b.Page, "<tr>")
        ' Splitting on "<tr>" gives one chunk per row. First throws if no row shows the name with
        ' its abbreviation.
        Dim row As String = rows.First(Function(r) r.Contains(root & " R"))
        Dim target As String = Regex.Match(row, "__doPostBack\(&#39;([^&]+)&#39;[^>]*>Add child<").Groups(1).Value
        b.Post("__EVENTTARGET", target, "__EVENTARGUMENT", "")
        ' The child is listed under its parent as "root - Gate K".
        Assert.Contains(root & " - Gate K", b.Post(b.Field("tbChildName"), "Gate K", b.Field("tbChildAbbreviation"), "GK", b.Field("btnAddChildItem"), "Add"))
    End Sub

    <Fact>
    Public Sub StatuteIsAddedAndItsFineEditedAndAnEmptyTitleIsRefused()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/CitationStatuteConfig.aspx")
        Assert.Contains("You must specify a statute title.", b.Post("tbStatuteTitle$Textbox1", "", "btnAddStatute", "Add statute"))
        Dim statute As String = "s" & Tag()
        b.Post("tbStatuteTitle$Textbox1", statute, "tbFineAmount$Textbox1", "75", "btnAddStatute", "Add statute")
        ' Finds the repeater item prefix whose span holds this statute, with the edit button, one
        ' more input, then the span.
        Dim item As String = Regex.Match(b.Page, "name=""(rptrStatutes\$ctl\d+)\$btnEdit""[^>]*/>\s*<input[^>]*/>\s*<span[^>]*>" & statute & "<").Groups(1).Value
        b.Post(item & "$btnEdit", "Edit Amount")
        ' \D* lets any currency text come before the amount, which must show as 90.50.
        Assert.Matches(statute & "</span>\s*<span[^>]*>\D*90\.50<", b.Post(item & "$tbEditFine$Textbox1", "90.50", item & "$btnSubmit", "Submit"))
    End Sub

    <Fact>
    Public Sub StatuteThatExistsIsRefusedAndTheEntryStays()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/CitationStatuteConfig.aspx")
        Dim statute As String = "s" & Tag()
        b.Post("tbStatuteTitle$Textbox1", statute, "btnAddStatute", "Add statute")
        Assert.Contains("This statute already exists.", b.Post("tbStatuteTitle$Textbox1", statute, "tbFineAmount$Textbox1", "20", "btnAddStatute", "Add statute"))
        ' After the refusal the fine box still holds 20: the entry is not cleared.
        Assert.Contains("value=""20"" name=""tbFineAmount$Textbox1""", b.Page)
    End Sub

    <Fact>
    Public Sub TimeSettingsAreSavedAndShownAgain()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/TimeSettings.aspx")
        b.Post("ddlTimeZone", "MST", "TimeMode", "rdoMilitary", "btnSave", "Save")
        b.Open("Admin/TimeSettings.aspx")
        Assert.Contains("<option selected=""selected"" value=""MST"">", b.Page)
        Assert.Matches("value=""rdoMilitary"" checked=""checked""", b.Page)
        ' Puts CST and AM/PM back so later tests start from the same settings.
        b.Post("ddlTimeZone", "CST", "TimeMode", "rdoAMPM", "btnSave", "Save")
    End Sub

    <Fact>
    Public Sub TimeSettingsShowTheTimeOfTheSavedZone()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/TimeSettings.aspx")
        b.Post("ddlTimeZone", "EST", "TimeMode", "rdoAMPM", "btnSave", "Save")
        ' Reads the time shown after the dash in the settings line, then restores CST before
        ' asserting, so a failure still leaves the settings reset.
        Dim shown As String = Regex.Match(b.Open("Admin/TimeSettings.aspx"), "settings: [^<]+ - ([^<]+)<").Groups(1).Value
        b.Post("ddlTimeZone", "CST", "TimeMode", "rdoAMPM", "btnSave", "Save")
        ' Without daylight saving, Eastern time is UTC-5.
        Assert.InRange((Date.Parse(shown, Globalization.CultureInfo.InvariantCulture) - Date.UtcNow.AddHours(-5)).TotalMinutes, -5, 5)
    End Sub

    ''' <summary>Opens a new item's media page and adds the file of that name and content, titled "Title item"; returns the page.</summary>
    Private Shared Function AddMediaFile(ByVal b As Browser, ByVal item As String, ByVal fileName As String, ByVal content() As Byte) As String
        b.Open("Admin/DigitalMedia.aspx?itemtype=1&itemid=" & item & "&em=1")
        Dim boundary As String = "----" & Tag()
        Dim body As New Text.StringBuilder
        ' Each hidden field of the page becomes its own multipart part, as a browser would send
        ' it.
        For Each m As Match In Regex.Matches(b.Page, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & m.Groups(1).Value & """" & vbCrLf & vbCrLf & WebUtility.HtmlDecode(m.Groups(2).Value) & vbCrLf)
        Next
        body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""btnAddFile""" & vbCrLf & vbCrLf & "Add file" & vbCrLf)
        body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""tbTitle$Textbox1""" & vbCrLf & vbCrLf & "Title " & item & vbCrLf)
        ' The file content goes in as ASCII text inside a UTF-8 body, so only ASCII content comes
        ' through unchanged; every caller passes ASCII.
        body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""filetoinput""; filename=""" & fileName & """" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & Encoding.ASCII.GetString(content) & vbCrLf & "--" & boundary & "--" & vbCrLf)
        b.Headers(HttpRequestHeader.ContentType) = "multipart/form-data; boundary=" & boundary
        ' UploadData posts to b.Url, the media page just opened.
        Return Encoding.UTF8.GetString(b.UploadData(b.Url, Encoding.UTF8.GetBytes(body.ToString())))
    End Function

    <Fact>
    Public Sub MediaFileIsUploadedAndOpenedAgain()
        Dim b As New Browser
        b.Logon()
        Dim item As String = "i" & Tag()
        Dim content() As Byte = Encoding.ASCII.GetBytes("media " & item)
        Dim page As String = AddMediaFile(b, item, "note.txt", content)
        Assert.Contains("Title " & item, page)
        ' The link is HTML-decoded because its query string is written with &amp;.
        Dim link As String = WebUtility.HtmlDecode(Regex.Match(page, "href=""(DigitalImageFiler\.aspx[^""]+)""").Groups(1).Value)
        ' The store encrypts with the key it decrypts with, so the bytes come back as they went in, no more.
        Dim stored() As Byte = b.DownloadData(SiteUrl & "Admin/" & link)
        ' Only the media type is compared; any charset suffix is dropped by the split.
        Assert.Equal("text/plain", b.ResponseHeaders(HttpResponseHeader.ContentType).Split(";"c)(0))
        Assert.Equal(content, stored)
    End Sub

    <Fact>
    Public Sub MediaFileWithoutExtensionIsListed()
        Dim b As New Browser
        b.Logon()
        Dim item As String = "i" & Tag()
        ' A name with no dot is shown whole, with no extension, and its record is written.
        Assert.Contains("Title " & item, AddMediaFile(b, item, "notes", Encoding.ASCII.GetBytes("media " & item)))
    End Sub

    <Fact>
    Public Sub LicenceUsageChartShowsTheLoginsOfTheRange()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/LicenseUsage.aspx")
        Dim today As String = Date.Today.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture)
        b.Post("dtDateRange$dtDateRange_QuickDateTimeRange_start", today, "dtDateRange$dtDateRange_QuickDateTimeRange_end", today, "btnCreateReport", "Create report")
        Assert.Contains("<div class=""verticaltext"">Licenses</div>", b.Page)
        ' The blue dot's alt text must name the admin user who logged on.
        Assert.Contains("admin", Regex.Match(b.Page, "BlueDot\.png"" alt=""([^""]*)""").Groups(1).Value)
        b.DownloadData(SiteUrl & "Admin/Images/BlueDot.png")
        Assert.Equal("image/png", b.ResponseHeaders(HttpResponseHeader.ContentType))
    End Sub

    <Fact>
    Public Sub CompanyIsAddedListedAgainAndRemoved()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/CompanyListConfig.aspx")
        b.Post("btnaddnewcompany", "Add new company")
        Dim company As String = "c" & Tag()
        b.Post("tbCompanyName$Textbox1", company, "tbCity$Textbox1", "Springfield", "btnAddCompany", "Add company")
        ' The list's item template holds the name label and the Remove button that ItemDataBound reads by position.
        Dim remove As String = Regex.Match(b.Open("Admin/CompanyListConfig.aspx"), ">" & company & "</span>\s*<input type=""submit"" name=""([^""]+)"" value=""Remove""").Groups(1).Value
        Assert.NotEqual("", remove)
        ' After Remove, the company's name no longer appears in the list.
        Assert.DoesNotContain(">" & company & "<", b.Post(remove, "Remove"))
    End Sub

    <Fact>
    Public Sub GroupGetsPropertyLocationAndLosesItAgain()
        Dim b As New Browser
        b.Logon()
        Dim id As String = NewGroup(b, "g" & Tag())
        b.Open("Admin/Group.aspx?groupid=" & id)
        b.Click("Group modules")
        b.Click("Add Property")
        b.Open("Admin/GroupPropertyLocationConfig.aspx")
        ' Lazily captures the location dropdown up to its closing tag; [\s\S] spans line breaks.
        Dim list As String = Regex.Match(b.Post("ddGroupType$Item", id, "__EVENTTARGET", "ddGroupType$Item"), "name=""ddPropertyLocations\$Item""[\s\S]*?</select>").Value
        Assert.Contains(">Evidence Room<", list)
        ' The tree's hidden top node (item 1) is no choice.
        Assert.DoesNotContain("value=""1""", list)
        ' The group is posted again with the add, so the page stays on this group.
        b.Post("ddGroupType$Item", id, "ddPropertyLocations$Item", "2", "btnAddGo", "Add location")
        ' The list is filled again after the add: the location just added is no longer offered, and it is listed once.
        Assert.DoesNotContain("value=""2""", Regex.Match(b.Page, "name=""ddPropertyLocations\$Item""[\s\S]*?</select>").Value)
        Assert.Equal(1, Regex.Matches(b.Page, ">Evidence Room</span>").Count)
        Dim remove As String = Regex.Match(b.Page, ">Evidence Room</span>\s*<input type=""submit"" name=""([^""]+)"" value=""Remove""").Groups(1).Value
        Assert.NotEqual("", remove)
        ' Posting the group along with Remove keeps the page on this group, which then has no
        ' locations left.
        Assert.Contains("No locations on record", b.Post("ddGroupType$Item", id, remove, "Remove"))
    End Sub

    <Fact>
    Public Sub MenuItemIsRenamedAndSaved()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/MenuItemsConfig.aspx")
        b.Post("ddlModule$Item", "102", "__EVENTTARGET", "ddlModule$Item")
        ' The first menu item's prefix ends with $, so the control names appended to it are
        ' complete.
        Dim edit As String = Regex.Match(b.Page, "name=""(dlMenuItems\$ctl\d+\$)btnEdit""").Groups(1).Value
        b.Post(edit & "btnEdit", "Edit")
        Dim label As String = "m" & Tag()
        b.Post(edit & "tbCustomName$Textbox1", label, edit & "btnUpdateName", "Update")
        ' Only this Save stores the renamed items. The page is then reopened and the module chosen
        ' again to show what was stored.
        b.Post("btnUpdate", "Save")
        b.Open("Admin/MenuItemsConfig.aspx")
        Assert.Contains(">" & label & "<", b.Post("ddlModule$Item", "102", "__EVENTTARGET", "ddlModule$Item"))
    End Sub

    <Fact>
    Public Sub LocationTreeListsPicksAndTheAddressIsSaved()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/LocationAddressConfig.aspx")
        ' The roots are the children of the hidden top node 1; a branch opens through the tree's expand postback.
        Assert.Contains("ddtLocation_GetClientSideNodeTextAndValue({Text:&#39;Campus&#39;,Value:&#39;200&#39;", b.Page)
        Assert.Contains("function ddtLocation_GetClientSideNodeTextAndValue(node)", b.Page)
        Assert.Contains("Value:&#39;201&#39;", b.Post("__EVENTTARGET", "ddtLocation$RadTreeView1", "__EVENTARGUMENT", "expand:1"))
        ' Picking a node (as its client function does) and a quick code both set the location.
        Assert.Contains(">Campus - Library<", b.Post("__EVENTTARGET", "ddtLocation$Radajaxpanel3", "__EVENTARGUMENT", "201"))
        Assert.Contains(">Campus - Parking Lot B<", b.Post("__EVENTTARGET", "ddtLocation$Radajaxpanel3", "__EVENTARGUMENT", "<*|QC|*>PLB"))
        Assert.Contains("Address Information For Campus - Parking Lot B", b.Post("btnGo", "Go"))
        Dim city As String = "c" & Tag()
        ' The option value for direction N is scraped rather than assumed.
        b.Post("tbCity$Textbox1", city, "ddDirection$Item", Regex.Match(b.Page, "<option value=""(\d+)"">N<").Groups(1).Value, "btnUpdate", "Save")
        Assert.Contains("value=""" & city & """", b.Post("btnGo", "Go"))
        Assert.Matches("<option value=""\d+"" selected=""selected"">N<", b.Page)
    End Sub

    <Fact>
    Public Sub LocationTreeBranchOpensAfterTheSessionExpired()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/LocationAddressConfig.aspx")
        ' The same page posted without its session cookie, as after the session timed out: the tree's snapshot is gone.
        Dim expired As New Browser With {.Page = b.Page, .Url = b.Url}
        Assert.Contains("Value:&#39;201&#39;", expired.Post("__EVENTTARGET", "ddtLocation$RadTreeView1", "__EVENTARGUMENT", "expand:1"))
    End Sub

    <Fact>
    Public Sub AddressCheckBoxesDoNotCarryOverToAnotherLocation()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/LocationAddressConfig.aspx")
        b.Post("__EVENTTARGET", "ddtLocation$Radajaxpanel3", "__EVENTARGUMENT", "<*|QC|*>PLB")
        b.Post("btnGo", "Go")
        ' The boxes are posted with Cancel, so they are not saved. The next location's form must
        ' not pick them up.
        b.Post("chkDispatchCalls", "on", "chkEmailCaseReports", "on", "btnCancel", "Cancel")
        ' The Library has no address row: its form opens with both boxes unchecked.
        b.Post("__EVENTTARGET", "ddtLocation$Radajaxpanel3", "__EVENTARGUMENT", "201")
        Assert.Contains("Address Information For Campus - Library", b.Post("btnGo", "Go"))
        Assert.DoesNotContain("checked=""checked""", b.Page)
    End Sub

    <Fact>
    Public Sub LogoutGoesToTheSiteLogonPageAndHelpShowsItsPage()
        Dim b As New Browser
        b.Logon()
        Assert.Contains("<h3>Administration</h3>", b.Open("Admin/Help.aspx"))
        ' The logout page opens its target through script. The target is resolved against the
        ' logout page's own URL.
        Dim target As String = Regex.Match(b.Open("Admin/Logout.aspx"), "window\.open\('([^']+)'").Groups(1).Value
        Assert.Contains("name=""tbUserName""", b.DownloadString(New Uri(New Uri(SiteUrl & "Admin/Logout.aspx"), target)))
    End Sub

    <Fact>
    Public Sub GroupRolesMenuAndUserLinksLeadToTheirPages()
        Dim b As New Browser
        b.Logon()
        Dim id As String = NewGroup(b, "g" & Tag())
        ' The link ends in a single quote, because the page writes it inside a script string.
        Assert.Contains("GroupMemberassignment.aspx?groupid=" & id & "'", b.Open("Admin/GroupRoles.aspx?groupid=" & id))
        ' A user found by role and the new-user button both open the user page.
        b.Open("Admin/RoleSearch.aspx")
        Assert.Contains("value=""admin""", b.Click("admin"))
        Assert.EndsWith("User.aspx?userid=1", b.Url)
        b.Open("Admin/User.aspx?userid=-1")
        ' The button's value is scraped so the post carries its exact label.
        b.Post("BtnAddUser", Regex.Match(b.Page, "name=""BtnAddUser"" value=""([^""]*)""").Groups(1).Value)
        Assert.EndsWith("User.aspx?userid=0", b.Url)
    End Sub

    <Fact>
    Public Sub GroupLocationIsPickedInTheTreeDialog()
        Dim b As New Browser
        b.Logon()
        Dim id As String = NewGroup(b, "g" & Tag())
        Assert.Contains("WebTreePage/Tree.aspx?tablename=location&amp;", b.Open("Admin/EditGroupWizard.aspx?groupid=" & id))
        ' The tree's click argument for the Library node is read from its postback link.
        Dim click As String = Regex.Match(b.Open("Admin/WebTreePage/Tree.aspx?tablename=location&groupid=" & id), "__doPostBack\(&#39;RadTreeView1&#39;,&#39;(click:[\d_]+)&#39;\);return false;"">Library<").Groups(1).Value
        Assert.Contains("CloseDialog('201')", b.Post("__EVENTTARGET", "RadTreeView1", "__EVENTARGUMENT", click))
        ' Two alternatives cover either order of the selected and value attributes.
        Assert.Matches("<option[^>]*selected=""selected""[^>]*value=""201""|<option value=""201"" selected=""selected""", b.Open("Admin/Group.aspx?groupid=" & id))
    End Sub

    <Fact>
    Public Sub DataExportWritesTheUsersFile()
        Dim b As New Browser
        b.Logon()
        Dim name As String = "u" & Tag()
        NewUser(b, name)
        b.Open("Admin/DataExport.aspx")
        b.Post("btnExport", "Export")
        ' The exporter runs on its own; its files land in the site's Export folder.
        Dim users As String = ""
        ' Polls up to 40 times at 250 ms, about ten seconds. A WebException, such as the file not
        ' existing yet, is ignored and the request retried.
        For i As Integer = 1 To 40
            Try
                users = b.DownloadString(SiteUrl & "Export/Users.txt")
            Catch ex As WebException
            End Try
            ' The user's line must hold the name, first name and user name in this order,
            ' separated by commas.
            If users.Contains("," & name & ",Jane," & name & ",") Then Exit For
            Threading.Thread.Sleep(250)
        Next
        Assert.Contains("," & name & ",Jane," & name & ",", users)
    End Sub

    <Fact>
    Public Sub OdbcQueryConnectsThroughItsDataSourceAndIsSaved()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/OdbcConfig.aspx")
        Assert.Contains("The dispatch program looks up contacts", b.Post("ddQueryTypes$Item", "100", "btnViewQuery", "View"))
        ' The data source "zenmerel" of scripts/odbc.ini is this machine's MariaDB, through unixODBC.
        Dim fields() As String = {"tbDSN$Textbox1", "zenmerel", "tbUserName$Textbox1", "zenmerel_user", "tbPassword$Textbox1", "zenmerel"}
        ' Concat builds a fresh array for each post, so the connection fields are sent with each
        ' button.
        Assert.Contains("Successfully made connection.", b.Post(fields.Concat({"btnTestConnection", "Test connection"}).ToArray()))
        b.Post(fields.Concat({"btnUpdate", "Save"}).ToArray())
        b.Open("Admin/OdbcConfig.aspx")
        Assert.Contains("value=""zenmerel_user""", b.Post("ddQueryTypes$Item", "100", "btnViewQuery", "View"))
    End Sub

    <Fact>
    Public Sub GroupWizardShowsItsSavedFileSetupAndSendsTheTestMail()
        Dim b As New Browser
        b.Logon()
        Dim name As String = "g" & Tag()
        Dim id As String = NewGroup(b, name)
        b.Open("Admin/EditGroupWizard.aspx?groupid=" & id)
        Dim folder As String = "Data" & Tag()
        b.Post("chkFileConfig", "on", "FileConfiguration", "0", "tbpath$Textbox1", folder, "BtnUpdate", "Update")
        Assert.Contains("value=""" & folder & """", b.Open("Admin/EditGroupWizard.aspx?groupid=" & id))
        ' The seeded mail server is this machine (127.0.0.1:2525): a small SMTP listener takes the message.
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 2525)
        listener.Start()
        Dim received As String = ""
        ' A minimal SMTP reply loop for one client. It greets with 220 and answers 354 to DATA,
        ' collecting lines until a lone ".". It answers 221 to QUIT and 250 to everything else.
        Dim server As New Threading.Thread(
            Sub()
                Using client As Sockets.TcpClient = listener.AcceptTcpClient(), stream As Sockets.NetworkStream = client.GetStream()
                    Dim reader As New IO.StreamReader(stream), writer As New IO.StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    writer.WriteLine("220 localhost")
                    Dim line As String = reader.ReadLine()
                    While line IsNot Nothing
                        If line.ToUpper().StartsWith("DATA") Then
                            writer.WriteLine("354 go on")
                            line = reader.ReadLine()
                            While line <> "."
                                received &= line & vbLf
                                line = reader.ReadLine()
                            End While
                            writer.WriteLine("250 queued")
                        ElseIf line.ToUpper().StartsWith("QUIT") Then
                            writer.WriteLine("221 bye")
                            Exit While
                        Else
                            writer.WriteLine("250 ok")
                        End If
                        line = reader.ReadLine()
                    End While
                End Using
            End Sub)
        server.Start()
        Try
            Assert.Contains("The test e-mail has been sent.", b.Post("txtEmailIds$Textbox1", "officer@localhost", "btnTestEmailSetup", "Send test e-mail"))
            ' Gives the listener thread up to five seconds to finish reading the message.
            server.Join(5000)
        Finally
            ' Stopping in Finally frees port 2525 even when the assert fails.
            listener.Stop()
        End Try
        ' The received lines are joined with line feeds, and the body must name the group.
        Assert.Contains("The e-mail setup of " & name & " works.", received)
    End Sub

    <Fact>
    Public Sub AdminErrorShowsTheErrorPageWhichSendsItsReport()
        Dim b As New Browser
        b.Logon()
        ' GroupRoles needs a group: without one its load fails, and the administration error page shows why.
        Assert.Contains("URL: /Admin/GroupRoles.aspx", b.Open("Admin/GroupRoles.aspx"))
        Assert.Contains("action=""ZENMERELAppError.aspx""", b.Page)
        ' Url is pointed at the error page, so the next Post goes to its form action and not to
        ' GroupRoles.
        b.Url = SiteUrl & "Admin/ZENMERELAppError.aspx"
        ' No mail server listens here, so the page says the report was not sent (SiteTests' AdminPageErrorReportIsMailed receives one).
        Assert.Contains("The error report could not be sent: ", b.Post("TextBox1", "Opened the group modules", "Button1", "Send error report"))
        Assert.DoesNotContain("The error report has been sent.", b.Page)
    End Sub

    <Fact>
    Public Sub DispatchReportRunsTheQueryItWasHandedOnce()
        Dim b As New Browser
        b.Logon()
        ' The dispatch program leaves the report's query in DispatchMasterSQLEngineSelect and opens the page with its ID.
        Dim id As Guid = Guid.NewGuid()
        ' A direct connection to the site's database, used to seed the row the report page reads.
        Using connection As New SqlClient.SqlConnection("Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026")
            connection.Open()
            Dim insert As New SqlClient.SqlCommand("INSERT INTO DispatchMasterSQLEngineSelect (ID, SQLText, CrystalFileName, Officers_Show) VALUES (@ID, @SQLText, 'DispatchCallReport.rpt', 'True')", connection)
            insert.Parameters.AddWithValue("@ID", id)
            insert.Parameters.AddWithValue("@SQLText", "SELECT TOP 1 DispatchNumber FROM DispatchCall WHERE DispatchNumber = '26-00002'")
            insert.ExecuteNonQuery()
        End Using
        Dim report As String = Encoding.ASCII.GetString(b.DownloadData(SiteUrl & "Admin/CrystalReportDispatch.aspx?ID=" & id.ToString()))
        ' The response must be a PDF document, which starts with this header.
        Assert.StartsWith("%PDF", report)
        Assert.Contains("26-00002", report)
        ' A second request with the same ID must not contain the number: the handed-over query
        ' runs only once.
        Assert.DoesNotContain("26-00002", Encoding.ASCII.GetString(b.DownloadData(SiteUrl & "Admin/CrystalReportDispatch.aspx?ID=" & id.ToString())))
    End Sub

    <Fact>
    Public Sub TreeItemWindowAddsAndRenamesAnItem()
        Dim b As New Browser
        b.Logon()
        ' Reopens the page and selects Agency each time, returning the current list.
        Dim pickAgency As Func(Of String) = Function()
                                                b.Open("Admin/HierarchicalDictionaries.aspx")
                                                Return b.Post("ddTableSelect$Item", Regex.Match(b.Page, "<option value=""(\d+)"">Agency<").Groups(1).Value, "__EVENTTARGET", "ddTableSelect$Item")
                                            End Function
        pickAgency()
        Dim name As String = "A" & Tag().ToUpper()
        b.Open("Admin/AddEditNode.aspx?addroot=1&value=")
        ' The abbreviation is the first six characters of the name.
        Assert.Contains("CloseDialogWindow(0)", b.Post("tbNode$Textbox1", name, "tbAbr$Textbox1", name.Substring(0, 6), "btnFinish", "Finish"))
        ' Takes the edit link for this name from its window.open call. The lazy .*? stops at the
        ' first encoded quote.
        Dim edit As String = Regex.Match(pickAgency(), "window\.open\(&quot;(AddEditNode\.aspx\?text=" & name & "&.*?)&quot;").Groups(1).Value
        b.Open("Admin/" & WebUtility.HtmlDecode(edit))
        Assert.Contains("CloseDialogWindow(0)", b.Post("tbNode$Textbox1", name & "B", "btnFinish", "Finish"))
        ' The renamed item is listed with the new name followed by the unchanged abbreviation.
        Assert.Contains(name & "B " & name.Substring(0, 6), pickAgency())
    End Sub

    <Fact>
    Public Sub AddAnotherRefusesAnAbbreviationChangedToOneThatExists()
        Dim b As New Browser
        b.Logon()
        b.Open("Admin/HierarchicalDictionaries.aspx")
        b.Post("ddTableSelect$Item", Regex.Match(b.Page, "<option value=""(\d+)"">Agency<").Groups(1).Value, "__EVENTTARGET", "ddTableSelect$Item")
        Dim name As String = "A" & Tag().ToUpper()
        b.Open("Admin/AddEditNode.aspx?addroot=1&value=")
        Assert.Contains("CloseDialogWindow(0)", b.Post("tbNode$Textbox1", name, "tbAbr$Textbox1", name.Substring(0, 6), "btnFinish", "Finish"))
        ' Opened with an original abbreviation, which the user changes to the one just saved.
        b.Open("Admin/AddEditNode.aspx?addroot=1&value=&text=" & name & "B&abr=" & name.Substring(0, 5))
        Assert.Contains("This Abbreviation already exists.", b.Post("tbNode$Textbox1", name & "B", "tbAbr$Textbox1", name.Substring(0, 6), "btnFinishAdd", "Finish and add another"))
        ' Because the abbreviation was refused, Finish and add another does not close the dialog.
        Assert.DoesNotContain("CloseDialogWindow(1)", b.Page)
    End Sub

End Class
