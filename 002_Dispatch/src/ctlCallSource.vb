''' <summary>
''' A user control that shows the active dispatcher group's call sources in a grid and lets the user
''' add, edit, delete, or copy them from another group. Every database action goes through
''' Data_Fetcher stored procedures, and Load_Data rebinds the grid after each change. Editing is a
''' two-step mode driven by btnEdit: the first click copies the selected row into the text boxes and
''' locks the grid, and the second click saves through Edit_Source. Currently_Editing and
''' Editing_Row_ID carry that mode between handlers, so a parent change or the parent form closing
''' saves a pending edit before the control resets.
''' </summary>
Public Class ctlCallSource

    ''' <summary>
    ''' True only while the Load handler runs, so ParentChanged and Parent_Closing do nothing during
    ''' setup.
    ''' </summary>
    Private _First_Load As Boolean
    ''' <summary>
    ''' Primary key from column 0 of the row being edited, captured when editing starts and passed
    ''' to Edit_Source on save.
    ''' </summary>
    Dim Editing_Row_ID As Integer
    ''' <summary>
    ''' True from the first btnEdit click ("Edit") until a successful save ("Save"); it keeps
    ''' btnEdit from being disabled by selection changes.
    ''' </summary>
    Dim Currently_Editing As Boolean

    Private Sub ctlCallSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        _First_Load = True
        Refresh_Theme()

        dgvCallSource.AutoGenerateColumns = False

        btnAdd.Enabled = True
        btnEdit.Enabled = False
        btnDelete.Enabled = True

        Currently_Editing = False
        Load_Data()

        ' Subscribes to the parent form's closing so an edit still in progress is saved when the
        ' form closes.
        AddHandler Me.ParentForm.FormClosing, AddressOf Parent_Closing
        _First_Load = False
    End Sub

    Private Sub ctlCallSource_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If _First_Load = False Then
            ' While editing, btnEdit_Click takes its save branch; if the call source is blank the
            ' save is refused and Currently_Editing stays True, so the next line exits and keeps
            ' the user's text.
            If Currently_Editing = True Then btnEdit_Click(Me, Nothing)
            If Currently_Editing = True Then Exit Sub
            tbAbbr.Clear()
            tbCallSource.Clear()
            dgvCallSource.ClearSelection()
            btnAdd.Enabled = True
            btnEdit.Enabled = False
            btnDelete.Enabled = True
        End If
    End Sub

    Private Sub Parent_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If _First_Load = False Then
            If Currently_Editing = True Then btnEdit_Click(Me, Nothing)
        End If
    End Sub

    Private Sub dgvCallSource_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvCallSource.DataBindingComplete
        ' Clears the selection after every bind so no row appears selected after Load_Data; the
        ' resulting SelectionChanged disables btnEdit.
        dgvCallSource.ClearSelection()
    End Sub

    Private Sub dgvCallSource_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCallSource.DoubleClick
        Dim ht As DataGridView.HitTestInfo
        Dim cp As New Point

        ' Cursor.Position is in screen coordinates, so it is converted to grid coordinates before
        ' HitTest; a double-click on a column header then starts no edit.
        cp = dgvCallSource.PointToClient(Cursor.Position)

        ht = dgvCallSource.HitTest(cp.X, cp.Y)

        If ht.Type <> DataGridViewHitTestType.ColumnHeader AndAlso dgvCallSource.SelectedRows.Count > 0 Then
            ' Already editing: the current text is saved under the old key first, then the newly
            ' selected row becomes the one being edited.
            If Currently_Editing = True Then
                Edit_Source(Editing_Row_ID)
                ' The row values are read before Load_Data, because rebinding clears the selection
                ' they come from.
                Editing_Row_ID = dgvCallSource.SelectedRows(0).Cells(0).Value
                tbCallSource.Text = dgvCallSource.SelectedRows(0).Cells(1).Value.ToString
                tbAbbr.Text = dgvCallSource.SelectedRows(0).Cells(2).Value.ToString
                Load_Data()
                Currently_Editing = True
                btnEdit.Text = "Save"
                btnAdd.Enabled = False
                btnDelete.Enabled = False
                btnEdit.Enabled = True
            Else
                ' Not editing: btnEdit_Click sees the text "Edit" and enters edit mode for the
                ' selected row.
                btnEdit_Click(Me, Nothing)
            End If
        End If
    End Sub

    Private Sub dgvCallSource_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCallSource.SelectionChanged
        ' Edit is enabled only when a row is selected and no edit is open; during an edit btnEdit
        ' stays enabled because it serves as Save.
        If dgvCallSource.SelectedRows.Count > 0 Then
            If Currently_Editing = False Then
                btnEdit.Enabled = True
            End If
        Else
            btnEdit.Enabled = False
        End If
    End Sub

    Private Sub Refresh_Theme()
        ' Selection colors are set on both the default and alternating styles so every selected
        ' row looks the same.
        BackColor = UserSettings.Call_Background_Color

        lblABS.BackColor = UserSettings.Call_Background_Color
        lblABS.ForeColor = UserSettings.Call_Font_Color
        Label2.BackColor = UserSettings.Call_Background_Color
        Label2.ForeColor = UserSettings.Call_Font_Color

        tbCallSource.BackColor = UserSettings.Call_Control_Background_Color
        tbCallSource.ForeColor = UserSettings.Call_Control_Font_Color
        tbAbbr.BackColor = UserSettings.Call_Control_Background_Color
        tbAbbr.ForeColor = UserSettings.Call_Control_Font_Color

        dgvCallSource.BackgroundColor = UserSettings.Active_Security_Background_Color
        dgvCallSource.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvCallSource.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color

        dgvCallSource.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCallSource.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvCallSource.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCallSource.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvCallSource.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvCallSource.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvCallSource.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvCallSource.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color
    End Sub

    Private Sub Load_Data()
        'This subroutine will fetch the list of Call Sources that are
        'available for the current Group and add them to the dgvCallSource
        'grid for the user to view.

        Dim Data As DataTable

        Dim pList As New ArrayList

        ' Each parameter is an object array of name, SQL type, size and value, the form every
        ' Data_Fetcher call in this control uses.
        pList.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
        pList.Add(New Object() {"@CombineAbbreviation", SqlDbType.Bit, 1, 0})

        Data = Data_Fetcher.Get_Data("Dispatch_V2_DispatchCallSourceList", pList)

        dgvCallSource.DataSource = Data

        ' cbGroup is rebound on every load; its selected value is the source group for btnCopy.
        cbGroup.DataSource = GlobalSettings.SelectedGroupList
        cbGroup.ValueMember = "pk_Group"
        cbGroup.DisplayMember = "Group"

    End Sub

    Private Sub Add_Source()
        'This function will add the Call Source entered into the database
        'for use at a later time.

        Dim pList As New ArrayList

        pList.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
        pList.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
        ' Text is trimmed and uppercased before storing, so " main line " is saved as "MAIN LINE";
        ' the sizes 50 and 10 match the VarChar lengths.
        pList.Add(New Object() {"@DispatchCallSource", SqlDbType.VarChar, 50, Trim(tbCallSource.Text).ToUpper})
        pList.Add(New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper})

        Data_Fetcher.Execute("Dispatch_V2_DispatchCallSourceInsert", pList)

    End Sub

    Private Sub Edit_Source(ByVal Key As Integer)
        'This function will edit a Call Source currently stored in the database

        Dim pList As New ArrayList

        ' Key is the value from grid column 0, captured in Editing_Row_ID.
        pList.Add(New Object() {"@pk_DispatchCallSource", SqlDbType.Int, 4, Key})
        pList.Add(New Object() {"@DispatchCallSource", SqlDbType.VarChar, 50, Trim(tbCallSource.Text).ToUpper})
        pList.Add(New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper})

        Data_Fetcher.Execute("Dispatch_V2_DispatchCallSourceUpdate", pList)

    End Sub

    Private Sub Delete_Source(ByVal Key As Integer)
        'This function will Delete a Call Source currently stored in the database

        Dim pList As New ArrayList

        pList.Add(New Object() {"@pk_DispatchCallSource", SqlDbType.Int, 4, Key})

        Data_Fetcher.Execute("Dispatch_V2_DispatchCallSourceDelete", pList)

    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        Dim Data As New DataTable
        Dim pList As New ArrayList


        ' Fetches the list of the group chosen in cbGroup; each row is then inserted into the
        ' active group under the current user, with its values copied as stored.
        pList.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, cbGroup.SelectedValue})
        pList.Add(New Object() {"@CombineAbbreviation", SqlDbType.Bit, 1, 0})

        Data = Data_Fetcher.Get_Data("Dispatch_V2_DispatchCallSourceList", pList)

        ' pList is reused, so it is cleared after the fetch and after each insert to give every
        ' Execute exactly four parameters.
        pList.Clear()

        For Each dr As DataRow In Data.Rows

            pList.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
            pList.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
            pList.Add(New Object() {"@DispatchCallSource", SqlDbType.VarChar, 50, dr("DispatchCallSource")})
            pList.Add(New Object() {"@Abbreviation", SqlDbType.VarChar, 10, dr("Abbreviation")})

            Data_Fetcher.Execute("Dispatch_V2_DispatchCallSourceInsert", pList)
            pList.Clear()

        Next

        Load_Data()

    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Whitespace-only call sources are rejected; the abbreviation may be left empty.
        If Trim(tbCallSource.Text) <> "" Then
            Add_Source()
            tbAbbr.Clear()
            tbCallSource.Clear()
            Load_Data()
            tbCallSource.Focus()
        Else
            MessageBox.Show("A valid Call Source is required!", "Call Source", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            tbAbbr.Clear()
            tbCallSource.Clear()
            dgvCallSource.ClearSelection()
            tbCallSource.Focus()
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Editing needs exactly one row; the Edit branch reads SelectedRows(0) and relies on
        ' SelectionChanged keeping btnEdit disabled when nothing is selected.
        If dgvCallSource.SelectedRows.Count > 1 Then
            MessageBox.Show("You can only select one record at a time for editing.  Please select only ONE row and try again.", "Call Source", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If
        ' The button text doubles as the mode flag: "Edit" opens the selected row, and any other
        ' text ("Save") commits it.
        If btnEdit.Text = "Edit" Then
            Currently_Editing = True
            Editing_Row_ID = dgvCallSource.SelectedRows(0).Cells(0).Value
            btnEdit.Text = "Save"
            btnAdd.Enabled = False
            btnDelete.Enabled = False
            btnEdit.Enabled = True
            tbCallSource.Text = dgvCallSource.SelectedRows(0).Cells(1).Value.ToString
            tbAbbr.Text = dgvCallSource.SelectedRows(0).Cells(2).Value.ToString
            ' The grid is disabled so the selection cannot move away from Editing_Row_ID while the
            ' edit is open.
            dgvCallSource.Enabled = False
        Else
            If Trim(tbCallSource.Text) = "" Then
                MessageBox.Show("A valid Call Source is required!", "Call Source", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                tbCallSource.Focus()
                Exit Sub
            End If
            ' After the save the buttons are reset; btnEdit is disabled because Load_Data leaves
            ' no row selected.
            Edit_Source(Editing_Row_ID)
            btnEdit.Text = "Edit"
            btnAdd.Enabled = True
            btnDelete.Enabled = True
            btnEdit.Enabled = False
            tbAbbr.Clear()
            tbCallSource.Clear()
            Load_Data()
            Currently_Editing = False
            dgvCallSource.Enabled = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgvCallSource.SelectedRows.Count > 0 Then
            If dgvCallSource.SelectedRows.Count = 1 Then
                ' A single deletion is confirmed by the value in the "CallSource" column; several
                ' rows get one general prompt.
                If MessageBox.Show("Are you sure you wish to delete the Call Source : " & dgvCallSource.SelectedRows(0).Cells.Item("CallSource").Value.ToString() & " ?", "Call Source", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Delete_Source(dgvCallSource.SelectedRows(0).Cells(0).Value)
                End If
            Else
                If MessageBox.Show("Are you sure you wish to delete these Call Sources?", "Call Source", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Rows are deleted one by one by their column 0 key; the grid is rebound only
                    ' after the loop, so the selection being iterated is left unchanged.
                    For Each row As DataGridViewRow In dgvCallSource.SelectedRows
                        Delete_Source(row.Cells(0).Value)
                    Next
                End If
            End If

            ' The grid is reloaded whether or not the user confirmed the deletion.
            Load_Data()
        Else
            MessageBox.Show("Please select a record.", "Dispatch", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

End Class
