''' <summary>
''' Lists, adds, edits and deletes officer activity entries (a name plus an abbreviation) for the
''' active dispatcher group by passing stored procedure names and parameter lists to Data_Fetcher.
''' Load fills the grid through Load_Data, and each add, save or delete calls Load_Data again so the
''' grid shows the stored rows. Editing takes two clicks: the first copies the selected row into the
''' text boxes, changes btnEdit's caption to "Save" and locks the grid and the other buttons; the
''' second writes the update and restores the "Edit" state. Currently_Editing and Editing_Row_ID
''' carry that mode between clicks, and if the control loses its parent or the parent form closes
''' while editing, the same save path runs.
''' </summary>
Public Class ctlOfficerActivity
    ''' <summary>
    ''' True only while Load runs, so the ParentChanged and Parent_Closing handlers ignore events
    ''' raised during setup.
    ''' </summary>
    Dim _First_Load As Boolean
    ''' <summary>
    ''' Key taken from cell 0 of the row being edited; the save path passes it to Edit_Activity.
    ''' </summary>
    Dim Editing_Row_ID As Integer
    Dim Currently_Editing As Boolean

#Region " Form Control "
    Private Sub ctlAreaBeatSector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Set before any setup so that a ParentChanged raised while loading is ignored.
        _First_Load = True

        Refresh_Theme()

        ' Only the grid's own columns are kept, and code reads their cells by index (0 key, 1
        ' name, 2 abbreviation) and by the column name "OfficerActivity".
        dgvOfficerActivity.AutoGenerateColumns = False

        btnAdd.Enabled = True
        ' Edit stays off until a row is selected; SelectionChanged turns it on.
        btnEdit.Enabled = False
        btnDelete.Enabled = True

        Currently_Editing = False

        Load_Data()

        ' ParentForm must already be set when Load runs, or this line throws.
        AddHandler Me.ParentForm.FormClosing, AddressOf Parent_Closing

        _First_Load = False
    End Sub
    Private Sub ctlAreaBeatSector_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        'Ignore parent change event on first load
        If _First_Load = False Then
            'If you happened to be editing WHILE you click away, then just treat it like you clicked save and did a save.
            If Currently_Editing = True Then
                ' While editing, the caption reads "Save", so this call takes the save branch.
                btnEdit_Click(Me, Nothing)
                ' A refused save leaves the edit open with its fields, so the form is not re-initialised.
                If Currently_Editing = True Then Exit Sub
            End If

            'Re-Init the form.
            tbAbbr.Clear()
            tbOfficerActivity.Clear()
            dgvOfficerActivity.ClearSelection()

            ' Same button state that Load sets up.
            btnAdd.Enabled = True
            btnEdit.Enabled = False
            btnDelete.Enabled = True
        End If
    End Sub
    Private Sub Parent_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        'if we force close, while editing, just treat it like a save before close.
        If _First_Load = False Then
            If Currently_Editing = True Then
                ' Runs the save branch as if Save were clicked; e is not used, so the close goes
                ' ahead after this returns.
                btnEdit_Click(Me, Nothing)
            End If
        End If
    End Sub
#End Region

#Region " Form Functions "
    ''' <summary>
    ''' Called from Load. The grid uses the Active_Security and List settings, while the labels and
    ''' boxes use the Call settings.
    ''' </summary>
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color

        With lblOA
            .BackColor = UserSettings.Call_Background_Color
            .ForeColor = UserSettings.Call_Font_Color
        End With
        With lblAbbreviation
            .BackColor = UserSettings.Call_Background_Color
            .ForeColor = UserSettings.Call_Font_Color
        End With

        With tbOfficerActivity
            .BackColor = UserSettings.Call_Control_Background_Color
            .ForeColor = UserSettings.Call_Control_Font_Color
        End With
        With tbAbbr
            .BackColor = UserSettings.Call_Control_Background_Color
            .ForeColor = UserSettings.Call_Control_Font_Color
        End With

        With dgvOfficerActivity
            .BackgroundColor = UserSettings.Active_Security_Background_Color

            .ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
            .ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color

            ' Selection colours are set on both the normal and the alternating style, so a
            ' selected row looks the same on either row parity.
            .DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
            .DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
            .AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
            .AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color

            .DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
            .DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
            .AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
            .AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color
        End With
    End Sub
    Private Sub Load_Data()
        Dim parameters As New ArrayList
        ' Each parameter is an array of name, SqlDbType, size and value; Int uses size 4.
        parameters.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})

        ' Rebinding raises DataBindingComplete, which clears the selection.
        Dim dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_OfficerActivityList", parameters)

        dgvOfficerActivity.DataSource = dt
    End Sub

    Private Sub Add_Activity()
        Dim parameters As New ArrayList
        ' Only the insert sends the active user's id; the update does not.
        parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
        parameters.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
        ' Trimmed and upper-cased, so "  patrol " is sent as "PATROL". Sizes 50 and 10 set the
        ' VarChar lengths. The abbreviation may be blank, because only the name is validated.
        parameters.Add(New Object() {"@DispatchOfficerActivity", SqlDbType.VarChar, 50, Trim(tbOfficerActivity.Text).ToUpper})
        parameters.Add(New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper})

        Data_Fetcher.Execute("Dispatch_V2_OfficerActivityInsert", parameters)
    End Sub
    Private Sub Edit_Activity(ByVal Key As Integer)
        Dim parameters As New ArrayList
        ' Key is the value from cell 0 of a grid row.
        parameters.Add(New Object() {"@pk_DispatchOfficerActivity", SqlDbType.Int, 4, Key})
        parameters.Add(New Object() {"@DispatchOfficerActivity", SqlDbType.VarChar, 50, Trim(tbOfficerActivity.Text).ToUpper})
        parameters.Add(New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper})

        Data_Fetcher.Execute("Dispatch_V2_OfficerActivityUpdate", parameters)
    End Sub
    Private Sub Delete_Activity(ByVal Key As Integer)
        Dim parameters As New ArrayList
        ' Deletes one row per call; multi-row deletes call this in a loop.
        parameters.Add(New Object() {"@pk_DispatchOfficerActivity", SqlDbType.Int, 4, Key})

        Data_Fetcher.Execute("Dispatch_V2_OfficerActivityDelete", parameters)
    End Sub
#End Region

    Private Sub dgvOfficerActivity_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvOfficerActivity.DataBindingComplete
        ' Because the selection is cleared after every reload, Edit stays disabled until the user
        ' picks a row again.
        dgvOfficerActivity.ClearSelection()
    End Sub

    Private Sub dgvOfficerActivity_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvOfficerActivity.DoubleClick
        Dim ClickPosition As New Point
        ClickPosition = dgvOfficerActivity.PointToClient(Cursor.Position)

        Dim ClickLocation As DataGridView.HitTestInfo
        ClickLocation = dgvOfficerActivity.HitTest(ClickPosition.X, ClickPosition.Y)

        ' Double-clicks on a column header are ignored.
        If ClickLocation.Type <> DataGridViewHitTestType.ColumnHeader Then
            If dgvOfficerActivity.SelectedRows.Count > 0 Then
                If Currently_Editing = True Then
                    ' Saves the current text to the row being edited, then loads the newly
                    ' selected row and stays in edit mode.
                    Edit_Activity(Editing_Row_ID)

                    Editing_Row_ID = dgvOfficerActivity.SelectedRows(0).Cells.Item(0).Value
                    tbOfficerActivity.Text = dgvOfficerActivity.SelectedRows(0).Cells.Item(1).Value.ToString
                    tbAbbr.Text = dgvOfficerActivity.SelectedRows(0).Cells.Item(2).Value.ToString

                    Load_Data()

                    Currently_Editing = True
                    btnEdit.Text = "Save"
                    btnAdd.Enabled = False
                    btnDelete.Enabled = False
                    btnEdit.Enabled = True
                Else
                    ' When not editing, a double-click acts like pressing Edit on the selected
                    ' row.
                    btnEdit_Click(Me, Nothing)
                End If
            End If
        End If
    End Sub

    Private Sub dgvOfficerActivity_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvOfficerActivity.SelectionChanged
        ' While editing, the button is Save and stays enabled whatever the selection does.
        If dgvOfficerActivity.SelectedRows.Count > 0 Then
            'only enable if you are NOT CURRENTLY EDITING!!
            If Currently_Editing = False Then
                btnEdit.Enabled = True
            End If
        Else
            btnEdit.Enabled = False
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Blank or whitespace-only names such as "   " are rejected.
        If Trim(tbOfficerActivity.Text) <> "" Then
            Add_Activity()

            'init entry
            tbAbbr.Clear()
            tbOfficerActivity.Clear()

            'reload data
            Load_Data()

            'reset focus
            tbOfficerActivity.Focus()
        Else
            ' On rejection the boxes and the selection are cleared as well.
            MessageBox.Show("A valid Officer Activity is required!", "Officer Activity", MessageBoxButtons.OK, MessageBoxIcon.Error)

            tbAbbr.Clear()
            tbOfficerActivity.Clear()
            dgvOfficerActivity.ClearSelection()

            tbOfficerActivity.Focus()
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Applies in both modes, so more than one selected row blocks both entering edit and
        ' saving.
        If dgvOfficerActivity.SelectedRows.Count > 1 Then
            MessageBox.Show("You can only select one record at a time for editing.  Please select only ONE row and try again.", "Officer Activity", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The caption is the mode switch and must read exactly "Edit" to enter edit mode.
        If btnEdit.Text = "Edit" Then
            'on Edit
            Currently_Editing = True

            ' The key is captured here, and the grid is disabled below, so the selection cannot
            ' move while editing.
            Editing_Row_ID = dgvOfficerActivity.SelectedRows(0).Cells.Item(0).Value
            btnEdit.Text = "Save"
            btnAdd.Enabled = False
            btnDelete.Enabled = False
            btnEdit.Enabled = True
            tbOfficerActivity.Text = dgvOfficerActivity.SelectedRows(0).Cells.Item(1).Value.ToString
            tbAbbr.Text = dgvOfficerActivity.SelectedRows(0).Cells.Item(2).Value.ToString
            dgvOfficerActivity.Enabled = False
        Else
            'on SAVE
            If Trim(tbOfficerActivity.Text) = "" Then
                MessageBox.Show("A valid Officer Activity is required!", "Officer Activity", MessageBoxButtons.OK, MessageBoxIcon.Error)
                tbOfficerActivity.Focus()
                Exit Sub
            End If

            Edit_Activity(Editing_Row_ID)

            btnEdit.Text = "Edit"
            btnAdd.Enabled = True
            btnDelete.Enabled = True
            btnEdit.Enabled = False
            tbAbbr.Clear()
            tbOfficerActivity.Clear()

            Load_Data()

            ' Cleared only after the update and reload, so ParentChanged can tell whether the save
            ' went through.
            Currently_Editing = False
            dgvOfficerActivity.Enabled = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgvOfficerActivity.SelectedRows.Count > 0 Then
            ' A single row is confirmed by its name through the "OfficerActivity" column; several
            ' rows get a generic prompt.
            If dgvOfficerActivity.SelectedRows.Count = 1 Then
                If MessageBox.Show("Are you sure you wish to delete the Officer Activity : " & dgvOfficerActivity.SelectedRows(0).Cells("OfficerActivity").Value.ToString & " ?", "Officer Activity", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Delete_Activity(dgvOfficerActivity.SelectedRows(0).Cells.Item(0).Value)
                End If
            Else
                If MessageBox.Show("Are you sure you wish to delete these Officer Activities?", "Officer Activity", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Each row is deleted in its own call; the grid is not reloaded until after
                    ' the loop, so SelectedRows stays unchanged while looping.
                    For Each Activity As DataGridViewRow In dgvOfficerActivity.SelectedRows
                        Delete_Activity(Activity.Cells.Item(0).Value)
                    Next
                End If
            End If

            ' Reloads even when the user answers No.
            Load_Data()
        Else
            MessageBox.Show("Please select a record.", "Dispatch", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
