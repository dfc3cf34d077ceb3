Imports System.Reflection
Imports System.Windows.Forms
Imports LanvoNix

' Drives frmMain through its own handlers and the methods they call, on files made in a temp folder.
Public Class frmMainTests
    ''' <summary>
    ''' Instance members, public and non-public, so reflection reaches the form's controls and its
    ''' private handlers.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Uses GetProperty, so every control name read here must be a property of frmMain. An unknown
    ''' name makes GetProperty return Nothing, and the call then throws NullReferenceException.
    ''' </summary>
    Private Shared Function Member(form As frmMain, name As String) As Object
        Return GetType(frmMain).GetProperty(name, Flags).GetValue(form, Nothing)
    End Function

    Private Shared Function CallMember(form As frmMain, name As String, ParamArray args() As Object) As Object
        ' The method is looked up by name alone, so an overloaded name would throw
        ' AmbiguousMatchException. The args are passed as the parameter array.
        Return GetType(frmMain).GetMethod(name, Flags).Invoke(form, args)
    End Function

    Private Shared Function NewFolder() As String
        ' A GUID-named folder under temp, ending with the separator, so callers can append file
        ' names directly, as in folder & "web.config".
        Dim folder As String = Path.Combine(Path.GetTempPath(), "lanvonix-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' Runs a handler while answering the tool's message boxes as a user would (Yes where asked); returns their texts.
    Private Shared Function Answering(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A Windows Forms timer raises Tick on this thread's message loop. Boxes are therefore
        ' answered only while the action runs a modal loop, such as a message box's own
        ' ShowDialog.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       ' Only forms with a msgbox_text field count as the tool's
                                       ' message boxes; any other open form, frmMain included, is
                                       ' skipped.
                                       Dim text As FieldInfo = box.GetType().GetField("msgbox_text", Flags)
                                       If text Is Nothing Then Continue For
                                       texts.Add(CStr(text.GetValue(box)))
                                       ' Setting DialogResult on a modal form closes it.
                                       ' Confirmation prompts get Yes, so the handler goes on; all
                                       ' other boxes get OK.
                                       box.DialogResult = If(CStr(text.GetValue(box)).Contains("Do you wish to continue"), DialogResult.Yes, DialogResult.OK)
                                   Next
                               End Sub
        timer.Start()
        ' Texts collect in the order the boxes are seen, one per tick for each open box.
        action()
        timer.Stop()
        Return texts
    End Function

    <Fact>
    Public Sub Load_ShowsServerDatabasePasswordAndSessionState()
        Dim folder As String = NewFolder()
        Using form As New frmMain
            ' The connection string goes through frmMain's own es before it is written.
            ' LoadWebConfigData must then yield its plain parts in the text boxes.
            Dim conString As String = CStr(CallMember(form, "es", "packet size=4096;user id=zenmerel_user;data source=dbhost;initial catalog=zenmerel;password=pw1"))
            File.WriteAllText(folder & "web.config", "<configuration><appSettings><add key=""conString"" value=""" & conString & """/></appSettings>" &
                              "<system.web><sessionState mode=""StateServer"" stateConnectionString=""tcpip=dbhost:42424""/></system.web></configuration>")

            CallMember(form, "LoadWebConfigData", folder & "web.config")

            Assert.Equal("dbhost", CType(Member(form, "tbSqlServer"), TextBox).Text)
            Assert.Equal("zenmerel", CType(Member(form, "tbSqlDatabase"), TextBox).Text)
            Assert.Equal("pw1", CType(Member(form, "tbDBPassword"), TextBox).Text)
            ' StateServer mode must select rdoIisState, and its stateConnectionString must fill
            ' tbStateConnection.
            Assert.True(CType(Member(form, "rdoIisState"), RadioButton).Checked)
            Assert.Equal("tcpip=dbhost:42424", CType(Member(form, "tbStateConnection"), TextBox).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Finish_AfterFailedTest_WritesWebConfigFromTemplate()
        Dim folder As String = NewFolder()
        ' The template starts with conSource "reg" and InProc session state. Finish must rewrite
        ' both: conSource to "config" and the mode to SQLServer.
        File.WriteAllText(folder & "install-web.config", "<configuration><appSettings><add key=""conSource"" value=""reg""/></appSettings>" &
                          "<system.web><httpRuntime/><sessionState mode=""InProc""/></system.web></configuration>")
        Using form As New frmMain
            GetType(frmMain).GetProperty("ConfigPath", Flags).SetValue(form, folder, Nothing)
            ' "host,port" syntax with port 1, so the database check fails and raises the "Unable
            ' to validate" box. The test requires that Finish still writes web.config after that.
            CType(Member(form, "tbSqlServer"), TextBox).Text = "127.0.0.1,1"
            CType(Member(form, "tbSqlDatabase"), TextBox).Text = "zenmerel"
            CType(Member(form, "tbDBPassword"), TextBox).Text = "pw2"
            ' SQL session state takes its connection from tbStateSqlConnection, which becomes
            ' sqlConnectionString.
            CType(Member(form, "rdoSqlState"), RadioButton).Checked = True
            CType(Member(form, "tbStateSqlConnection"), TextBox).Text = "data source=dbhost;Initial Catalog=ASPState"

            ' The handler is invoked with the form as sender, as a click would.
            Dim texts As List(Of String) = Answering(Sub() CallMember(form, "btnFinish_Click", form, EventArgs.Empty))

            Assert.Contains(texts, Function(t) t.StartsWith("Unable to validate your program database"))
            Dim written As New Xml.XmlDocument
            written.Load(folder & "web.config")
            Dim session As Xml.XmlElement = CType(written.SelectSingleNode("//sessionState"), Xml.XmlElement)
            Assert.Equal("SQLServer", session.GetAttribute("mode"))
            Assert.Equal("data source=dbhost;Initial Catalog=ASPState", session.GetAttribute("sqlConnectionString"))
            Assert.Equal("config", CType(written.SelectSingleNode("//appSettings/add[@key='conSource']"), Xml.XmlElement).GetAttribute("value"))
            Dim conString As String = CType(written.SelectSingleNode("//appSettings/add[@key='conString']"), Xml.XmlElement).GetAttribute("value")
            ' The expected string adds "persist security info=True" between data source and
            ' initial catalog. Both sides go through es, so the stored values are compared in the
            ' same form.
            Assert.Equal(CallMember(form, "es", "packet size=4096;user id=zenmerel_user;data source=127.0.0.1,1;persist security info=True;initial catalog=zenmerel;password=pw2"), conString)
        End Using
    End Sub

    <Fact>
    Public Sub Finish_WithoutTemplate_ReportsMissingInstallWebConfig()
        Dim folder As String = NewFolder()
        Using form As New frmMain
            GetType(frmMain).GetProperty("ConfigPath", Flags).SetValue(form, folder, Nothing)

            Dim texts As List(Of String) = Answering(Sub() CallMember(form, "btnFinish_Click", form, EventArgs.Empty))

            ' The message names the full path of the missing template, and no web.config is
            ' created.
            Assert.Contains(texts, Function(t) t.Contains(folder & "install-web.config"))
            Assert.False(File.Exists(folder & "web.config"))
        End Using
    End Sub

    <Fact>
    Public Sub Load_ByNonAdministrator_WithAutoRun_WritesNoWebConfig()
        Dim folder As String = NewFolder()
        File.WriteAllText(folder & "install-web.config", "<configuration><appSettings/><system.web><httpRuntime/><sessionState mode=""InProc""/></system.web></configuration>")
        ' The current principal is kept, so Finally can restore it and later tests on this thread
        ' do not run as the plain user.
        Dim user As Security.Principal.IPrincipal = Threading.Thread.CurrentPrincipal
        ' Under Mono the Administrator role is root; uid 65534 is the plain user nobody.
        Threading.Thread.CurrentPrincipal = New Security.Principal.WindowsPrincipal(New Security.Principal.WindowsIdentity(New IntPtr(65534)))
        Try
            Using form As New frmMain
                GetType(frmMain).GetProperty("ConfigPath", Flags).SetValue(form, folder, Nothing)
                GetType(frmMain).GetProperty("AutoRun", Flags).SetValue(form, True, Nothing)

                ' ShowDialog runs the form's load path. With AutoRun set, that path alone is
                ' expected to act.
                Dim texts As List(Of String) = Answering(Sub() form.ShowDialog())

                Assert.False(File.Exists(folder & "web.config"))
                ' Exactly one box is shown: the administrator refusal, and nothing else.
                Assert.Equal(New String() {"You must be logged in as Administrator to run this application"}, texts)
            End Using
        Finally
            Threading.Thread.CurrentPrincipal = user
        End Try
    End Sub
End Class
