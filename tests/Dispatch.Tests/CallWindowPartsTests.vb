Imports Dispatch
Imports System.Windows.Forms

' More of the call window through the main window (CallWindowTests' helpers): the dispatched
' officers' columns, the primary officer in the search, the representative's agency and the captions.
Partial Public Class CallWindowTests

    <Fact>
    Public Sub The_Call_Search_Shows_The_Primary_Officer_Of_A_Dispatched_Call()
        Dim main As frmMain = Start_Main()
        Try
            ' The number returned here is used as the officer's pk_User in the SQL check at the
            ' end, so the Primary column is compared against that officer's own [User] value.
            Dim officer As Integer = New_Officer(True)
            Dim callId As Integer = New_Call(main, "Primary Hall " & officer)
            ' The dispatch number is read while the new call is still the active one; it is the
            ' only search criterion used later, so the search is expected to find exactly this
            ' call.
            Dim number As String = main.childCall.ActiveCall.Dispatch_Number
            ' Double-clicking column 1 of the row that Select_Officer returns for this officer is
            ' what dispatches the officer to the active call; a call with no officer would have
            ' nothing to show in Primary.
            Raise(main.childOfficers.dgvOfficers, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, Select_Officer(main, officer)))

            ' The search control is hosted on its own shown form, outside the main window, and its
            ' child controls are reached by name with Controls.Find searching nested containers.
            Dim search As New ctlCallSearch With {.Dock = DockStyle.Fill}
            Dim host As New Form
            host.Controls.Add(search)
            host.Show()
            Pump()
            CType(search.Controls.Find("cbDispatchNumber", True)(0), CheckBox).Checked = True
            search.Controls.Find("tbDispatchNumber", True)(0).Text = number
            CType(search.Controls.Find("btnSearch", True)(0), Button).PerformClick()
            ' Only the first result row is read, so the assertions hold only when the
            ' dispatch-number search returns this call first.
            Dim found As DataRow = Rows_Of(CType(search.Controls.Find("dgvCallSearch", True)(0), DataGridView))(0)
            ' The host form is closed before the assertions, so it does not stay open when one of
            ' them fails.
            host.Close()
            Assert.Equal(callId, CInt(found("pk_DispatchCall")))
            Assert.Equal(Sql("SELECT [User] FROM [User] WHERE pk_User = " & officer).Rows(0)(0), found("Primary"))
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub En_Rte_Hidden_In_The_Dispatched_Officers_Stays_Hidden_After_A_Restart()
        ' Settings\Users is created under the startup path first so that saving the user settings
        ' below has a folder to write into; CreateDirectory does nothing if the folder already
        ' exists.
        IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "Settings", "Users"))
        Dim main As frmMain = Start_Main()
        Try
            New_Call(main, "Columns Hall")
            Dim grid As DataGridView = main.childCall.Dispatched_Officers.dgvDispatchedOfficers
            ' Before anything is changed, the column must carry the "En Rte" header and be
            ' visible; this makes the later False result show a real change.
            Assert.Equal("En Rte", grid.Columns("EnRte").HeaderText)
            Assert.True(grid.Columns("EnRte").Visible)
            ' The handler is given before the context-menu click that opens the dialog. It finds
            ' the checklist item by its text "En Rte", unchecks it and confirms with Done.
            When_Shown(Of frmHideShowOfficers)(Sub(f)
                                                   f.clbColumns.SetItemChecked(f.clbColumns.Items.IndexOf("En Rte"), False)
                                                   f.btnDone.PerformClick()
                                               End Sub)
            grid.ContextMenuStrip.Items(0).PerformClick()
            Assert.False(grid.Columns("EnRte").Visible)
            ' Arrived is checked too, so the test fails if more than the unchecked column is
            ' hidden.
            Assert.True(grid.Columns("Arrived").Visible)
            ' The main window is closed and started again, and a new call is opened, so the hidden
            ' state can only come from the saved user settings.
            Close_Main(main)

            main = Start_Main()
            New_Call(main, "Columns Hall")
            Assert.False(main.childCall.Dispatched_Officers.dgvDispatchedOfficers.Columns("EnRte").Visible)
        Finally
            ' The setting is stored as the string "True" and saved, so later tests start with the
            ' column visible again even when an assertion above fails.
            UserSettings.Dispatched_Officer_Column_EnRte_Visibility = "True"
            UserSettings.Save_User_Settings()
            Close_Main(main)
        End Try
    End Sub

    ''' <summary>The caption boxes (label...) of a window that show no text.</summary>
    Private Shared Function Blank_Captions(ByVal window As Control) As List(Of String)
        ' The walk is depth-first over an explicit stack and starts with the window itself. It
        ' collects only TextBoxes whose names begin with the case-sensitive prefix "label"; an
        ' empty list means every caption box has text.
        Dim blank As New List(Of String)
        Dim pending As New Stack(Of Control)({window})
        While pending.Count > 0
            Dim c As Control = pending.Pop()
            ' In VB, comparing with "" also matches a Nothing Text, so a caption that was never
            ' set counts as blank as well.
            If TypeOf c Is TextBox AndAlso c.Name.StartsWith("label") AndAlso c.Text = "" Then blank.Add(c.Name)
            For Each child As Control In c.Controls
                pending.Push(child)
            Next
        End While
        Return blank
    End Function

    <Fact>
    Public Sub The_Call_And_Contact_Windows_Show_Every_Caption_And_Keep_A_Renamed_One()
        Dim main As frmMain = Start_Main()
        Try
            New_Call(main, "Caption Hall")
            ' Every caption box in the call window must already have text before any caption is
            ' renamed.
            Assert.Empty(Blank_Captions(main.childCall))
            main.childCall.labelReportingLocation.Text = "Caller Spot"
            ' Only the text is set here, and raising LostFocus is what commits the new caption;
            ' the restart below checks that the commit took effect.
            Raise(main.childCall.labelReportingLocation, "OnLostFocus", EventArgs.Empty)
            Dim blank As List(Of String) = Nothing
            ' While the contact dialog is open, the handler first records its blank captions, then
            ' renames the zip caption (double-click, type, Return) and cancels the dialog. The
            ' restart below expects the rename to be kept even though the dialog was cancelled.
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 blank = Blank_Captions(f)
                                                 Raise(f.labelContactZip, "OnDoubleClick", EventArgs.Empty)
                                                 f.labelContactZip.Text = "Postcode"
                                                 Raise(f.labelContactZip, "OnKeyDown", New KeyEventArgs(Keys.Return))
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).btnAdd.PerformClick()
            ' The blank list is only filled while the dialog is open, so it is checked after the
            ' Add click that shows the dialog has returned.
            Assert.Empty(blank)
            Close_Main(main)

            main = Start_Main()
            New_Call(main, "Caption Hall")
            ' After the restart, both renamed captions must be read back: one from the call window
            ' directly and the other by opening the contact dialog again.
            Assert.Equal("Caller Spot", main.childCall.labelReportingLocation.Text)
            Dim zip As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 zip = f.labelContactZip.Text
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).btnAdd.PerformClick()
            Assert.Equal("Postcode", zip)
        Finally
            ' The stored custom titles of both labels are cleared, so later runs start with the
            ' default captions.
            Sql("UPDATE DispatchLabelTitles SET CustomValue = NULL WHERE Label IN ('labelReportingLocation', 'labelContactZip')")
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Representative_Keeps_The_Agency_Picked_In_Its_Tree()
        ' The first 8 hex characters of a new GUID make the agency name unique, so the Single
        ' lookup in the tree finds no leftovers from earlier runs.
        Dim agency As String = "Agency " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql("INSERT INTO h_Agency (Agency, FullString, ParentID) VALUES ('" & agency & "', '" & agency & "', 1)")
        Dim main As frmMain = Start_Main()
        Try
            Dim callId As Integer = New_Call(main, "Liaison Hall " & agency)
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.TabControl_Entity.SelectedTab = f.TabPage_Agency
                                                 f.tbRepLastName.Text = "Liaison"
                                                 Dim tree As TreeView = f.ctlRepAgency.tvContent
                                                 ' Only the tree's top-level nodes are searched, and
                                                 ' Single throws if no node, or more than one, has
                                                 ' the agency's text.
                                                 tree.SelectedNode = tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = agency)
                                                 f.btnOK.PerformClick()
                                             End Sub)
            Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).btnAdd.PerformClick()

            ' The call is closed and reopened by its id, so the edit dialog shows the contact as
            ' it was loaded back rather than the object still in memory.
            main.ToolStripButton_Close.PerformClick()
            main.Open_Call(callId)
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            ' Edit acts on the selected contact row, and the new call has only the one contact
            ' added above, so row 0 is selected.
            contacts.dgvContacts.Rows(0).Selected = True
            Dim shown As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 ' The ?. operator gives Nothing when no node is
                                                 ' selected, so a lost agency shows up as a failed
                                                 ' comparison and not as a NullReferenceException.
                                                 shown = f.ctlRepAgency.tvContent.SelectedNode?.Text
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            contacts.btnEdit.PerformClick()
            Assert.Equal(agency, shown)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Person_Shows_Its_Gender_Race_Colours_And_Phone_Type_As_Added_And_Again()
        Dim main As frmMain = Start_Main()
        Try
            New_Call(main, "Lookup Hall")
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            Dim added As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.tbLastName.Text = "Lookup"
                                                 f.ctlGender.Selected_Value = 2
                                                 f.ctlRace.Selected_Value = 3
                                                 f.ctlHairColor.Selected_Value = 4
                                                 f.ctlEyeColor.Selected_Value = 3
                                                 f.ctlPhoneType.Selected_Value = 3
                                                 f.tbPhone.Text = "555-0142"
                                                 f.btnPhoneAdd.PerformClick()
                                                 ' The phone grid is read as it looks right after the
                                                 ' number is added, before OK, so it can be compared
                                                 ' with what the reopened windows show.
                                                 added = Shown_Rows(f.dgvPhoneNumbers, "PhoneNumber", "PhoneType")
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            contacts.dgvContacts.Rows(0).Selected = True
            ' The same function reads both frmAddEditContact and frmContactDetails: it finds the
            ' controls by name, joins the four dropdown texts with "|" and then adds the PhoneType
            ' of the first phone row, for example "Female|Asian|Red|Green|Cell".
            Dim shown As Func(Of Object, String) = Function(f) String.Join("|", From c In {"ctlGender", "ctlRace", "ctlHairColor", "ctlEyeColor"} Select CType(CType(f, Form).Controls.Find(c, True)(0), ctlAbbreviatedDropDown).Selected_Text) &
                                                               "|" & Rows_Of(CType(CType(f, Form).Controls.Find("dgvPhoneNumbers", True)(0), DataGridView))(0)("PhoneType").ToString
            Dim edited As String = "", details As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 edited = shown(f)
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            contacts.btnEdit.PerformClick()
            When_Shown(Of frmContactDetails)(Sub(f)
                                                 details = shown(f)
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnDetails.PerformClick()
            ' The codes set when the contact was added are expected back as these texts in the
            ' edit dialog, and the details window must show exactly the same text.
            Assert.Equal("Female|Asian|Red|Green|Cell", edited)
            Assert.Equal("555-0142/Cell", added)
            Assert.Equal(edited, details)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub The_Call_Search_Export_Names_A_Persons_Gender_Race_And_Colours()
        Dim main As frmMain = Start_Main()
        Try
            New_Call(main, "Export Hall")
            Dim number As String = main.childCall.ActiveCall.Dispatch_Number
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.tbLastName.Text = "Exported"
                                                 f.ctlGender.Selected_Value = 2
                                                 f.ctlRace.Selected_Value = 3
                                                 f.ctlHairColor.Selected_Value = 4
                                                 f.ctlEyeColor.Selected_Value = 3
                                                 f.btnOK.PerformClick()
                                             End Sub)
            Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).btnAdd.PerformClick()

            Dim search As New ctlCallSearch With {.Dock = DockStyle.Fill}
            Dim host As New Form
            host.Controls.Add(search)
            host.Show()
            Pump()
            CType(search.Controls.Find("cbDispatchNumber", True)(0), CheckBox).Checked = True
            search.Controls.Find("tbDispatchNumber", True)(0).Text = number
            CType(search.Controls.Find("btnSearch", True)(0), Button).PerformClick()
            ' A unique temporary path is used so runs do not read each other's exports; the hex
            ' GUID cannot contain ".csv", so the Replace below changes only the extension.
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "export" & Guid.NewGuid.ToString("N") & ".csv")
            ' The export dialog handler is given before the Export click. It picks CSV and sets
            ' the save path through CallSearchTests.Save_As before pressing OK.
            CallSearchTests.Answer(Of frmExportSelection)(Sub(f)
                                                              CType(f.Controls.Find("cbCSV", True)(0), CheckBox).Checked = True
                                                              CallSearchTests.Save_As(path)
                                                              CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                                          End Sub)
            CType(search.Controls.Find("btnExport", True)(0), Button).PerformClick()
            host.Close()
            Assert.EndsWith(",Exported,,,,,,,,,,,,,,,Female,Red,Asian,Green", IO.File.ReadAllLines(path.Replace(".csv", "_Contacts_Person.csv"))(1))
        Finally
            Close_Main(main)
        End Try
    End Sub

    ''' <summary>Each row of the grid as shown: the values of its visible columns bound to these fields.</summary>
    Private Shared Function Shown_Rows(ByVal grid As DataGridView, ByVal ParamArray fields() As String) As String
        ' For each field, the value of the first visible cell whose column is bound to that field
        ' is taken. Convert.ToString turns Nothing into "", so a field with no visible bound
        ' column gives an empty piece. Fields are joined with "/" and rows with "|"; for example,
        ' two rows give "555-0161/Work|555-0162/Cell".
        Return String.Join("|", From r In grid.Rows.Cast(Of DataGridViewRow)() Select String.Join("/", From name In fields Select Convert.ToString((From c In r.Cells.Cast(Of DataGridViewCell)() Where c.OwningColumn.Visible AndAlso c.OwningColumn.DataPropertyName = name Select c.Value).FirstOrDefault())))
    End Function

    <Fact>
    Public Sub A_Business_Shows_Its_Phone_Types_As_Added_And_Again()
        Dim main As frmMain = Start_Main()
        Try
            New_Call(main, "Phone Type Hall")
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            Dim added As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.TabControl_Entity.SelectedTab = f.TabPage_Business
                                                 f.tbBusinessName.Text = "Typed Phones Inc"
                                                 ' Two phones with different type codes are added one
                                                 ' after the other. The assertion below expects them
                                                 ' in the order they were added, with type 2 shown as
                                                 ' Work and type 3 as Cell.
                                                 f.ctlBPhoneType.Selected_Value = 2
                                                 f.tbBPhone.Text = "555-0161"
                                                 f.btnBPhoneAdd.PerformClick()
                                                 f.ctlBPhoneType.Selected_Value = 3
                                                 f.tbBPhone.Text = "555-0162"
                                                 f.btnBPhoneAdd.PerformClick()
                                                 added = Shown_Rows(f.dgvBusinessPhoneNumbers, "PhoneNumber", "PhoneType")
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            contacts.dgvContacts.Rows(0).Selected = True
            Dim phones As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 phones = Shown_Rows(f.dgvBusinessPhoneNumbers, "PhoneNumber", "PhoneType")
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            contacts.btnEdit.PerformClick()
            Assert.Equal("555-0161/Work|555-0162/Cell", phones)
            Assert.Equal(phones, added)
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Person_Shows_Its_Other_Id_Types_As_Added_Again_And_In_The_Details()
        Dim main As frmMain = Start_Main()
        Try
            New_Call(main, "Other Id Hall")
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            Dim added As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.tbLastName.Text = "Numbered"
                                                 ' Two ID numbers with type codes 1 and 2 are added.
                                                 ' The assertions expect "Student ID" and "Passport"
                                                 ' for them in all three views, in the order they
                                                 ' were added.
                                                 f.ctlOtherType.Selected_Value = 1
                                                 f.tbOtherNumber.Text = "S2024"
                                                 f.btnOtherAdd.PerformClick()
                                                 f.ctlOtherType.Selected_Value = 2
                                                 f.tbOtherNumber.Text = "P7788"
                                                 f.btnOtherAdd.PerformClick()
                                                 added = Shown_Rows(f.dgvOther, "Number", "IDNumberType")
                                                 f.btnOK.PerformClick()
                                             End Sub)
            contacts.btnAdd.PerformClick()
            contacts.dgvContacts.Rows(0).Selected = True
            Dim edited As String = "", details As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 edited = Shown_Rows(f.dgvOther, "Number", "IDNumberType")
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            contacts.btnEdit.PerformClick()
            When_Shown(Of frmContactDetails)(Sub(f)
                                                 details = Shown_Rows(f.dgvOther, "Number", "IDNumberType")
                                                 f.btnOK.PerformClick()
                                             End Sub)
            ' The details window is opened from the same selected row after the edit dialog was
            ' cancelled, so both read the saved contact.
            contacts.btnDetails.PerformClick()
            Assert.Equal("S2024/Student ID|P7788/Passport", edited)
            Assert.Equal(edited, details)
            Assert.Equal(edited, added)
        Finally
            Close_Main(main)
        End Try
    End Sub

End Class
