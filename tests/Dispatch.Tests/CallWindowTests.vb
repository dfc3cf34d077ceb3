Imports Dispatch
Imports System.Windows.Forms

' Drives the dispatch program from its start (frmMain, its logon) through the officers panel, the
' officer menu and the call window, against the database of scripts/start-db.sh; each test makes
' its own officer or call.
Public Class CallWindowTests

#Region "Helpers"
    ''' <summary>
    ''' Each Application.DoEvents call handles the window messages queued so far, and handling them
    ''' can post more. Ten rounds let the handlers behind a click, a Show or a data binding finish
    ''' before a test reads the controls or the database.
    ''' </summary>
    Private Shared Sub Pump()
        For i As Integer = 1 To 10
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Runs act on the first open form of type T as soon as it shows (a modal dialog); returns the timer that waits for it.</summary>
    Private Shared Function When_Shown(Of T As Form)(ByVal act As Action(Of T)) As Timer
        ' The timer ticks on the UI thread every 50 ms. A modal ShowDialog runs its own message
        ' loop, so ticks still arrive while the caller is blocked inside the PerformClick that
        ' opened the dialog. The callback must therefore be registered before that click. The
        ' caller can keep the returned timer and stop it when the dialog is expected never to
        ' appear.
        Dim timer As New Timer With {.Interval = 50}
        Dim started As Date = Now
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   ' A form can be listed in OpenForms before it is visible, and
                                   ' act should only touch a dialog the user could see. After 20
                                   ' seconds without a match the timer stops itself and act never
                                   ' runs.
                                   If f Is Nothing OrElse Not f.Visible Then
                                       If (Now - started).TotalSeconds > 20 Then timer.Stop()
                                       Return
                                   End If
                                   ' The timer is stopped before act runs. If act clicks something
                                   ' that opens another modal loop, further ticks keep arriving
                                   ' inside act, and without this a second tick would find the
                                   ' same form and run act again.
                                   timer.Stop()
                                   act(f)
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Closes a dialog still open at two ticks in a row (a message box a failing step shows), so
    ''' a test fails instead of waiting; what it closed is written out.
    ''' </summary>
    Private Shared _Watchdog As Timer
    ''' <summary>
    ''' These are the top-level forms the watchdog saw on its previous tick. A form is closed only
    ''' when it is found again on the next tick.
    ''' </summary>
    Private Shared ReadOnly _Seen As New HashSet(Of Form)

    ''' <summary>
    ''' The timer and its Tick handler are created only once per process. Later calls restart the
    ''' existing timer so that a second handler is never attached. The ThreadException handler at
    ''' the end is added on that same first pass only.
    ''' </summary>
    Private Shared Sub Start_Watchdog()
        If _Watchdog IsNot Nothing Then
            _Watchdog.Start()
            Return
        End If
        _Watchdog = New Timer With {.Interval = 3000}
        AddHandler _Watchdog.Tick, Sub()
                                       ' frmMain is excluded, so the watchdog never closes a main
                                       ' window, including a second one opened in the same test.
                                       ' Forms with TopLevel False are skipped as well.
                                       Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.TopLevel AndAlso TypeOf f IsNot frmMain).ToList()
                                       For Each f As Form In open
                                           ' A form present on two consecutive 3000 ms ticks has
                                           ' been open for at least 3 and at most 6 seconds. A
                                           ' dialog answered by When_Shown within a few 50 ms
                                           ' ticks never reaches its second sighting.
                                           If _Seen.Contains(f) Then
                                               Console.WriteLine("closed " & f.GetType.Name & ": " & String.Join(" | ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                               f.Close()
                                           End If
                                       Next
                                       ' _Seen is replaced, not added to, so only forms open at
                                       ' both of the last two ticks count. A form that closes and
                                       ' later reopens starts its count again.
                                       _Seen.Clear()
                                       _Seen.UnionWith(open)
                                   End Sub
        _Watchdog.Start()
        AddHandler Application.ThreadException, Sub(sender, e) Console.WriteLine("unhandled: " & e.Exception.ToString)
    End Sub

    ''' <summary>The main window, started as the program starts it: its logon is answered as a dispatcher would.</summary>
    Private Shared Function Start_Main(Optional ByVal user As String = "dispatcher", Optional ByVal password As String = "dispatch") As frmMain
        ' This is registered before the main window is created because the logon dialog appears
        ' during that step and blocks until it is answered.
        When_Shown(Of frmLogon)(Sub(logon)
                                    logon.tbUserName.Text = user
                                    logon.tbPassword.Text = password
                                    ' OK is pressed twice. The first press submits the name and
                                    ' password, and the dialog is expected to stay open with its
                                    ' group list filled. The second press comes after the first
                                    ' group is checked. SetItemChecked(0) throws if clbGroups is
                                    ' still empty at that point.
                                    logon.btnOK.PerformClick()
                                    logon.clbGroups.SetItemChecked(0, True)
                                    logon.btnOK.PerformClick()
                                End Sub)
        Start_Watchdog()
        DispatchTests.Copy_Stock_Themes()
        GlobalSettings.Issued_In_Error.Clear()   ' kept by an earlier main window of this process
        Dim main As New frmMain
        main.Show()
        Pump()
        ' A non-null officers panel shows the logon finished and the main window built its
        ' children. Select_Officer and several tests read that panel directly.
        Assert.NotNull(main.childOfficers)
        Return main
    End Function

    ''' <summary>Closes the main window and empties what it loaded for the whole program.</summary>
    Private Shared Sub Close_Main(ByVal main As frmMain)
        ' The watchdog is stopped and its memory cleared, so it cannot close a form in the next
        ' test based on a sighting from this one. Start_Main restarts the same timer.
        main.Close()
        _Watchdog.Stop()
        _Seen.Clear()
        ' These tables are shared by the whole process. They are cleared so that the next main
        ' window in this process loads its group data afresh.
        Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Clear()
        GlobalSettings.Issued_In_Error.Clear()
    End Sub

    ''' <summary>
    ''' Calls a protected On* method by reflection to stand in for a user action that has no public
    ''' trigger, such as a double click, a right click or a key press. GetMethod returns Nothing if
    ''' the name is absent, so the Invoke then throws. After the call, Pump lets the resulting
    ''' handlers run.
    ''' </summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {args})
        Pump()
    End Sub

    ''' <summary>
    ''' Sends any SQL text, including INSERT and UPDATE statements, through the stored procedure
    ''' that Data_Fetcher.Get_Data calls. It passes one parameter entry made of name, type, size and
    ''' value. Selects read their result from the returned DataTable, usually at Rows(0)(0).
    ''' </summary>
    Private Shared Function Sql(ByVal text As String) As DataTable
        Dim al As New ArrayList
        al.Add(New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, text})
        Return Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", al)
    End Function

    ''' <summary>A new officer of Campus Security (200), on or off duty; returns the user key.</summary>
    Private Shared Function New_Officer(ByVal onDuty As Boolean) As Integer
        ' Ten hex characters of a new GUID give each officer a unique user name. Tests can then
        ' share the database without clashing, and the key can be found again by that name.
        Dim name As String = "t" & Guid.NewGuid.ToString("N").Substring(0, 10)
        Sql("INSERT INTO [User] ([User], AKA) VALUES ('" & name & "', 'Unit " & name & "')")
        ' The key is read back by the unique name, because the INSERT returns nothing that this
        ' helper uses.
        Dim id As Integer = CInt(Sql("SELECT pk_User FROM [User] WHERE [User] = '" & name & "'").Rows(0)(0))
        ' The user is made a member of group 200 with IsGroup 0, then given a dispatch row in the
        ' same group. AvailableForDispatch is always 1, and the on-duty flag is set from the
        ' argument.
        Sql("INSERT INTO GroupMember (fk_Group, fk_Member, IsGroup) VALUES (200, " & id & ", 0)")
        Sql("INSERT INTO DispatchUser (fk_User, fk_Group, IsOnDuty, AvailableForDispatch) VALUES (" & id & ", 200, " & If(onDuty, 1, 0) & ", 1)")
        Return id
    End Function

    ''' <summary>Selects the officer's row in the officers panel and returns its index.</summary>
    Private Shared Function Select_Officer(ByVal main As frmMain, ByVal officer As Integer) As Integer
        ' The officer was added straight into the database, so the lists are refreshed first.
        ' Showing officers who are not on duty makes off-duty officers findable as well.
        main.Force_Master_Lists_Refresh()
        main.childOfficers.ckShowNotOnDuty.Checked = True
        Pump()
        Dim grid As DataGridView = main.childOfficers.dgvOfficers
        For Each row As DataGridViewRow In grid.Rows
            ' Rows are matched on the fk_User cell, which must hold a value convertible to
            ' Integer.
            If CInt(row.Cells("fk_User").Value) = officer Then
                grid.ClearSelection()
                row.Selected = True
                ' Only this row stays selected, and its index becomes the row argument of the cell
                ' events that tests raise next.
                Return row.Index
            End If
        Next
        ' An officer missing from the panel is reported as a test failure rather than returning an
        ' index such as -1.
        Throw New Xunit.Sdk.XunitException("officer " & officer & " is not in the officers panel")
    End Function
#End Region

    <Fact>
    Public Sub An_Officer_Is_Dispatched_And_His_Times_Are_Recorded()
        Dim main As frmMain = Start_Main()
        Try
            Dim officer As Integer = New_Officer(True)
            main.ToolStripButton_New.PerformClick()
            main.childCall.tbLocation2.Text = "Dispatch Hall " & officer
            main.ToolStripButton_Save.PerformClick()
            ' Saving a new call sets the global active call ID. A value of 0 or less would mean
            ' the save did not store it.
            Dim callId As Integer = GlobalSettings.Active_Call_ID
            Assert.True(callId > 0)

            ' A double click on the on-duty officer dispatches him to the open call, which goes Active.
            Dim index As Integer = Select_Officer(main, officer)
            ' The event arguments are (columnIndex, rowIndex). Column 1 is a cell of the officer's
            ' row and not the header column, which has index -1.
            Raise(main.childOfficers.dgvOfficers, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, index))
            ' Exactly one active DispatchedOfficer row for this officer and call is expected. Zero
            ' or two rows both fail.
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM DispatchedOfficer WHERE IsActivelyDispatched = 1 AND fk_User = " & officer & " AND fk_DispatchCall = " & callId).Rows(0)(0)))
            ' The active calls child holds its grid as its first control, and the new call's key
            ' must be among that grid's rows.
            Assert.Contains(CType(main.childActiveSecurityCalls.Controls(0), DataGridView).Rows.Cast(Of DataGridViewRow)(), Function(r) CInt(r.Cells("pk_DispatchCall").Value) = callId)
            Assert.Equal(1, main.childCall.Dispatched_Officers.dgvDispatchedOfficers.RowCount)

            ' The officer menu holds a line of times for the call: en route, arrived, cleared.
            Dim menu As New frmContextMenu With {.Officer = New clsOfficer}
            menu.Officer.Load_Officer(officer, 200)
            Assert.True(menu.Officer.Is_On_Duty)
            Assert.Equal(callId, menu.Officer.Officer_Active_Call)
            menu.Show()
            Pump()
            ' Single fails unless the menu shows exactly one call line, which is expected because
            ' the new officer is on one call.
            Dim line As ctlCallMenu = menu.Controls.OfType(Of ctlCallMenu)().Single()
            Raise(line.lblEnRoute, "OnClick", EventArgs.Empty)
            Raise(line.lblArrived, "OnClick", EventArgs.Empty)
            ' Every DispatchedOfficer row for this officer is checked through Rows(0). That is
            ' enough because the officer is new and has exactly one dispatch.
            Dim times As DataRow = Sql("SELECT * FROM DispatchedOfficer WHERE fk_User = " & officer).Rows(0)
            Assert.False(IsDBNull(times("EnRouteTime")))
            Assert.False(IsDBNull(times("ArrivalTime")))
            Assert.True(IsDBNull(times("CompletedTime")))
            ' Completed is clicked only after the other two times are checked. Its effect is
            ' checked after reading the row again, because the earlier DataRow holds the old
            ' values.
            Raise(line.lblCompleted, "OnClick", EventArgs.Empty)
            menu.Close()
            times = Sql("SELECT * FROM DispatchedOfficer WHERE fk_User = " & officer).Rows(0)
            Assert.False(IsDBNull(times("CompletedTime")))
            ' Completing the call line is expected to end the active dispatch as well as record
            ' CompletedTime.
            Assert.Equal(False, times("IsActivelyDispatched"))
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub The_Officer_Menu_Puts_An_Officer_Off_And_On_Duty_And_Sets_His_Area()
        Dim main As frmMain = Start_Main()
        Try
            Dim officer As Integer = New_Officer(True)
            ' An open shift, with no EndShift, is inserted so that going off duty has a shift to
            ' close.
            Sql("INSERT INTO DispatchShift (fk_Officer, fk_Group, StartShift) VALUES (" & officer & ", 200, NOW())")
            ' The officer starts on duty, so the first pass of the duty button turns him off duty
            ' (False) and the second turns him back on (True).
            For Each expected As Boolean In {False, True}
                Dim index As Integer = Select_Officer(main, officer)
                ' The menu opens modally from the right click, so the button press is registered
                ' before the event is raised.
                When_Shown(Of frmContextMenu)(Sub(m) m.btnDuty.PerformClick())
                ' The arguments are (column, row, x, y, mouse event), and a right button press is
                ' what opens the menu.
                Raise(main.childOfficers.dgvOfficers, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(1, index, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)))
                Assert.Equal(expected, Sql("SELECT IsOnDuty FROM DispatchUser WHERE fk_User = " & officer).Rows(0)(0))
            Next
            ' Off duty closed the shift, on duty opened a new one.
            Dim shifts As DataTable = Sql("SELECT EndShift FROM DispatchShift WHERE fk_Officer = " & officer & " ORDER BY pk_DispatchShift")
            ' Two shifts are expected, ordered by key. The inserted shift is now closed, and the
            ' one opened by going back on duty has no EndShift yet.
            Assert.Equal(2, shifts.Rows.Count)
            Assert.False(IsDBNull(shifts.Rows(0)(0)))
            Assert.True(IsDBNull(shifts.Rows(1)(0)))

            ' Area: the menu's Area button opens the officer's area window.
            Dim area As Integer = CInt(Sql("SELECT pk_AreaBeatSector FROM AreaBeatSector WHERE AreaBeatSector = 'SOUTH CAMPUS'").Rows(0)(0))
            Dim row As Integer = Select_Officer(main, officer)
            ' The area window opens modally from the menu's button, so its handler is registered
            ' inside the menu's act before btnArea is clicked.
            When_Shown(Of frmContextMenu)(Sub(m)
                                              When_Shown(Of frmOfficerArea)(Sub(a)
                                                                                a.cbAreas.SelectedValue = area
                                                                                a.btnOk.PerformClick()
                                                                            End Sub)
                                              m.btnArea.PerformClick()
                                          End Sub)
            Raise(main.childOfficers.dgvOfficers, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(1, row, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)))
            ' The officer is selected again, which also refreshes the lists, so the grid shows the
            ' area just stored.
            Select_Officer(main, officer)
            Assert.Equal("SOUTH CAMPUS", main.childOfficers.dgvOfficers.SelectedRows(0).Cells("AreaBeatSector").Value)
        Finally
            Close_Main(main)
        End Try
    End Sub

    ''' <summary>A new call of the main window, saved with this location; returns its key.</summary>
    Private Shared Function New_Call(ByVal main As frmMain, ByVal location As String) As Integer
        ' The location is typed after New and before Save, so the first save of the call stores
        ' it. The saved call's key is then read from the global active call ID.
        main.ToolStripButton_New.PerformClick()
        main.childCall.tbLocation2.Text = location
        main.ToolStripButton_Save.PerformClick()
        Return GlobalSettings.Active_Call_ID
    End Function

    ''' <summary>The part the call window placed on this tab (or panel), the tab brought to the front.</summary>
    Private Shared Function Part_Of(Of T As Control)(ByVal page As Control) As T
        ' A TabPage is brought to the front before its control is looked up. The following Pump
        ' lets anything the call window does on a tab change run first. A panel is used as it is.
        ' Single throws unless exactly one control of type T sits on the page.
        If TypeOf page Is TabPage Then CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
        Pump()
        Return page.Controls.OfType(Of T)().Single()
    End Function

    Private Shared Function Rows_Of(ByVal grid As DataGridView) As DataRowCollection
        ' The cast needs the grid to be bound directly to a DataTable. Reading bound rows also
        ' includes any rows the grid does not display.
        Return CType(grid.DataSource, DataTable).Rows
    End Function

    <Fact>
    Public Sub The_Call_Window_Keeps_Its_Contacts_Vehicles_Agencies_And_Notes()
        Dim main As frmMain = Start_Main()
        Try
            Dim location As String = "Contact Hall " & Guid.NewGuid.ToString("N")
            Dim callId As Integer = New_Call(main, location)
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)

            ' A person, a business and an agency representative, each through the contact window.
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.tbFirstName.Text = "Pat"
                                                 f.tbLastName.Text = "Witness"
                                                 f.tbPhone.Text = "555-0100"
                                                 f.btnPhoneAdd.PerformClick()
                                                 f.tbOtherNumber.Text = "S1234567"
                                                 f.btnOtherAdd.PerformClick()
                                                 f.btnOK.PerformClick()
                                             End Sub)
            ' Each Add opens the contact dialog modally, and the When_Shown just above it fills
            ' that dialog and presses OK.
            contacts.btnAdd.PerformClick()
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.TabControl_Entity.SelectedTab = f.TabPage_Business
                                                 f.tbBusinessName.Text = "Corner Store"
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.TabControl_Entity.SelectedTab = f.TabPage_Agency
                                                 f.tbRepLastName.Text = "Liaison"
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            ' The expected order is the order in which the contacts were added: person, business,
            ' then agency representative. A type shown is derived from the tab chosen in the
            ' dialog.
            Dim names As String = String.Join("|", Rows_Of(contacts.dgvContacts).Cast(Of DataRow).Select(Function(r) r("Name").ToString & "/" & r("EntityType").ToString))
            Assert.Equal("Pat Witness/PERSON|Corner Store/BUSINESS|Liaison/AGENCY REPRESENTATIVE", names)

            ' The person's details.
            contacts.dgvContacts.Rows(0).Selected = True
            Dim shownName As String = ""
            When_Shown(Of frmContactDetails)(Sub(f)
                                                 ' The details dialog is expected to list this call
                                                 ' in its reports grid, so the location of row 0 must
                                                 ' be the one this test created.
                                                 shownName = f.tbFirstName.Text & " " & f.tbLastName.Text & " " & Rows_Of(f.dgvReports)(0)("Location").ToString
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnDetails.PerformClick()
            Assert.Equal("Pat Witness " & location, shownName)
            ' The phone and the other ID were each added through their own button in the dialog.
            ' They are checked in their own tables, keyed by the person's entity key.
            Dim person As Integer = CInt(Rows_Of(contacts.dgvContacts)(0)("pk_Entity"))
            Assert.Equal("555-0100", Sql("SELECT PhoneNumber FROM EntityPhone WHERE fk_Entity = " & person).Rows(0)(0))
            Assert.Equal("S1234567", Sql("SELECT Number FROM EntityOtherID WHERE fk_Entity = " & person).Rows(0)(0))

            ' A vehicle, an outside agency and a note.
            Dim vehicles As ctlVehicles = Part_Of(Of ctlVehicles)(main.childCall.Tab_Page_Vehicles)
            vehicles.tbPlate.Text = "ABC123"
            vehicles.tbModel.Text = "Sedan"
            vehicles.btnAdd.PerformClick()
            Dim agencies As ctlExternalAgencyContactList = Part_Of(Of ctlExternalAgencyContactList)(main.childCall.Tab_Page_External_Agency_Contacts)
            When_Shown(Of frmAddEditAgencyContact)(Sub(f)
                                                       ' The agency location is loaded into the tree before
                                                       ' OK, because the dialog needs a location chosen to
                                                       ' save the contact.
                                                       f.CtlTreeExternalAgency.Load_Agency_Location(1)
                                                       f.tbAgentName.Text = "Sgt. Outside"
                                                       f.btnOK.PerformClick()
                                                   End Sub)
            agencies.btnAdd.PerformClick()
            Dim notes As ctlAdvancedNotes = Part_Of(Of ctlAdvancedNotes)(main.childCall.pnlNotes)
            notes.tbNote.Text = "Suspect left northbound"
            notes.btnAdd.PerformClick()

            ' Closed and opened again, the call shows all of them.
            main.ToolStripButton_Close.PerformClick()
            main.Open_Call(callId)
            Pump()
            Assert.Equal(3, Rows_Of(Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).dgvContacts).Count)
            Assert.Equal("ABC123", Rows_Of(Part_Of(Of ctlVehicles)(main.childCall.Tab_Page_Vehicles).dgvVehicles)(0)("Plate"))
            Assert.Equal("Sgt. Outside", Rows_Of(Part_Of(Of ctlExternalAgencyContactList)(main.childCall.Tab_Page_External_Agency_Contacts).dgvAgencies)(0)("ContactName"))
            Assert.Equal("Suspect left northbound", Part_Of(Of ctlAdvancedNotes)(main.childCall.pnlNotes).pnlNotes.Controls.OfType(Of ctlNote).Single().Note)
            ' The call information text is expected to include the location typed when the call
            ' was made.
            Assert.Contains(location, Part_Of(Of ctlCallInformation)(main.childCall.Tab_Page_Call_Info).tbInformation.Text)
        Finally
            Close_Main(main)
        End Try
    End Sub

    ''' <summary>A note's heading shows its time stamp with the date in the stored date format.</summary>
    <Fact>
    Public Sub An_Agency_Edited_Without_A_Contact_Time_Keeps_None()
        Dim main As frmMain = Start_Main()
        Try
            Dim callId As Integer = New_Call(main, "Agency Hall " & Guid.NewGuid.ToString("N"))
            Dim agencies As ctlExternalAgencyContactList = Part_Of(Of ctlExternalAgencyContactList)(main.childCall.Tab_Page_External_Agency_Contacts)
            When_Shown(Of frmAddEditAgencyContact)(Sub(f)
                                                       f.CtlTreeExternalAgency.Load_Agency_Location(1)
                                                       f.tbAgentName.Text = "Sgt. Later"
                                                       f.btnOK.PerformClick()
                                                   End Sub)
            agencies.btnAdd.PerformClick()
            ' The agency just added is selected, and Edit opens the same dialog. Pressing OK there
            ' without changes saves it again.
            agencies.dgvAgencies.Rows(0).Selected = True
            When_Shown(Of frmAddEditAgencyContact)(Sub(f) f.btnOK.PerformClick())
            agencies.btnEdit.PerformClick()
            ' The agency's ContactTime is looked up through the call's report. It must still be
            ' NULL after an edit that gave no contact time.
            Assert.True(IsDBNull(Sql("SELECT a.ContactTime FROM DispatchCall c JOIN ReportAgency a ON a.fk_Report = c.fk_Report WHERE c.pk_DispatchCall = " & callId).Rows(0)(0)))
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Notes_Time_Stamp_Shows_Its_Date()
        Dim main As frmMain = Start_Main()
        Try
            New_Call(main, "Note Hall " & Guid.NewGuid.ToString("N"))
            Dim notes As ctlAdvancedNotes = Part_Of(Of ctlAdvancedNotes)(main.childCall.pnlNotes)
            notes.tbNote.Text = "Door found open"
            notes.btnAdd.PerformClick()
            Dim note As ctlNote = notes.pnlNotes.Controls.OfType(Of ctlNote).Single()
            ' The heading is expected to start with the note's own Time_Stamp written in the fixed
            ' invariant format, followed by " : ". That format has month and day without leading
            ' zeros, a two-digit 12-hour clock and AM or PM.
            Assert.StartsWith(note.Time_Stamp.ToString("M/d/yyyy hh:mm tt", Globalization.CultureInfo.InvariantCulture) & " : ", note.lblNote.Text)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Quick_Call_Is_Listed_Under_Quick_Calls()
        Dim main As frmMain = Start_Main()
        Try
            ' The Quick button is expected to start a call whose category is "Quick", and this is
            ' checked before the location is typed and the call saved.
            main.ToolStripButton_Quick.PerformClick()
            Assert.Equal("Quick", main.childCall.Call_Category)
            main.childCall.tbLocation2.Text = "Quick Hall " & Guid.NewGuid.ToString("N")
            main.ToolStripButton_Save.PerformClick()
            Dim callId As Integer = GlobalSettings.Active_Call_ID
            ' The quick call must appear in the quick calls grid and not in the active security
            ' calls grid.
            Assert.Contains(CType(main.childQuick.Controls(0), DataGridView).Rows.Cast(Of DataGridViewRow)(), Function(r) CInt(r.Cells("pk_DispatchCall").Value) = callId)
            Assert.DoesNotContain(CType(main.childActiveSecurityCalls.Controls(0), DataGridView).Rows.Cast(Of DataGridViewRow)(), Function(r) CInt(r.Cells("pk_DispatchCall").Value) = callId)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Renamed_Caption_Shows_In_The_Next_Call_Window()
        Dim main As frmMain = Start_Main()
        Try
            main.ToolStripButton_New.PerformClick()
            Dim caption As TextBox = main.childCall.labelLocation
            Assert.Equal("Location", caption.Text)
            ' A double click makes the caption editable, and pressing Return makes it read only
            ' again. Both steps are raised directly because these handlers have no public trigger.
            Raise(caption, "OnDoubleClick", EventArgs.Empty)
            Assert.False(caption.ReadOnly)
            caption.Text = "Building"
            Raise(caption, "OnKeyDown", New KeyEventArgs(Keys.Return))
            Assert.True(caption.ReadOnly)
            ' The call window is closed and a new one opened, so the caption is read from stored
            ' settings, not from the control just edited.
            main.ToolStripButton_Close.PerformClick()
            main.ToolStripButton_New.PerformClick()
            Assert.Equal("Building", main.childCall.labelLocation.Text)
        Finally
            ' The custom caption is reset in Finally, even when the test fails, so later tests see
            ' the "Location" caption again.
            Sql("UPDATE DispatchLabelTitles SET CustomValue = NULL WHERE Label = 'labelLocation'")
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Call_Locked_By_Another_User_Opens_Read_Only()
        Dim main As frmMain = Start_Main()
        Try
            Dim location As String = "Locked Hall " & Guid.NewGuid.ToString("N")
            Dim callId As Integer = New_Call(main, location)
            ' A person, a vehicle and an agency's contact, whose Edit, Save and Remove are on for the call's holder.
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.tbLastName.Text = "Held"
                                                 f.btnOK.PerformClick()
                                             End Sub)
            Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).btnAdd.PerformClick()
            ' The vehicle is added with empty fields. All the test needs is a row whose Save and
            ' Remove buttons can be checked.
            Part_Of(Of ctlVehicles)(main.childCall.Tab_Page_Vehicles).btnAdd.PerformClick()
            When_Shown(Of frmAddEditAgencyContact)(Sub(f)
                                                       f.CtlTreeExternalAgency.Load_Agency_Location(1)
                                                       f.tbAgentName.Text = "Sgt. Held"
                                                       f.btnOK.PerformClick()
                                                   End Sub)
            Part_Of(Of ctlExternalAgencyContactList)(main.childCall.Tab_Page_External_Agency_Contacts).btnAdd.PerformClick()
            ' The parts are looked up again on each call. After the call is reopened, the buttons
            ' returned are those of the window then shown, not the ones from before.
            Dim changers As Func(Of Button()) = Function()
                                                    Dim c = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts), v = Part_Of(Of ctlVehicles)(main.childCall.Tab_Page_Vehicles)
                                                    Dim a = Part_Of(Of ctlExternalAgencyContactList)(main.childCall.Tab_Page_External_Agency_Contacts)
                                                    Return {c.btnEdit, c.btnRemove, v.btnSave, v.btnRemove, a.btnEdit, a.btnRemove}
                                                End Function
            Assert.True(changers().All(Function(b) b.Enabled))
            main.ToolStripButton_Close.PerformClick()
            ' Setting another editor directly in the database makes the next open see the call as
            ' held by someone else.
            Sql("UPDATE DispatchCall SET fk_CurrentEditor = 1 WHERE pk_DispatchCall = " & callId)
            main.Open_Call(callId)
            Assert.True(main.childCall.lblReadOnly.Visible)
            ' The read-only label is expected to name the holder set on the line above.
            Assert.Equal("Read only: admin", main.childCall.lblReadOnly.Text)
            Assert.False(main.childCall.tbLocation2.Enabled)
            Assert.False(Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).btnAdd.Enabled)
            ' Nor its records: Edit, Save and Remove are off, an Edit by double-click on a row changes nothing; Details stays.
            Assert.False(changers().Any(Function(b) b.Enabled))
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            Assert.True(contacts.btnDetails.Enabled)
            contacts.dgvContacts.Rows(0).Selected = True
            ' The timer is kept so it can be stopped after the double click. If no dialog appears,
            ' as expected, a running timer could otherwise answer a dialog shown later in the
            ' test.
            Dim edit As Timer = When_Shown(Of frmAddEditContact)(Sub(f)
                                                                     f.tbLastName.Text = "Changed"
                                                                     f.btnOK.PerformClick()
                                                                 End Sub)
            Raise(contacts.dgvContacts, "OnDoubleClick", EventArgs.Empty)
            edit.Stop()
            Dim agencies As DataGridView = Part_Of(Of ctlExternalAgencyContactList)(main.childCall.Tab_Page_External_Agency_Contacts).dgvAgencies
            agencies.Rows(0).Selected = True
            edit = When_Shown(Of frmAddEditAgencyContact)(Sub(f)
                                                             f.tbAgentName.Text = "Changed"
                                                             f.btnOK.PerformClick()
                                                         End Sub)
            Raise(agencies, "OnDoubleClick", EventArgs.Empty)
            edit.Stop()
            ' Both the contact's last name and the agency's contact name must still hold the
            ' values given before the lock. That shows neither double click saved anything.
            Assert.Equal("Held Sgt. Held", Sql("SELECT CONCAT(e.LastName, ' ', a.ContactName) FROM DispatchCall c JOIN Entity e ON e.fk_Report = c.fk_Report JOIN ReportAgency a ON a.fk_Report = c.fk_Report WHERE c.pk_DispatchCall = " & callId).Rows(0)(0))
            main.childCall.tbLocation2.Text = "Changed"
            main.ToolStripButton_Save.PerformClick()
            ' The stored location must not change even though the text box was changed and Save
            ' was pressed.
            Assert.Equal(location, Sql("SELECT Location FROM DispatchCall WHERE pk_DispatchCall = " & callId).Rows(0)(0))
            ' Neither Complete (also a quick key's action) nor Delete touches it or its editor's lock.
            Assert.False(main.ToolStripButton_Complete.Enabled)
            Assert.False(main.ToolStripButton_Delete.Enabled OrElse main.DeleteCallToolStripMenuItem.Enabled)
            ' A disabled button ignores PerformClick, so the private handler is called by
            ' reflection. This stands in for a quick key that reaches Complete_Call without the
            ' button.
            main.GetType().GetMethod("Complete_Call", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, {main, EventArgs.Empty})
            Dim stored As DataRow = Sql("SELECT IsCompleted, IsDeleted, fk_CurrentEditor FROM DispatchCall WHERE pk_DispatchCall = " & callId).Rows(0)
            ' The three stored values are joined as strings, so one assertion checks that the call
            ' is not completed, not deleted, and still held by editor 1.
            Assert.Equal("False False 1", stored(0).ToString & " " & stored(1).ToString & " " & stored(2).ToString)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Completed_Call_Held_By_Another_Dispatcher_Is_Not_Reopened()
        Dim main As frmMain = Start_Main()
        Try
            Dim callId As Integer = New_Call(main, "Held Hall " & Guid.NewGuid.ToString("N"))
            ' The call is completed by this dispatcher, then handed to a new user in the database,
            ' so the reopen is tried on a call held by someone else.
            main.ToolStripButton_Complete.PerformClick()
            Dim other As Integer = New_Officer(True)
            Sql("UPDATE DispatchCall SET fk_CurrentEditor = " & other & " WHERE pk_DispatchCall = " & callId)
            main.Open_Call(callId)
            Assert.True(GlobalSettings.Read_Only)
            Assert.False(main.ToolStripButton_Reopen.Enabled)
            ' Reopen_Call is called by reflection because its button is disabled. The stored row
            ' must still be completed and still held by the other user.
            main.GetType().GetMethod("Reopen_Call", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, {main, EventArgs.Empty})
            Dim stored As DataRow = Sql("SELECT IsCompleted, fk_CurrentEditor FROM DispatchCall WHERE pk_DispatchCall = " & callId).Rows(0)
            Assert.Equal("True " & other, stored(0).ToString & " " & stored(1).ToString)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Call_Reopened_By_Its_Holder_Stays_Locked_Until_Closed()
        Dim mainA As frmMain = Start_Main()
        Dim mainB As frmMain = Nothing
        Try
            Dim location As String = "Reopened Hall " & Guid.NewGuid.ToString("N")
            Dim callId As Integer = New_Call(mainA, location)
            mainA.ToolStripButton_Complete.PerformClick()
            ' A completes the call, opens it again and reopens it, so A holds it as editable.
            mainA.Open_Call(callId)
            mainA.ToolStripButton_Reopen.PerformClick()
            ' B, at another desk, opens it read only; B's Save, Complete and Delete change nothing.
            mainB = Start_Main("admin", "admin")
            mainB.Open_Call(callId)
            Assert.Equal("Read only: dispatcher", mainB.childCall.lblReadOnly.Text)
            mainB.childCall.tbLocation2.Text = "Changed"
            ' B's Save, Complete and Delete handlers are called directly by reflection. None of
            ' them may change the stored row.
            For Each handler As String In {"Save_Call", "Complete_Call", "Delete_Call"}
                mainB.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(mainB, {mainB, EventArgs.Empty})
            Next
            Dim stored As DataRow = Sql("SELECT Location, IsCompleted, IsDeleted, fk_CurrentEditor FROM DispatchCall WHERE pk_DispatchCall = " & callId).Rows(0)
            ' ItemArray joins the location, the two flags and the editor in column order. The row
            ' must match the values A left.
            Assert.Equal(location & " False False 200", String.Join(" ", stored.ItemArray))
            ' A closes it (its own program's call state), then B opens it editable.
            GlobalSettings.Call_Locked = False
            GlobalSettings.Active_Call_ID = callId
            mainA.ToolStripButton_Close.PerformClick()
            ' Once A's lock is released, B opens the call editable and its Save button is enabled.
            mainB.Open_Call(callId)
            Assert.False(GlobalSettings.Read_Only)
            Assert.True(mainB.ToolStripButton_Save.Enabled)
        Finally
            ' B is closed first, in Finally, and only if it was created. A is always closed after
            ' it.
            If mainB IsNot Nothing Then Close_Main(mainB)
            Close_Main(mainA)
        End Try
    End Sub

    <Fact>
    Public Sub A_New_Call_Shows_Its_Dispatch_Number_After_Its_First_Save()
        Dim main As frmMain = Start_Main()
        Try
            Dim callId As Integer = New_Call(main, "Number Hall")
            ' The number shown after the first save must be the one stored in the database for
            ' that call.
            Assert.Equal(Sql("SELECT DispatchNumber FROM DispatchCall WHERE pk_DispatchCall = " & callId).Rows(0)(0), main.childCall.lblDispatchNumber.Text)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub The_Officers_Panel_Filters_By_Group_And_Duty_And_Hides_Columns()
        Dim main As frmMain = Start_Main()
        Try
            Dim onDuty As Integer = New_Officer(True)
            Dim offDuty As Integer = New_Officer(False)
            main.Force_Master_Lists_Refresh()
            Dim officers As frmOfficers = main.childOfficers
            Dim shown As Func(Of List(Of Integer)) = Function() officers.dgvOfficers.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("fk_User").Value)).ToList()
            ' Only group 200 is shown. The on-duty officer appears, and the off-duty one appears
            ' only while ckShowNotOnDuty is checked.
            officers.cbGroups.SelectedValue = 200
            Pump()
            Assert.Contains(onDuty, shown())
            Assert.DoesNotContain(offDuty, shown())
            officers.ckShowNotOnDuty.Checked = True
            Pump()
            Assert.Contains(offDuty, shown())
            officers.ckShowNotOnDuty.Checked = False
            Pump()
            Assert.DoesNotContain(offDuty, shown())

            ' The right click menu's Hide/Show Columns hides an unchecked column.
            Assert.True(officers.dgvOfficers.Columns("LastName").Visible)
            When_Shown(Of frmHideShowAvailable)(Sub(f)
                                                    ' The checklist shows display names, so the item is
                                                    ' found by "Last Name". If it is missing, IndexOf
                                                    ' returns -1 and SetItemChecked throws.
                                                    f.clbColumns.SetItemChecked(f.clbColumns.Items.IndexOf("Last Name"), False)
                                                    f.btnDone.PerformClick()
                                                End Sub)
            ' The first item of the grid's context menu opens the Hide/Show Columns dialog, which
            ' is answered by the handler above.
            officers.dgvOfficers.ContextMenu.MenuItems(0).PerformClick()
            Assert.False(officers.dgvOfficers.Columns("LastName").Visible)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Dispatch_Notifies_The_Officers_Mobile_Where_The_Group_Asks()
        ' The group flag is set before the main window starts and reset in Finally, so other tests
        ' see the group as it was.
        Sql("UPDATE DispatcherGroup SET SilentDispatch = 1 WHERE pk_DispatcherGroup = 200")
        Dim main As frmMain = Start_Main()
        Try
            Dim officer As Integer = New_Officer(True)
            ' The officer gets a mobile user row with AutoNotify on, so the dispatch has someone
            ' to notify.
            Sql("INSERT INTO DispatchMobileUser (fk_User, AutoNotify, NotificationType) VALUES (" & officer & ", 1, 2)")
            Dim callId As Integer = New_Call(main, "Mobile Hall " & officer)
            Dim index As Integer = Select_Officer(main, officer)
            Raise(main.childOfficers.dgvOfficers, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, index))
            ' A row for the officer's user ID in DispatchMobileClient must carry the dispatched
            ' call's key and its location.
            Dim sent As DataTable = Sql("SELECT Call_Id, Location FROM DispatchMobileClient WHERE User_Id = " & officer)
            Assert.Equal(callId, CInt(sent.Rows(0)("Call_Id")))
            Assert.Equal("Mobile Hall " & officer, sent.Rows(0)("Location"))
        Finally
            Sql("UPDATE DispatcherGroup SET SilentDispatch = 0 WHERE pk_DispatcherGroup = 200")
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Business_Keeps_Its_Phones_And_Fills_The_Address_From_The_Quick_Search()
        Dim main As frmMain = Start_Main()
        Try
            Dim name As String = "Bakery " & Guid.NewGuid.ToString("N").Substring(0, 8)
            New_Call(main, "Bakery Hall")
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.TabControl_Entity.SelectedTab = f.TabPage_Business
                                                 f.tbBusinessName.Text = name
                                                 f.tbBusinessCity.Text = "Springfield"
                                                 f.tbBPhone.Text = "555-0199"
                                                 f.btnBPhoneAdd.PerformClick()
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            ' The business is in row 0 because it is the only contact on this new call.
            Dim bakery As Integer = CInt(Rows_Of(contacts.dgvContacts)(0)("pk_Entity"))
            Assert.Equal("555-0199", Sql("SELECT PhoneNumber FROM EntityPhone WHERE fk_Entity = " & bakery).Rows(0)(0))
            ' On another call, the name's first letters offer the bakery; OK takes its address.
            New_Call(main, "Second Hall")
            contacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.TabControl_Entity.SelectedTab = f.TabPage_Business
                                                 ' The first ten characters are "Bakery " plus three
                                                 ' hex characters of the unique name, enough to match
                                                 ' only this bakery.
                                                 f.tbBusinessName.Text = name.Substring(0, 10)
                                                 ' The quick search opens modally when the name field
                                                 ' loses focus, so its handler is registered before
                                                 ' OnLostFocus is raised. Its OK takes the selected
                                                 ' result.
                                                 When_Shown(Of frmBusinessQuickSearch)(Sub(q) q.btnOK.PerformClick())
                                                 Raise(f.tbBusinessName, "OnLostFocus", EventArgs.Empty)
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            Dim row As DataRow = Rows_Of(contacts.dgvContacts)(0)
            Assert.Equal(name, row("Name"))
            ' The city was never typed on this call, so its value shows that the quick search
            ' filled the address.
            Assert.Equal("Springfield", row("City"))
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub The_Quick_Search_Stays_Open_When_OK_Finds_No_Row_Selected()
        ' The quick search is given a one-row table directly, without a call or the database. Its
        ' two columns are the ones the form is expected to read.
        Dim found As New DataTable
        found.Columns.Add("Business")
        found.Columns.Add("pk_MasterName", GetType(Integer))
        found.Rows.Add("Bakery", 7)
        Dim search As New frmBusinessQuickSearch With {.MasterData = found}
        search.Show()
        Pump()
        ' With no row selected, OK and a double click on the results must both leave DialogResult
        ' at None and Selected_Business at 0.
        search.dgvSearchResults.ClearSelection()   ' the user unselected the first result
        search.btnOK.PerformClick()
        Raise(search.dgvSearchResults, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(DialogResult.None, search.DialogResult)
        Assert.Equal(0, search.Selected_Business)
        search.Close()
    End Sub

    <Fact>
    Public Sub The_Notes_Are_Checked_As_Typed_And_Take_A_Timestamp()
        Dim main As frmMain = Start_Main()
        Try
            main.ToolStripButton_New.PerformClick()
            Dim notes As Keyoti.RapidSpell.AYTRichTextBox = main.childCall.rtbNotes
            notes.Text = "Gate left qzxwv"
            Pump()
            ' "Gate left " is 10 characters long, so Select(10, 5) covers the unknown word. The
            ' check expects it to be underlined after typing, while "Gate" at 0–4 is not.
            notes.Select(10, 5)
            Assert.True(notes.SelectionFont.Underline)
            notes.Select(0, 4)
            Assert.False(notes.SelectionFont.Underline)
            ' After the spell-check button runs, the unknown word is no longer underlined, and the
            ' test checks below that the text still starts with it.
            main.childCall.btnNotes_SpellCheck.PerformClick()
            notes.Select(10, 5)
            Assert.False(notes.SelectionFont.Underline)
            ' The caret is put at the end so the timestamp is added after the note. The text must
            ' then end with the logged-on user's name and ": ".
            notes.Select(notes.TextLength, 0)
            main.childCall.btnNotes_Timestamp.PerformClick()
            Assert.StartsWith("Gate left qzxwv", notes.Text)
            Assert.EndsWith(" dispatcher: ", notes.Text)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub Search_Fills_A_Person_Recorded_Before()
        Dim main As frmMain = Start_Main()
        Try
            Dim last As String = "Searched" & Guid.NewGuid.ToString("N").Substring(0, 8)
            New_Call(main, "Search Hall")
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.tbFirstName.Text = "Lee"
                                                 f.tbLastName.Text = last
                                                 f.tbCity.Text = "Shelbyville"
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            Dim city As String = Nothing
            Dim noRecords As Boolean
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.tbFirstName.Text = "Nobody"
                                                 f.tbLastName.Text = last
                                                 ' The first search, for Nobody, is expected to find
                                                 ' no record and show lblNoRecords. The second, for
                                                 ' Lee with the same unique last name, fills the city
                                                 ' recorded before.
                                                 f.btnSearch.PerformClick()
                                                 noRecords = f.lblNoRecords.Visible
                                                 f.tbFirstName.Text = "Lee"
                                                 f.btnSearch.PerformClick()
                                                 city = f.tbCity.Text
                                                 ' Cancel closes the dialog without adding a second
                                                 ' contact. The values read inside act are checked
                                                 ' after btnAdd returns.
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            Assert.True(noRecords)
            Assert.Equal("Shelbyville", city)
        Finally
            Close_Main(main)
        End Try
    End Sub

End Class
