Imports System.Windows.Forms
Imports Dispatch

' Drives the call search window (ctlCallSearch) and the jobs reached from it and from the main
' window's Reports, Settings and menu items, through their own handlers, against the database of
' scripts/start-db.sh (the seeded dispatcher and calls of db/002-dispatch.sql).
Public Class CallSearchTests
    Implements IDisposable

    ' The group lists Log_On loads are the program's shared state: they go again after each test.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the class instance after every test, pass or fail, so these two lists are
        ' emptied before the next test's Log_On loads them again; anything a test left in them
        ' would otherwise be seen by later tests.
        Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Clear()
        GlobalSettings.Issued_In_Error.Clear()
    End Sub

    ''' <summary>
    ''' Logs on as the seeded dispatcher and prepares the shared state every test relies on. The
    ''' Assert.True checks make a failed log-on or group choice stop the test here, not at some
    ''' later, less clear step. Both shared lists are emptied before Load_Data, so the loaded data
    ''' starts from nothing. The stock themes are copied before the "Default" theme is initialized.
    ''' </summary>
    Private Shared Sub Log_On()
        Dim logon As New frmLogon
        Assert.True(logon.Logon("dispatcher", "dispatch"))
        Assert.True(logon.Select_Groups({0}))
        GlobalSettings.Get_Location_Master()
        Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Clear()
        GlobalSettings.Issued_In_Error.Clear()
        Group_Generic_Call_Data.Load_Data()
        DispatchTests.Copy_Stock_Themes()
        UserSettings.Initilize_Theme("Default")
    End Sub

    ''' <summary>
    ''' Lets queued window messages run (showing, loading, layout, timer ticks). It makes a fixed 20
    ''' passes and waits on no condition, so work that needs more passes than that may not have
    ''' finished when it returns.
    ''' </summary>
    Private Shared Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Controls.Find with True searches the whole control tree below parent by Name, and the first
    ''' match is used. No match throws IndexOutOfRangeException; a match of another type throws
    ''' InvalidCastException.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ' A menu item or tool bar button of the main window (its Friend fields).
    Private Shared Function Item(Of T)(ByVal main As frmMain, ByVal name As String) As T
        ' GetProperty, not GetField, is used because Visual Basic turns a WithEvents field into a
        ' property; the flags reach it whether it is public or not. An unknown name gives Nothing
        ' from GetProperty, so GetValue then throws NullReferenceException.
        Return CType(GetType(frmMain).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).GetValue(main), T)
    End Function

    ' The search as the main window shows it: in a window of its own.
    Private Shared Function Open_Search() As ctlCallSearch
        ' The control fills a plain host form, which is shown modelessly and pumped, so its Load
        ' and handle creation have run before a test touches its controls. Tests close it later
        ' through search.FindForm.Close().
        Dim search As New ctlCallSearch With {.Dock = DockStyle.Fill}
        Dim host As New Form
        host.Controls.Add(search)
        host.Show()
        Pump()
        Return search
    End Function

    ''' <summary>
    ''' Reads the grid's DataTable rather than the rows the grid shows, so the list follows the
    ''' table's row order. Tests use an index in this list as a grid row index, which holds only
    ''' while the grid shows the table rows in that same order.
    ''' </summary>
    Private Shared Function Numbers(ByVal search As ctlCallSearch) As List(Of String)
        Dim grid As DataGridView = Find(Of DataGridView)(search, "dgvCallSearch")
        Return CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("DispatchNumber").ToString).ToList
    End Function

    ' The next dialog of type TForm (with this title) that opens is handled by handle (as the
    ' dispatcher would).
    Public Shared Sub Answer(Of TForm As Form)(ByVal handle As Action(Of TForm), Optional ByVal title As String = Nothing)
        ' A Windows Forms timer ticks on the UI thread whenever messages are pumped, and a modal
        ' dialog pumps them. So this must be armed before the click that opens the dialog, because
        ' that click returns only once the dialog closes. The timer stops before handle runs.
        ' handle may itself open modal dialogs that pump messages, and a timer still running would
        ' find the same form again and handle it twice. Exit For leaves OpenForms at once because
        ' handle may open or close forms. With no match, the timer keeps ticking every 50 ms.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is TForm AndAlso f.Visible AndAlso (title Is Nothing OrElse f.Text = title) Then
                                           timer.Stop()
                                           handle(CType(f, TForm))
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ' Clicks OK in every message box with this title until the returned timer is stopped.
    Public Shared Function Answer_All(ByVal title As String) As Timer
        ' Unlike Answer, this timer is not stopped on a match, so every box with the title is
        ' acknowledged until the caller stops it. The forms are copied with ToList first because
        ' clicking OK closes the box and changes OpenForms during the loop.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If f.Visible AndAlso f.Text = title Then Click(f, "OK")
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ' Clicks the button showing this text in a window (Mono's common dialogs name none).
    Public Shared Sub Click(ByVal window As Control, ByVal text As String)
        ' A depth-first walk over the control tree using an explicit stack. The first button whose
        ' Text equals text exactly is clicked. If no button matches, nothing happens and no error
        ' is raised.
        Dim pending As New Stack(Of Control)({window})
        While pending.Count > 0
            Dim c As Control = pending.Pop()
            If TypeOf c Is Button AndAlso c.Text = text Then
                CType(c, Button).PerformClick()
                Exit Sub
            End If
            For Each child As Control In c.Controls
                pending.Push(child)
            Next
        End While
    End Sub

    ' The text an open window of type TForm shows (its report viewer's text); the window is closed.
    Public Shared Function Window_Text(Of TForm As Form)() As String
        ' Pumps first so the report window has finished showing and filling. Last takes the latest
        ' listed form of type TForm and throws InvalidOperationException if none is open. The Text
        ' of every control in its tree goes on a line of its own, so assertions match text
        ' regardless of which control holds it. Closing the window lets the next call find a newer
        ' one.
        Pump()
        Dim window As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) TypeOf f Is TForm)
        Dim texts As New System.Text.StringBuilder
        Dim pending As New Stack(Of Control)({window})
        While pending.Count > 0
            Dim c As Control = pending.Pop()
            texts.AppendLine(c.Text)
            For Each child As Control In c.Controls
                pending.Push(child)
            Next
        End While
        window.Close()
        Return texts.ToString
    End Function

    ' Answers the next file dialog (Mono's "Save As" window) with this file name.
    Public Shared Sub Save_As(ByVal path As String)
        ' Looks only at the dialog's top-level controls, not nested ones. It takes the combo box
        ' whose text ends in ".csv" to be the file name box, replaces that text with path and
        ' clicks Save. If no such combo box is found, First throws inside the tick.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible AndAlso f.Text = "Save As" Then
                                           timer.Stop()
                                           Dim controls As List(Of Control) = f.Controls.Cast(Of Control).ToList
                                           controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".csv")).Text = path
                                           controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub Search_By_Number_Dates_And_Officer_And_Open_A_Call()
        Log_On()
        ' A call dated on one fixed day, so that the later search from that day to the same day
        ' has a call it must find.
        Dim old As New Security_Call With {.Group_ID = 200, .Location = "Old Hall", .Priority = 3, .Creation_Time = New Date(2020, 3, 4, 10, 0, 0)}
        old.Save_Call()
        Dim search As ctlCallSearch = Open_Search()
        Dim btnSearch As Button = Find(Of Button)(search, "btnSearch")

        Find(Of CheckBox)(search, "cbDispatchNumber").Checked = True
        Find(Of TextBox)(search, "tbDispatchNumber").Text = "26-00002"
        btnSearch.PerformClick()
        Assert.Equal({"26-00002"}, Numbers(search))

        ' New Search resets the criteria, so the number filter from the first search does not also
        ' narrow the date search.
        Find(Of Button)(search, "btnNewSearch").PerformClick()
        Find(Of CheckBox)(search, "chkUseStartDate").Checked = True
        Find(Of CheckBox)(search, "chkUseEndDate").Checked = True
        Find(Of DateTimePicker)(search, "dtpStartDate").Value = New Date(2020, 3, 4)
        Find(Of DateTimePicker)(search, "dtpEndDate").Value = New Date(2020, 3, 4)
        btnSearch.PerformClick()
        Assert.Contains(old.Dispatch_Number, Numbers(search))
        Assert.DoesNotContain("26-00002", Numbers(search))

        Find(Of Button)(search, "btnNewSearch").PerformClick()
        Find(Of RadioButton)(search, "rbOfficer_Specific").Checked = True
        Find(Of ComboBox)(search, "cbOfficer_List").SelectedValue = 202
        btnSearch.PerformClick()
        Assert.Contains("26-00003", Numbers(search))
        Assert.DoesNotContain("26-00001", Numbers(search))

        ' Opening the found (completed) call shows it in the main window's call pane.
        Dim main As New frmMain
        ' The call is opened into the main window through Master_Form, so it must be set before
        ' Open is clicked.
        GroupSettings.Master_Form = main
        Dim grid As DataGridView = Find(Of DataGridView)(search, "dgvCallSearch")
        ' Numbers gives the row order of the grid's table, so its index picks the grid row of
        ' 26-00003.
        grid.Rows(Numbers(search).IndexOf("26-00003")).Selected = True
        Find(Of Button)(search, "btnOpen").PerformClick()
        Assert.Equal(202, GlobalSettings.Active_Call_ID)
        Assert.True(GlobalSettings.Completed_Call)
        Assert.NotNull(main.childCall)
        Assert.Equal("26-00003", main.childCall.ActiveCall.Dispatch_Number)
        main.Close_Current_Call()
        search.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Export_Writes_The_Results_To_Csv()
        Log_On()
        Dim search As ctlCallSearch = Open_Search()
        Find(Of CheckBox)(search, "cbDispatchNumber").Checked = True
        Find(Of TextBox)(search, "tbDispatchNumber").Text = "26-00001"
        Find(Of Button)(search, "btnSearch").PerformClick()
        ' A unique temp name, so runs do not read each other's files. The export writes sibling
        ' files whose names replace ".csv" with a suffix such as "_Calls.csv" or "_Officers.csv",
        ' and those are the files read below.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "export" & Guid.NewGuid.ToString("N") & ".csv")
        ' Armed before Export is clicked because the selection dialog is modal. Inside the
        ' handler, Save_As is armed before OK, since OK opens the Save As dialog and does not
        ' return until it closes.
        Answer(Of frmExportSelection)(Sub(f)
                                          Find(Of CheckBox)(f, "cbCSV").Checked = True
                                          Save_As(path)
                                          Find(Of Button)(f, "btnOK").PerformClick()
                                      End Sub)
        Find(Of Button)(search, "btnExport").PerformClick()
        Dim calls() As String = IO.File.ReadAllLines(path.Replace(".csv", "_Calls.csv"))
        ' Two lines: the header and the one call the number search found.
        Assert.Equal(2, calls.Length)
        Assert.StartsWith("200,Library,North entrance,officer1,dispatcher,,Alarm,", calls(1))
        Assert.Contains(",26-00001,Alarm sounding,1 - High,1,", calls(1))
        Assert.Contains("200,OFFICER1,Unit 1,Oscar,Officer,", IO.File.ReadAllText(path.Replace(".csv", "_Officers.csv")))

        ' A group with advanced notes exports a call's timestamped notes in its note column.
        Dim noted As New Security_Call With {.Group_ID = 200, .Location = "Export Hall", .Priority = 2}
        noted.Save_Call()
        ' The note is written straight to the table through the SQL engine procedure, so the
        ' export must read it from the database.
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", New ArrayList From {New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, "INSERT INTO DispatchAdvancedNote (fk_DispatchCall, fk_User, Note, [TimeStamp], [User]) VALUES (" & noted.ID & ", 200, 'Gate was open', NOW(), 'dispatcher')"}})
        ' The number check box is still checked from the first search, so only the number text
        ' changes.
        Find(Of TextBox)(search, "tbDispatchNumber").Text = noted.Dispatch_Number
        Find(Of Button)(search, "btnSearch").PerformClick()
        Answer(Of frmExportSelection)(Sub(f)
                                          Find(Of CheckBox)(f, "cbExcel").Checked = True
                                          Save_As(path)
                                          Find(Of Button)(f, "btnOK").PerformClick()
                                      End Sub)
        ' The shared group setting is on only for this export, and the Finally turns it off even
        ' if the export throws, so later tests do not export with advanced notes.
        GroupSettings.Use_Advanced_Notes = True
        Try
            Find(Of Button)(search, "btnExport").PerformClick()
        Finally
            GroupSettings.Use_Advanced_Notes = False
        End Try
        Assert.Contains("dispatcher: Gate was open", IO.File.ReadAllLines(path.Replace(".csv", "_Calls.csv"))(1))
        search.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Export_Keeps_A_Vehicle_Note_With_A_Comma_In_Its_Column()
        Log_On()
        Dim held As New Security_Call With {.Group_ID = 200, .Location = "Vehicle Hall", .Priority = 2}
        held.Save_Call()
        ' The vehicle is tied to the call's report through fk_Report, and its note holds a comma.
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", New ArrayList From {New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, "INSERT INTO Vehicle (fk_Report, Plate, Note) SELECT fk_Report, 'XYZ789', 'Dent, left door' FROM DispatchCall WHERE pk_DispatchCall = " & held.ID}})
        Dim search As ctlCallSearch = Open_Search()
        Find(Of CheckBox)(search, "cbDispatchNumber").Checked = True
        Find(Of TextBox)(search, "tbDispatchNumber").Text = held.Dispatch_Number
        Find(Of Button)(search, "btnSearch").PerformClick()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "export" & Guid.NewGuid.ToString("N") & ".csv")
        Answer(Of frmExportSelection)(Sub(f)
                                          Find(Of CheckBox)(f, "cbCSV").Checked = True
                                          Save_As(path)
                                          Find(Of Button)(f, "btnOK").PerformClick()
                                      End Sub)
        Find(Of Button)(search, "btnExport").PerformClick()
        ' A plain comma split. 18 fields means the comma in the note added no extra field. The
        ' note comes back as "Dent; left door", so the comma was written as a semicolon and the
        ' whole note sits in one column.
        Dim vehicle() As String = IO.File.ReadAllLines(path.Replace(".csv", "_Vehicles.csv"))(1).Split(","c)
        Assert.Equal(18, vehicle.Length)
        Assert.Equal("XYZ789", vehicle(1))
        Assert.Equal("Dent; left door", vehicle(7))
        search.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Send_Without_An_Officer_Keeps_The_Typed_Text()
        Log_On()
        Dim main As New frmMain
        ' The texting window opens modelessly, so it is found among the open forms after pumping
        ' rather than answered by a timer.
        Item(Of ToolStripItem)(main, "SendTextMessageToolStripMenuItem").PerformClick()
        Pump()
        Dim texting As frmTexting = Application.OpenForms.OfType(Of frmTexting).Last
        Find(Of TextBox)(texting, "tbMessage").Text = "Call the desk"
        Find(Of Button)(texting, "btnSend").PerformClick()
        ' No officer is chosen, so Send must not clear what the dispatcher typed.
        Assert.Equal("Call the desk", Find(Of TextBox)(texting, "tbMessage").Text)
        texting.Close()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub A_Saved_Search_Opens_Again_And_Is_Deleted()
        Log_On()
        Dim search As ctlCallSearch = Open_Search()
        Find(Of CheckBox)(search, "cbDispatchNumber").Checked = True
        Find(Of TextBox)(search, "tbDispatchNumber").Text = "26-00002"
        Find(Of Button)(search, "btnSearch").PerformClick()
        ' Print Report asks the report's properties, then offers to keep the search under a name.
        Dim name As String = "NUMBER " & Guid.NewGuid.ToString("N")
        ' Both answers are armed before Print Report is clicked. Each timer waits only for its own
        ' form type, so it does not matter which dialog opens first.
        Answer(Of frmReportProperties)(Sub(f) Find(Of Button)(f, "btnOK").PerformClick())
        Answer(Of frmSaveSearch)(Sub(f)
                                     Find(Of TextBox)(f, "tbTitle").Text = name
                                     Find(Of Button)(f, "btnSave").PerformClick()
                                 End Sub)
        Find(Of Button)(search, "btnPrintReport").PerformClick()
        ' The summary window stays open after printing, and Window_Text reads it and then closes
        ' it.
        Assert.Contains("Total Calls", Window_Text(Of frmSummaryDataReportWindow)())

        Find(Of Button)(search, "btnNewSearch").PerformClick()
        Assert.False(Find(Of CheckBox)(search, "cbDispatchNumber").Checked)
        ' Selects the saved search's row by its Name cell and clicks the given button. First
        ' throws if the name is not listed.
        Dim pick As Action(Of frmSavedSearches, String) = Sub(f, button)
                                                              Dim grid As DataGridView = Find(Of DataGridView)(f, "dgvSavedSearches")
                                                              grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Name").Value.ToString = name).Selected = True
                                                              Find(Of Button)(f, button).PerformClick()
                                                          End Sub
        ' Reports > Saved opens the saved search on a search window of its own and prints it.
        Dim main As New frmMain
        ' Three dialogs are chained from one click: the report choice (Saved), then the
        ' saved-search list (Load). Both timers are set before the toolbar button is pressed.
        Answer(Of frmReportSelect)(Sub(f)
                                       Find(Of RadioButton)(f, "rbSaved").Checked = True
                                       Find(Of Button)(f, "btnOK").PerformClick()
                                   End Sub)
        Answer(Of frmSavedSearches)(Sub(f) pick(f, "btnLoad"))
        Item(Of ToolStripItem)(main, "ToolStripButton_Reports").PerformClick()
        ' \b makes "1" a whole number, so "Total Calls | 1" matches but "Total Calls | 12" does
        ' not.
        Assert.Matches("Total Calls \| 1\b", Window_Text(Of frmSummaryDataReportWindow)())
        ' The loaded search lives in its own window titled "Reports", in a control named "Search".
        ' Last takes the newest such window.
        Dim report As ctlCallSearch = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Reports").Controls.Find("Search", True).OfType(Of ctlCallSearch).First
        Assert.True(Find(Of CheckBox)(report, "cbDispatchNumber").Checked)
        Assert.Equal({"26-00002"}, Numbers(report))
        report.FindForm.Close()
        main.Dispose()

        ' Starts at -1 so that if the handler never runs, the assertion fails instead of passing
        ' on a default 0.
        Dim left As Integer = -1
        Answer(Of frmSavedSearches)(Sub(f)
                                        pick(f, "btnDelete")
                                        left = Find(Of DataGridView)(f, "dgvSavedSearches").Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Cells("Name").Value.ToString = name)
                                        Find(Of Button)(f, "btnCancel").PerformClick()
                                    End Sub)
        ' Saved Searches opens modally from the first search window. The handler deletes the row,
        ' counts what is left with the name and cancels, all before this click returns.
        Find(Of Button)(search, "btnSaved").PerformClick()
        Assert.Equal(0, left)
        search.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Reports_24_Hours_Average_And_Location()
        Log_On()
        ' Guid-suffixed locations, so the summary assertions cannot match calls left by other
        ' tests or runs.
        Dim recent As New Security_Call With {.Group_ID = 200, .Location = "Report Hall " & Guid.NewGuid.ToString("N"), .Priority = 2}
        recent.Save_Call()
        ' Only this call is completed. The other stays open and must be left out of the summary.
        recent.Set_Completed(True)
        Dim open As New Security_Call With {.Group_ID = 200, .Location = "Open Hall " & Guid.NewGuid.ToString("N"), .Priority = 2}
        open.Save_Call()
        ' The main window's Reports: the 24-hour report is the summary of the last day's completed calls.
        Dim main As New frmMain
        GroupSettings.Master_Form = main
        ' OK with the dialog's default choice, which gives the 24-hour report.
        Answer(Of frmReportSelect)(Sub(f) Find(Of Button)(f, "btnOK").PerformClick())
        Item(Of ToolStripItem)(main, "ToolStripButton_Reports").PerformClick()
        Dim summary As String = Window_Text(Of frmSummaryDataReportWindow)()
        Assert.Contains("Location: " & recent.Location, summary)
        Assert.DoesNotContain(open.Location, summary)
        ' "Old Hall" calls are created with a date in 2020 by the search test, so they fall
        ' outside the last day.
        Assert.DoesNotContain("Old Hall", summary)

        ' The call average report of call 26-00001: officer 1 was dispatched 5 minutes after the call.
        Dim search As ctlCallSearch = Open_Search()
        Find(Of CheckBox)(search, "cbDispatchNumber").Checked = True
        Find(Of TextBox)(search, "tbDispatchNumber").Text = "26-00001"
        Find(Of Button)(search, "btnSearch").PerformClick()
        Find(Of Button)(search, "btnCallAverageReport").PerformClick()
        ' Window_Text(Of Form) takes the latest listed open form of any type: here, the average
        ' report window just opened.
        Dim average As String = Window_Text(Of Form)()
        ' [^|]* accepts any one column between Library and the 5.0 minutes.
        Assert.Matches("200 \| Alarm \| Library \| [^|]* \| 5\.0 \|", average)

        ' A search of chosen locations also prints the location report.
        Find(Of RadioButton)(search, "rbLocation_Specific").Checked = True
        ' The location tree's first child control is its TreeView. Checking Library under Campus
        ' picks that one location.
        Dim tree As TreeView = CType(Find(Of ctlTree)(search, "ctlLocation_Tree").Controls(0), TreeView)
        tree.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Campus").Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Library").Checked = True
        ' Without the number filter, the location alone decides the results, so 26-00001 (Library)
        ' is found and 26-00002 is not.
        Find(Of CheckBox)(search, "cbDispatchNumber").Checked = False
        Find(Of Button)(search, "btnSearch").PerformClick()
        Assert.Contains("26-00001", Numbers(search))
        Assert.DoesNotContain("26-00002", Numbers(search))
        ' Print_Report(True) opens the location report as well as the summary. Each Window_Text
        ' call picks its own window type and closes it, so the two are read independently.
        search.Print_Report(True)
        Assert.Contains("Campus - Science Hall", Window_Text(Of frmLocationReportWindow)())
        Assert.Contains("Location: Library", Window_Text(Of frmSummaryDataReportWindow)())
        search.FindForm.Close()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub User_Settings_Are_Kept_After_A_Restart()
        Log_On()
        ' The user settings file is saved under this folder, so it must exist before the settings
        ' are saved.
        IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "Settings", "Users"))
        Dim main As New frmMain
        ' Toggles between 14 and 16, so the chosen size always differs from the current one: a
        ' current 14 gives "16", anything else gives "14".
        Dim size As String = If(UserSettings.Font_Size_Notes = 14, "16", "14")
        ' Blue takes the current second, so the colour varies between runs and a value left from
        ' an earlier run is unlikely to pass by chance.
        Dim colour As Drawing.Color = Drawing.Color.FromArgb(255, 12, 34, Now.Second)
        Answer(Of frmUserSettings)(Sub(f)
                                       Find(Of ComboBox)(f, "cbFontSize").SelectedItem = size
                                       ' The dialog's colour is preset through its non-public
                                       ' ColorDialog property. The nested Answer is armed before
                                       ' btnCallBack opens the "Color" dialog, so clicking OK
                                       ' there returns this colour.
                                       CType(GetType(frmUserSettings).GetProperty("ColorDialog", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ColorDialog).Color = colour
                                       Answer(Of Form)(Sub(d) Click(d, "OK"), "Color")
                                       Find(Of Button)(f, "btnCallBack").PerformClick()
                                       Find(Of Button)(f, "btnOK").PerformClick()
                                   End Sub)
        Item(Of ToolStripItem)(main, "UserSettingsToolStripMenuItem").PerformClick()
        ' Saving the settings applies the call background colour to the open main window.
        Assert.Equal(colour.ToArgb, main.BackColor.ToArgb)
        main.Dispose()

        ' A restart loads the user's file again.
        UserSettings.Initilize_Theme("Night")
        UserSettings.Load_User_Settings()
        Assert.Equal(CInt(size), UserSettings.Font_Size_Notes)
        Assert.Equal(colour.ToArgb, UserSettings.Call_Background_Color.ToArgb)
    End Sub

    <Fact>
    Public Sub A_Scheduled_Event_Becomes_A_Pending_Call()
        Log_On()
        Dim main As New frmMain
        GroupSettings.Master_Form = main
        Item(Of ToolStripItem)(main, "ScheduleEventsToolStripMenuItem").PerformClick()
        Pump()
        Dim editor As ctlScheduledEvents = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Scheduled Events").Controls.Find("Scheduled Events", True).OfType(Of ctlScheduledEvents).First
        Dim note As String = "Lock the gym " & Guid.NewGuid.ToString("N")
        ' Two minutes ahead, inside the five minutes of warning the alert timer allows.
        Dim due As Date = Now.AddMinutes(2)
        Answer(Of frmCalendar)(Sub(f)
                                   Find(Of DateTimePicker)(f, "dtpDate").Value = due.Date
                                   Find(Of DateTimePicker)(f, "dtpTime").Value = due
                                   Find(Of Button)(f, "btnDone").PerformClick()
                               End Sub)
        ' The time button opens the calendar modally, and the Answer above fills in the date and
        ' time.
        Find(Of Button)(editor, "btnTime").PerformClick()
        Find(Of ComboBox)(editor, "cbCallType").SelectedValue = 1
        Find(Of ComboBox)(editor, "cbLocation").SelectedValue = 201
        Find(Of ComboBox)(editor, "cbPreAlert").SelectedIndex = 1
        Find(Of TextBox)(editor, "tbNotes").Text = note
        Find(Of Button)(editor, "btnSave").PerformClick()
        Dim events As DataTable = CType(Find(Of DataGridView)(editor, "dgvEvents").DataSource, DataTable)
        ' The saved event is listed, with location 201 shown as "Library".
        Assert.Contains(events.Rows.Cast(Of DataRow), Function(r) r("Note").ToString = note AndAlso r("Location").ToString = "Library")

        ' The main window's alert timer finds the event due within its five minutes' warning.
        Dim alerts As Timer = Answer_All("Event Alert")
        GetType(frmMain).GetMethod("tmrAlert_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {Nothing, EventArgs.Empty})
        alerts.Stop()
        ' The unique note finds exactly the call the event raised.
        Dim raised As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", New ArrayList From {New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, "SELECT pk_DispatchCall, Location, fk_InitialCallType, IsCompleted FROM DispatchCall WHERE Notes = '" & note & "'"}})
        Assert.Equal(1, raised.Rows.Count)
        Assert.Equal("Library", raised.Rows(0)("Location").ToString)
        Assert.Equal(1, CInt(raised.Rows(0)("fk_InitialCallType")))
        ' A one-time event leaves the schedule list once its call is raised.
        Assert.DoesNotContain(Data_Fetcher.Get_Data("Dispatch_V2_Scheduling_GetList", New ArrayList).Rows.Cast(Of DataRow), Function(r) r("Note").ToString = note)

        ' The editor's Event Types keeps the miscellaneous event types (frmEventType).
        Dim kind As String = "Lockout " & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' Set inside the modal handler and checked after the click returns.
        Dim listed As Boolean = False
        Answer(Of frmEventType)(Sub(f)
                                    Find(Of TextBox)(f, "txtEventType").Text = kind
                                    Find(Of Button)(f, "btnAdd").PerformClick()
                                    listed = CType(Find(Of DataGridView)(f, "dgvEventTypes").DataSource, DataTable).Rows.Cast(Of DataRow).Any(Function(r) r("Event_Type").ToString = kind)
                                    Find(Of Button)(f, "btnDone").PerformClick()
                                End Sub)
        Find(Of Button)(editor, "btnEventTypes").PerformClick()
        Assert.True(listed)
        editor.FindForm.Close()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub A_Daily_Event_Missed_Yesterday_Raises_Its_Call_At_Its_Own_Time()
        Log_On()
        Dim main As New frmMain
        GroupSettings.Master_Form = main
        ' Saved for yesterday, an hour later in the day than now, while the program was closed.
        Dim due As Date = Now.AddHours(-23)
        due = New Date(due.Year, due.Month, due.Day, due.Hour, due.Minute, 0)
        Dim note As String = "Check the doors " & Guid.NewGuid.ToString("N")
        Dim scheduled As New clsScheduledEvent With {.Date_Time = due, .Call_Type = 1, .Location = 201, .Specific_Location = "", .Notes = note,
            .Active_Group = GlobalSettings.ActiveGroup.ID, .Pre_Alert = Recurence_Type.Five_Minutes, .Recurring = True, .Recur_Type = 0, .Date_Created = Now.ToString}
        ' The event is saved with a time already past, as if the program had been closed when it
        ' was due.
        scheduled.Save_Event()
        Dim alerts As Timer = Answer_All("Event Alert")
        GetType(frmMain).GetMethod("tmrAlert_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {Nothing, EventArgs.Empty})
        alerts.Stop()
        ' The recurring event is still listed, once, after the tick. It is deleted before the
        ' assertions so that a failing assertion does not leave it scheduled.
        Dim listed As DataRow = Data_Fetcher.Get_Data("Dispatch_V2_Scheduling_GetList", New ArrayList).Rows.Cast(Of DataRow).Single(Function(r) r("Note").ToString = note)
        scheduled.Delete_Event(CInt(listed("pk_Schedule")))
        Dim raised As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", New ArrayList From {New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, "SELECT CallDateTime FROM DispatchCall WHERE Notes = '" & note & "'"}})
        Assert.Equal(1, raised.Rows.Count)
        ' The call carries the event's own time, not the time of the tick, and the next occurrence
        ' is one day after it.
        Assert.Equal(due, CDate(raised.Rows(0)("CallDateTime")))
        Assert.Equal(due.AddDays(1), CDate(listed("CallDateTime")))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub An_Event_Type_Saved_Empty_Keeps_Its_Name()
        Log_On()
        Dim kind As String = "Escort " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim types As New frmEventType
        types.Show()
        Pump()
        Find(Of TextBox)(types, "txtEventType").Text = kind
        Find(Of Button)(types, "btnAdd").PerformClick()
        ' A double click on the type opens it for editing; its text cleared, Save is refused.
        Dim grid As DataGridView = Find(Of DataGridView)(types, "dgvEventTypes")
        Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("EventType").Value.ToString = kind)
        Dim id As String = row.Cells("Event_Id").Value.ToString
        grid.ClearSelection()
        row.Selected = True
        ' Raises the grid's CellContentDoubleClick through its protected method, as a double click
        ' on the type cell would, with the row already selected.
        GetType(DataGridView).GetMethod("OnCellContentDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns("EventType").Index, row.Index)})
        Find(Of TextBox)(types, "txtEventType").Text = ""
        ' The refusal is a message box titled "Event Type". It is acknowledged while Add runs, and
        ' stopped afterwards.
        Dim refused As Timer = Answer_All("Event Type")
        Find(Of Button)(types, "btnAdd").PerformClick()
        refused.Stop()
        types.Close()
        ' Read back from the table by the type's id to show that the refused empty save left the
        ' name unchanged.
        Dim stored As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", New ArrayList From {New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, "SELECT Event_Type FROM DispatchMiscEventType WHERE Event_Id = " & id}})
        Assert.Equal(kind, stored.Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub The_Misc_Call_Log_Shows_The_Quick_Calls()
        Log_On()
        Dim main As New frmMain
        ' The log asks for a start date, answered here as 30 days back.
        Answer(Of frmCalendar)(Sub(f)
                                   Find(Of DateTimePicker)(f, "dtpDate").Value = Date.Today.AddDays(-30)
                                   Find(Of Button)(f, "btnDone").PerformClick()
                               End Sub)
        Item(Of ToolStripItem)(main, "MiscellaneousCallLogToolStripMenuItem").PerformClick()
        Dim log As String = Window_Text(Of frmMiscCallLogReportWindow)()
        ' Only quick calls are in the log: Science Hall's building check appears and Library does
        ' not.
        Assert.Matches("Science Hall \| Building Check", log)
        Assert.DoesNotContain("Library", log)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub A_Report_Number_Is_Made_From_The_Call()
        Log_On()
        Dim theft As New Security_Call With {.Group_ID = 200, .Location = "Report Lot " & Guid.NewGuid.ToString("N"), .Priority = 2, .Initial_Call_Type_ID = 3}
        theft.Save_Call()
        ' Adds a primary officer (202) to the call directly, and the created report is then
        ' expected to belong to that officer.
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", New ArrayList From {New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, "INSERT INTO DispatchedOfficer (fk_DispatchCall, fk_User, fk_Group, DispatchTime, IsPrimary) VALUES (" & theft.ID & ", 202, 200, NOW(), 1)"}})
        Dim main As New frmMain
        GroupSettings.Master_Form = main
        main.Open_Call(theft.ID)
        Dim reference As Label = Find(Of Label)(main.childCall, "lblReportReference")
        Answer(Of frmCreateReport)(Sub(f)
                                       Find(Of ComboBox)(f, "cbReport").SelectedValue = 103
                                       Find(Of Button)(f, "btnOK").PerformClick()
                                   End Sub)
        ' The label's click is raised through Control's protected OnClick, which opens the report
        ' dialog answered above.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(reference, {EventArgs.Empty})
        ' The current year, a hyphen and exactly five digits, anchored at both ends.
        Assert.Matches("^" & Now.Year & "-\d{5}$", reference.Text)
        Dim report As DataTable = Data_Fetcher.Get_Data("ReportGroupAndStatusGet", New ArrayList From {New Object() {"@pk_Report", SqlDbType.UniqueIdentifier, 16, theft.Report_ID}})
        Assert.Equal(202, CInt(report.Rows(0)("fk_User")))
        Assert.Equal(103, CInt(report.Rows(0)("fk_ReportType")))
        main.Close_Current_Call()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub A_Text_Goes_To_The_Officers_Mobile_Through_The_Mail_Relay()
        Log_On()
        ' INSERT IGNORE skips the row if it already exists, so the test can run again on the same
        ' database.
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", New ArrayList From {New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, "INSERT IGNORE INTO DispatchMobileUser (fk_User, MobileNumber, Carrier, Gateway) VALUES (1, '5550100', 'Test', 'sms.localhost')"}})
        ' The mail relay of the mobile settings is 127.0.0.1: a small SMTP listener there takes the text.
        Dim received As New System.Text.StringBuilder
        ' Binding port 25 on loopback needs the port to be free and the right to bind it.
        ' Otherwise Start throws and the test fails here.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 25)
        listener.Start()
        ' A one-connection SMTP server. It greets with 220, answers each command with 250, answers
        ' DATA with 354, then takes message lines until a lone "." (250), and ends on QUIT with
        ' 221. Every line received is kept under a lock for the checks. As a background thread it
        ' cannot keep the test process alive.
        Dim server As New Threading.Thread(Sub()
                                               Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient(), stream As IO.Stream = client.GetStream()
                                                   Dim reader As New IO.StreamReader(stream)
                                                   Dim writer As New IO.StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                   writer.WriteLine("220 localhost")
                                                   Dim inData As Boolean = False
                                                   Do
                                                       Dim line As String = reader.ReadLine()
                                                       If line Is Nothing Then Exit Do
                                                       SyncLock received
                                                           received.AppendLine(line)
                                                       End SyncLock
                                                       If inData Then
                                                           If line = "." Then inData = False : writer.WriteLine("250 OK")
                                                       ElseIf line.StartsWith("DATA") Then
                                                           inData = True : writer.WriteLine("354 Go on")
                                                       ElseIf line.StartsWith("QUIT") Then
                                                           writer.WriteLine("221 Bye") : Exit Do
                                                       Else
                                                           writer.WriteLine("250 OK")
                                                       End If
                                                   Loop
                                               End Using
                                           End Sub) With {.IsBackground = True}
        server.Start()
        Dim main As New frmMain
        Item(Of ToolStripItem)(main, "SendTextMessageToolStripMenuItem").PerformClick()
        Pump()
        Dim texting As frmTexting = Application.OpenForms.OfType(Of frmTexting).Last
        Dim message As String = "Meet at the library " & Guid.NewGuid.ToString("N")
        ' The officer list's values are mobile addresses, the number at the carrier's gateway.
        Find(Of ComboBox)(texting, "cbOfficerList").SelectedValue = "5550100@sms.localhost"
        Find(Of TextBox)(texting, "tbMessage").Text = message
        Find(Of Button)(texting, "btnSend").PerformClick()
        ' Waits up to five seconds for the client to quit before the listener is stopped and the
        ' received text is checked.
        server.Join(5000)
        listener.Stop()
        texting.Close()
        main.Dispose()
        Assert.Contains("RCPT TO:<5550100@sms.localhost>", received.ToString)
        Assert.Contains(message, received.ToString)
    End Sub

    <Fact>
    Public Sub A_Saved_Quick_Key_Runs_Its_Action()
        Log_On()
        Dim main As New frmMain
        Item(Of ToolStripItem)(main, "GroupSettingsToolStripMenuItem").PerformClick()
        Pump()
        Dim settings As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Group Settings")
        Dim tabs As TabControl = settings.Controls.OfType(Of TabControl).First
        tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage).First(Function(p) p.Text = "Quick Keys")
        Pump()
        ' F2 is set to "Search calls" in the Quick Keys grid and kept when the tab is left.
        Dim quickKeys As Control = tabs.SelectedTab.Controls(0)
        Dim grid As DataGridView = Find(Of DataGridView)(quickKeys, "dgvQuickKeys")
        grid.Rows(1).Cells("DispatchShortcutAction").Value = 6
        ' Raises CellEndEdit for column 1, row 1 as if the edit had been finished in the cell.
        GetType(DataGridView).GetMethod("OnCellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(1, 1)})
        GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(quickKeys, {EventArgs.Empty})
        settings.Close()
        ' Reset in memory first, so the 6 after Load_Data must come from what was saved.
        GroupSettings.F2 = 0
        GroupSettings.Load_Data()
        Assert.Equal(6, GroupSettings.F2)

        ' Counted before the key press, so "Search Calls" windows left open by other tests do not
        ' change the result.
        Dim before As Integer = Application.OpenForms.Cast(Of Form).Count(Function(f) f.Text = "Search Calls")
        ' The main window's protected OnKeyDown is invoked with F2, as a key press would be.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {New KeyEventArgs(Keys.F2)})
        Pump()
        Dim searches As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = "Search Calls").ToList
        Assert.Equal(before + 1, searches.Count)
        searches.Last.Close()
        ' The saved F2 is set back to 0 so later tests do not find the key mapped.
        GroupSettings.F2 = 0
        GroupSettings.Save_Data()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub The_Odbc_Tab_Keeps_The_Contact_Source()
        Log_On()
        ' Seeds the stored ODBC settings with DSN "ContactsDSN", which the tab must show when it
        ' is reopened.
        Data_Fetcher.Execute("OdbcQueryUpdate", New ArrayList From {New Object() {"@fk_User", SqlDbType.Int, 4, 200}, New Object() {"@fk_OdbcQueryType", SqlDbType.Int, 4, 100},
                             New Object() {"@DSN", SqlDbType.VarChar, 100, "ContactsDSN"}, New Object() {"@UserName", SqlDbType.VarChar, 100, "reader"},
                             New Object() {"@Password", SqlDbType.VarChar, 100, "secret"}, New Object() {"@IsActive", SqlDbType.Bit, 1, True}})
        Dim main As New frmMain
        ' Opens Group Settings afresh each time and returns the ODBC tab's one control, so the
        ' second call shows what was saved, not what is on screen.
        Dim open_Odbc As Func(Of Control) = Function()
                                                 Item(Of ToolStripItem)(main, "GroupSettingsToolStripMenuItem").PerformClick()
                                                 Pump()
                                                 Dim tabs As TabControl = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Group Settings").Controls.OfType(Of TabControl).First
                                                 tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage).First(Function(p) p.Text = "ODBC")
                                                 Pump()
                                                 Return tabs.SelectedTab.Controls(0)
                                             End Function
        Dim odbc As Control = open_Odbc()
        ' Varies with the current second, so an earlier run's value is unlikely to pass the check.
        Dim table As String = "Contacts" & Now.Second
        Find(Of CheckBox)(odbc, "ckEnableContactODBC").Checked = True
        Find(Of Button)(odbc, "btnSetup").PerformClick()
        Find(Of TextBox)(odbc, "tbTable").Text = table
        Find(Of Button)(odbc, "btnSave").PerformClick()
        odbc.FindForm.Close()

        odbc = open_Odbc()
        Assert.True(Find(Of CheckBox)(odbc, "ckEnableContactODBC").Checked)
        Assert.Equal(table, Find(Of TextBox)(odbc, "tbTable").Text)
        Assert.Equal("ContactsDSN", Find(Of TextBox)(odbc, "tbDSN").Text)
        ' After the contact source is saved, the reopened tab shows the table name but does not
        ' let it be edited.
        Assert.False(Find(Of TextBox)(odbc, "tbTable").Enabled)
        Find(Of CheckBox)(odbc, "ckEnableContactODBC").Checked = False
        odbc.FindForm.Close()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub Dispatch_Employees_Lists_The_Groups_Members()
        Log_On()
        Dim main As New frmMain
        Item(Of ToolStripItem)(main, "ManageDispatchEmployeesToolStripMenuItem").PerformClick()
        Pump()
        Dim window As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Dispatch Employees")
        Dim employees As DataTable = CType(Find(Of DataGridView)(window, "Employees").DataSource, DataTable)
        Assert.Contains(employees.Rows.Cast(Of DataRow), Function(r) r("Badge").ToString = "officer1" AndAlso r("LastName").ToString = "Officer")
        window.Close()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub The_Shift_Reporting_Window_Lists_The_Shifts()
        Log_On()
        Dim main As New frmMain
        ' btnOK is reached as a member of the dialog rather than found by name.
        Answer(Of frmShiftParameterSelection)(Sub(f) f.btnOK.PerformClick())
        Item(Of ToolStripItem)(main, "ShiftSetupToolStripMenuItem1").PerformClick()
        Dim shifts As String = Window_Text(Of frmShiftReportingWindow)()
        Assert.Contains("Officer, Oscar", shifts)
        Assert.Contains("Patrol, Olivia", shifts)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub Review_Opens_A_Call_Read_Only_And_Takes_It_From_The_List()
        Log_On()
        Dim main As New frmMain
        GroupSettings.Master_Form = main
        Item(Of ToolStripItem)(main, "ToolStripButton_Review").PerformClick()
        Pump()
        Dim window As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Review Calls")
        Dim search As ctlCallSearch = window.Controls.Find("Search", True).OfType(Of ctlCallSearch).First
        Assert.True(search.Reviewing)
        Try
            Dim grid As DataGridView = Find(Of DataGridView)(search, "dgvCallSearch")
            ' Counted before opening, because opening a call under review takes it off the list.
            Dim count As Integer = grid.Rows.Count
            grid.Rows(Numbers(search).IndexOf("26-00002")).Selected = True
            Find(Of Button)(search, "btnOpen").PerformClick()
            Assert.Equal("26-00002", main.childCall.ActiveCall.Dispatch_Number)
            Assert.True(GlobalSettings.Read_Only)
            Assert.Equal(count - 1, grid.Rows.Count)
            Assert.DoesNotContain("26-00002", Numbers(search))
            Assert.False(Find(Of TextBox)(main.childCall, "tbLocation2").Enabled)
        Finally
            main.Close_Current_Call()
            GlobalSettings.Read_Only = False
            window.Close()
            window.Dispose()
            main.Dispose()
        End Try
        ' Closing the review window ends reviewing.
        Assert.False(GlobalSettings.Reviewing)
    End Sub

End Class
