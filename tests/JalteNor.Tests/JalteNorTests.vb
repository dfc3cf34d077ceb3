Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports JalteNor

''' <summary>
''' Drives 005's classes as the sites use them. The database tests need scripts/start-db.sh (the SQL
''' Server stand-in on 127.0.0.1:1433, database zenmerel); they make their own group and user.
''' </summary>
Public Class JalteNorTests

    Private Const ConnectionString As String = "Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026"

    ''' <summary>
    ''' Each call opens its own connection and returns the first column of the first row. That is
    ''' why the "INSERT ...; SELECT LAST_INSERT_ID();" strings give back the new key.
    ''' </summary>
    Private Shared Function Execute(ByVal sql As String) As Object
        Using conn As New SqlConnection(ConnectionString)
            conn.Open()
            Return New SqlCommand(sql, conn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>A request in progress, so that the controls can reach Application.</summary>
    Private Shared Sub NewRequest()
        ' Controls find Application only through HttpContext.Current, so a bare context is built
        ' here. Any absolute URL will do.
        HttpContext.Current = New HttpContext(New HttpRequest("", "http://127.0.0.1/", ""), New HttpResponse(New IO.StringWriter))
        ' The drop-down's data binding in DropDown_FillsFromSqlExecAndKeepsTheChoice reads its
        ' connection from this Application key.
        HttpContext.Current.Application("SQLConnectionString") = ConnectionString
    End Sub

    Private Shared Sub LoadConnectionStringInDomain()
        ' This runs inside the created AppDomain, so LoadConnectionString reads that domain's
        ' configuration file. SetData carries the resulting string back out to the test.
        AppDomain.CurrentDomain.SetData("conn", ZENMERELGlobals.LoadConnectionString())
    End Sub

    <Fact>
    Public Sub LoadConnectionString_ReadsWhatTheConfigurationToolWrote()
        ' GetUninitializedObject creates frmMain without running any constructor, so no form is
        ' built. Only the private instance method es is needed.
        Dim tool As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(LanvoNix.frmMain))
        ' es is reached through reflection with the plain connection string. What it returns is
        ' written under conString.
        Dim written As String = CStr(GetType(LanvoNix.frmMain).GetMethod("es", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tool, New Object() {"data source=127.0.0.1;initial catalog=zenmerel;user id=sa;password=pw1"}))
        Dim config As String = IO.Path.Combine(IO.Path.GetTempPath(), "jaltenor-" & Guid.NewGuid().ToString("N") & ".config")
        IO.File.WriteAllText(config, "<configuration><appSettings><add key=""conSource"" value=""config""/><add key=""conString"" value=""" & written & """/></appSettings></configuration>")
        Dim setup As New AppDomainSetup
        setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory
        setup.ConfigurationFile = config
        ' A domain's configuration file is fixed when the domain is created, so a new one is made.
        ' It shares the test's base directory so it can load the assemblies.
        Dim domain As AppDomain = AppDomain.CreateDomain("site", Nothing, setup)

        domain.DoCallBack(AddressOf LoadConnectionStringInDomain)

        ' Passes only if LoadConnectionString turns the written value back into the exact original
        ' string.
        Assert.Equal("data source=127.0.0.1;initial catalog=zenmerel;user id=sa;password=pw1", CStr(domain.GetData("conn")))
        AppDomain.Unload(domain)
    End Sub

    <Fact>
    Public Sub Permissions_FollowTheGroupsModulesAndRoles()
        ' The 12-character tag keeps the group and user names unique across runs against the same
        ' database.
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim groupId As Integer = CInt(Execute("INSERT INTO `Group` (`Group`) VALUES ('g" & tag & "'); SELECT LAST_INSERT_ID();"))
        Dim userId As Integer = CInt(Execute("INSERT INTO `User` (`User`) VALUES ('u" & tag & "'); SELECT LAST_INSERT_ID();"))
        Dim memberId As Integer = CInt(Execute("INSERT INTO GroupMember (fk_Group, fk_Member, IsGroup) VALUES (" & groupId & ", " & userId & ", 0); SELECT LAST_INSERT_ID();"))
        ' Module 111 is granted for reading only. Role 104 on the membership below is what the
        ' role checks rely on.
        Execute("INSERT INTO GroupModule (fk_Group, fk_Module, IsReader, IsPrinter, IsWriter) VALUES (" & groupId & ", 111, 1, 0, 0)")
        Execute("INSERT INTO GroupMemberRole (fk_GroupMember, fk_Role) VALUES (" & memberId & ", 104)")

        Dim permissions As New ZENMERELPermissions(userId, ConnectionString)

        ' With read access alone, ReadOnly and ReadWrite pass but Write does not. Daily_event was
        ' never granted, so it fails too.
        Assert.True(permissions.CheckGroupsForModule(ModuleType.Case_Reports, ReadWritePrintType.ReadOnly))
        Assert.True(permissions.CheckGroupsForModule(ModuleType.Case_Reports, ReadWritePrintType.ReadWrite))
        Assert.False(permissions.CheckGroupsForModule(ModuleType.Case_Reports, ReadWritePrintType.Write))
        Assert.False(permissions.CheckGroupsForModule(ModuleType.Daily_event, ReadWritePrintType.ReportingOnly))
        ' The group is found under the Supervisor role but not under Administrator, which follows
        ' from role 104.
        Assert.Equal(groupId, CInt(permissions.GetGroupsByPermissions(ModuleType.Case_Reports, ReadWritePrintType.ReadOnly, UserRoleType.Supervisor, 0).Rows(0)("fk_Group")))
        Assert.Equal(0, permissions.GetGroupsByPermissions(ModuleType.Case_Reports, ReadWritePrintType.ReadOnly, UserRoleType.Administrator, 0).Rows.Count)
        Assert.True(permissions.GetRolePermission(UserRoleType.GroupSupervisor, groupId))
        Dim rights As ReadWritePrint = permissions.GetRoleModulePermission(permissions.ReportTypeToModuleType(ReportType.CaseReport), groupId)
        Assert.True(rights.CanRead)
        Assert.False(rights.CanWrite Or rights.CanPrint)
        Assert.False(permissions.IsNoAccess)
        ' A user id with no memberships, here -1, gives IsNoAccess True.
        Assert.True(New ZENMERELPermissions(-1, ConnectionString).IsNoAccess)
    End Sub

    <Fact>
    Public Sub DropDown_FillsFromSqlExecAndKeepsTheChoice()
        NewRequest()
        Dim dropDown As New ZENMERELDropDown
        dropDown.ID = "ddOfficer"
        ' The "SQL:" prefix makes TableName carry a statement to run rather than a table name.
        dropDown.TableName = "SQL:Exec UsersByRolePermissionList 105, 0"

        dropDown.DataBind()
        ' Value 1 selects the seeded user whose text is "admin".
        dropDown.SelectedValue = 1

        ' The first item, with value "-1", is the empty choice. ClearValue returns SelectedValue
        ' to -1 and SelectedText to empty.
        Assert.Equal("-1", dropDown.DropDown.Items(0).Value)
        Assert.Equal("admin", dropDown.SelectedText)
        dropDown.ClearValue()
        Assert.Equal(-1, dropDown.SelectedValue)
        Assert.Equal(String.Empty, dropDown.SelectedText)
    End Sub

    <Fact>
    Public Sub TextBox_ReadsBackThePostedText()
        Dim textBox As New ZENMERELTextBox
        textBox.ID = "tbFirstName"
        Dim posted As New Specialized.NameValueCollection
        ' The posted key is the child's UniqueID: the container ID, "$", then the child ID. This
        ' only works because the ZENMERELTextBox acts as the naming container.
        posted.Add("tbFirstName$Textbox1", "Jane")

        CType(textBox.TextBox1, IPostBackDataHandler).LoadPostData(textBox.TextBox1.UniqueID, posted)

        ' ClientID joins the same parts with "_" instead of "$".
        Assert.Equal("tbFirstName_Textbox1", textBox.TextBox1.ClientID)
        Assert.Equal("Jane", textBox.Text)
    End Sub

    <Fact>
    Public Sub LocalFileAccess_ReadsBackWhatItStored()
        ' The Path element is relative. The store is expected to resolve it under the base
        ' directory, which is why the folder is made there.
        Dim folder As String = "media" & Guid.NewGuid().ToString("N")
        IO.Directory.CreateDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder))
        Dim configuration As New Xml.XmlDocument
        configuration.LoadXml("<FileConfiguration><Path>" & folder & "</Path></FileConfiguration>")
        Dim store As DocumentManager = FileAccessFactory.GetDocumentObject(0, configuration.DocumentElement)
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes("a picture of the scene")

        store.SetEncryptedFiles(New IO.MemoryStream(data), "item.jpg")
        Dim length As Integer
        Dim readBack As Byte() = store.GetEncryptedFiles("item.jpg", length)

        ' Only the first data.Length bytes are compared, because the returned array may run past
        ' the stored content.
        Assert.Equal(data, readBack.Take(data.Length).ToArray())
    End Sub

    ''' <summary>
    ''' A page that holds one date range and runs to its Load, where the test acts as a page's code does. Mono's
    ''' FrameworkInitialize reads a site's web.config, which a test has not got; the range is hidden after Load, as
    ''' its validators' PreRender needs a browser that this request has not got.
    ''' </summary>
    Private Class RangePage
        Inherits Page

        Private ReadOnly _load As Action(Of ZENMERELQuickDateRange)
        Private _range As ZENMERELQuickDateRange

        Public Sub New(ByVal load As Action(Of ZENMERELQuickDateRange))
            _load = load
        End Sub

        Protected Overrides Sub FrameworkInitialize()
        End Sub

        ''' <summary>
        ''' The range is added in OnInit, before MyBase.OnInit, so it is already in the control tree
        ''' when the later page stages run.
        ''' </summary>
        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            _range = New ZENMERELQuickDateRange
            _range.ID = "qdDateRange"
            Controls.Add(_range)
            MyBase.OnInit(e)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' The test's action runs in the page's Load, once the range exists and has its child
            ' boxes.
            MyBase.OnLoad(e)
            _load(_range)
            _range.Visible = False
        End Sub
    End Class

    ''' <summary>Runs a RangePage with no date format override, under the site's culture (en-US).</summary>
    Private Shared Sub RunRangePage(ByVal load As Action(Of ZENMERELQuickDateRange))
        ' The culture is saved and restored in Finally. The second range test switches the thread
        ' to en-AU inside its action, and this keeps later tests from inheriting that.
        Dim culture As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        ' Clears any context left by NewRequest, so its Application values are not current while
        ' this page runs.
        HttpContext.Current = Nothing
        Try
            Dim request As New HttpContext(New HttpRequest("", "http://127.0.0.1/Range.aspx", ""), New HttpResponse(New IO.StringWriter))
            ' Setting this to Nothing means no date format override exists, so dates follow the
            ' thread culture.
            request.Application("DateFormatOverride") = Nothing
            ' "Call New ..." lets VB call a method on a new object as a statement.
            Call New RangePage(load).ProcessRequest(request)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub QuickDateRange_GivesTheTypedDatesWithNoDateFormatOverride()
        Dim startDate, endDate As Date
        RunRangePage(Sub(range)
                         CType(range.FindControl("qdDateRange_QuickDateTimeRange_start"), WebControls.TextBox).Text = "3/15/2024"
                         CType(range.FindControl("qdDateRange_QuickDateTimeRange_end"), WebControls.TextBox).Text = "3/15/2024"
                         startDate = range.StartDate
                         endDate = range.EndDate
                     End Sub)

        ' Under en-US, "3/15/2024" is read month first. The start becomes midnight and the end
        ' 23:59 of the same day.
        Assert.Equal(New Date(2024, 3, 15, 0, 0, 0), startDate)
        Assert.Equal(New Date(2024, 3, 15, 23, 59, 0), endDate)
    End Sub

    <Fact>
    Public Sub QuickDateRange_KeepsTheSetDateOnADayFirstServer()
        Dim shown As Date
        RunRangePage(Sub(range)
                         ' Under en-AU, "3/4" would read as 3 April. Setting 4 March and reading
                         ' it back through xStartDate must not swap the day and the month.
                         Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-AU")
                         range.StartDate = New Date(2024, 3, 4)
                         shown = range.xStartDate
                     End Sub)

        Assert.Equal(New Date(2024, 3, 4), shown)
    End Sub

    <Fact>
    Public Sub TimePicker_ClearedBoxesLeaveNoTime()
        Dim picker As New ZENMERELTimePicker
        picker.ID = "tmArrived"
        Dim posted As New Specialized.NameValueCollection
        Dim shown() As String = {"TimeBoxHour", "2", "TimeBoxMin", "05", "TimeBoxAMPM", "PM"}

        ' The loop steps through the id/value pairs. Each box shows a value and then receives an
        ' empty post, so LoadPostData reports a change and the change event is raised, as a real
        ' postback would do.
        For i As Integer = 0 To 4 Step 2
            Dim textBox As WebControls.TextBox = CType(picker.FindControl(shown(i)), WebControls.TextBox)
            textBox.Text = shown(i + 1)
            posted.Add(textBox.UniqueID, "")
            If CType(textBox, IPostBackDataHandler).LoadPostData(textBox.UniqueID, posted) Then
                CType(textBox, IPostBackDataHandler).RaisePostDataChangedEvent()
            End If
        Next

        ' Emptying all three boxes must leave Text empty rather than a partial time.
        Assert.Equal(String.Empty, picker.Text)
    End Sub

End Class
