''' <summary>
''' Maintains the area/beat/sector list of the active dispatcher group: it loads rows from a stored
''' procedure into a grid, and inserts, updates or deletes entries through Data_Fetcher before
''' reloading the grid. Editing is a two-click toggle on btnEdit, whose caption "Edit" or "Save"
''' picks the branch that runs. Currently_Editing and Editing_Row_ID carry the row being edited
''' between those clicks. When the control is reparented or its form closes mid-edit, Closing is set
''' and btnEdit_Click runs, so a blank entry abandons the edit instead of raising an error. The Load
''' handler must run first, since it sets the initial button states and subscribes to the parent
''' form's closing.
''' </summary>
Public Class ctlAreaBeatSector

    ''' <summary>
    ''' True only while the Load handler runs, so the ParentChanged, form-closing and
    ''' SelectionChanged handlers skip their work during setup and the first data binding.
    ''' </summary>
    Private _First_Load As Boolean
    ''' <summary>
    ''' Primary key from cell 0 of the row chosen when edit mode starts; Edit_ABS uses it on Save,
    ''' so the update targets that row whatever is selected later.
    ''' </summary>
    Private Editing_Row_ID As Integer
    ''' <summary>
    ''' True from entering edit mode until the entry is saved or abandoned; while it is set, a
    ''' selection change does not touch btnEdit, which then serves as Save.
    ''' </summary>
    Private Currently_Editing As Boolean
    ''' <summary>
    ''' Set just before btnEdit_Click is called from ParentChanged or the form-closing handler, so
    ''' an empty text box there means cancel rather than a validation error; both the save and
    ''' cancel paths reset it.
    ''' </summary>
    Private Closing As Boolean

    Private Sub ctlAreaBeatSector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        _First_Load = True

        Refresh_Theme()

        ' Columns come from the grid's own definitions; with auto-generation the DataTable's
        ' columns would be added as extra columns.
        dgvAreaBeatSector.AutoGenerateColumns = False

        btnAdd.Enabled = True
        btnEdit.Enabled = False
        btnDelete.Enabled = False
        Currently_Editing = False

        Load_Data()

        ' Hooks the hosting form's FormClosing so an open edit is finished when the form closes;
        ' ParentForm must already be set when Load runs.
        AddHandler Me.ParentForm.FormClosing, AddressOf Parent_Closing

        _First_Load = False

    End Sub

    Private Sub ctlAreaBeatSector_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged

        If _First_Load = False Then
            If Currently_Editing = True Then
                Closing = True
                ' Runs the Save branch: non-empty text is saved, and empty text cancels because
                ' Closing is set.
                btnEdit_Click(Me, Nothing)
            End If
            tbAbbr.Clear()
            tbABS.Clear()
            dgvAreaBeatSector.ClearSelection()
            btnAdd.Enabled = True
            btnEdit.Enabled = False
            ' btnDelete_Click handles an empty selection by asking for a record.
            btnDelete.Enabled = True
        End If

    End Sub

    Private Sub Parent_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        'Checks to see if if nothing is currently being added or edited so that they cannot press 'X' when dialogue is open to escape it. 
        If _First_Load = False Then
            If Currently_Editing = True Then
                ' The FormClosingEventArgs is not used, so this handler never cancels the close.
                Closing = True
                btnEdit_Click(Me, Nothing)
            End If
        End If

    End Sub

    Private Sub Refresh_Theme()

        ' Colours come from UserSettings; in this code this is called only from Load.
        Me.BackColor = UserSettings.Call_Background_Color

        lblABS.BackColor = UserSettings.Call_Background_Color
        lblABS.ForeColor = UserSettings.Call_Font_Color

        lblAbbreviation.BackColor = UserSettings.Call_Background_Color
        lblAbbreviation.ForeColor = UserSettings.Call_Font_Color

        tbABS.BackColor = UserSettings.Call_Control_Background_Color
        tbABS.ForeColor = UserSettings.Call_Control_Font_Color

        tbAbbr.BackColor = UserSettings.Call_Control_Background_Color
        tbAbbr.ForeColor = UserSettings.Call_Control_Font_Color

        dgvAreaBeatSector.BackgroundColor = UserSettings.Active_Security_Background_Color
        dgvAreaBeatSector.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvAreaBeatSector.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvAreaBeatSector.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvAreaBeatSector.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvAreaBeatSector.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvAreaBeatSector.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvAreaBeatSector.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvAreaBeatSector.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvAreaBeatSector.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvAreaBeatSector.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

    End Sub

#Region "Database Calls"

    Private Sub Load_Data()

        Dim Param() As Object
        Dim Params As New ArrayList

        ' Each parameter is an object array of name, SQL type, size and value, collected in an
        ' ArrayList that Data_Fetcher consumes.
        Param = New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID}
        Params.Add(Param)

        Dim ABSTable As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_AreaBeatSectorList", Params)

        ' Rebinding raises DataBindingComplete, which clears the selection.
        dgvAreaBeatSector.DataSource = ABSTable

    End Sub

    Private Sub Add_ABS()

        Dim Param() As Object
        Dim Params As New ArrayList

        Param = New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Params.Add(Param)
        Param = New Object() {"@fk_Group", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID}
        Params.Add(Param)
        ' The name is trimmed and upper-cased before insert, so " north " is stored as "NORTH"; 50
        ' and 10 are the VarChar sizes sent for name and abbreviation.
        Param = New Object() {"@AreaBeatSector", SqlDbType.VarChar, 50, Trim(tbABS.Text).ToUpper}
        Params.Add(Param)
        Param = New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper}
        Params.Add(Param)

        Data_Fetcher.Execute("Dispatch_V2_AreaBeatSectorInsert", Params)

    End Sub

    Private Sub Edit_ABS(ByVal Key As Integer)

        Dim Param() As Object
        Dim Params As New ArrayList

        Param = New Object() {"@pk_AreaBeatSector", SqlDbType.Int, 4, Key}
        Params.Add(Param)
        Param = New Object() {"@fk_Group", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID}
        Params.Add(Param)
        ' Same trimming and upper-casing as Add_ABS, keyed by the row's primary key plus the
        ' group.
        Param = New Object() {"@AreaBeatSector", SqlDbType.VarChar, 50, Trim(tbABS.Text).ToUpper}
        Params.Add(Param)
        Param = New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper}
        Params.Add(Param)

        Data_Fetcher.Execute("Dispatch_V2_AreaBeatSectorUpdate", Params)

    End Sub

    Private Sub Delete_ABS(ByVal Key As Integer)

        Dim Param() As Object
        Dim Params As New ArrayList

        Param = New Object() {"@pk_AreaBeatSector", SqlDbType.Int, 4, Key}
        Params.Add(Param)

        Data_Fetcher.Execute("Dispatch_V2_AreaBeatSectorDelete", Params)

    End Sub

#End Region

#Region "DataGrid Events"

    Private Sub dgvAreaBeatSector_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvAreaBeatSector.DataBindingComplete

        ' After every load no row is selected, which makes SelectionChanged disable btnEdit until
        ' the user picks a row.
        dgvAreaBeatSector.ClearSelection()

    End Sub

    Private Sub dgvAreaBeatSector_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvAreaBeatSector.DoubleClick

        Dim Mouse As System.Drawing.Point = Nothing
        ' DoubleClick gives no position, so the cursor is converted to grid coordinates for the
        ' hit test.
        Mouse = dgvAreaBeatSector.PointToClient(Cursor.Position)
        Dim ClickPosition As DataGridView.HitTestInfo
        ClickPosition = dgvAreaBeatSector.HitTest(Mouse.X, Mouse.Y)
        ' if user did not double-click on a column header
        If ClickPosition.Type <> DataGridViewHitTestType.ColumnHeader Then
            If dgvAreaBeatSector.SelectedRows.Count > 0 Then
                If Currently_Editing = True Then
                    ' Saves the pending edit under the old key before the new selection replaces
                    ' Editing_Row_ID.
                    Edit_ABS(Editing_Row_ID)
                    ' The new row's key and values are read before Load_Data, because reloading
                    ' clears the selection.
                    Editing_Row_ID = dgvAreaBeatSector.SelectedRows.Item(0).Cells(0).Value
                    tbABS.Text = dgvAreaBeatSector.SelectedRows.Item(0).Cells(1).Value.ToString
                    tbAbbr.Text = dgvAreaBeatSector.SelectedRows.Item(0).Cells(2).Value.ToString
                    Load_Data()
                    Currently_Editing = True
                    btnEdit.Text = "Save"
                    btnAdd.Enabled = False
                    btnDelete.Enabled = False
                    ' Must follow Load_Data: the reload clears the selection, and SelectionChanged
                    ' then disables btnEdit.
                    btnEdit.Enabled = True
                Else
                    ' When not editing, a double-click behaves like pressing Edit.
                    btnEdit_Click(Me, Nothing)
                End If
            End If
        End If

    End Sub

    Private Sub dgvAreaBeatSector_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvAreaBeatSector.SelectionChanged

        If _First_Load = False Then
            If dgvAreaBeatSector.SelectedRows.Count > 0 Then
                ' While editing, btnEdit stays as it is so Save remains available.
                If Currently_Editing = False Then
                    btnEdit.Enabled = True
                End If
            Else
                btnEdit.Enabled = False
            End If
        End If

    End Sub

#End Region

#Region "Button Click"

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' Only the area/beat/sector text is required; the abbreviation may be blank.
        If Trim(tbABS.Text) <> "" Then
            Add_ABS()
            tbAbbr.Clear()
            tbABS.Clear()
            Load_Data()
            tbABS.Focus()
        Else
            MessageBox.Show("A valid Area/Beat/Sector is required!", "Area/Beat/Sector", MessageBoxButtons.OK, MessageBoxIcon.Error)
            tbAbbr.Clear()
            tbABS.Clear()
            dgvAreaBeatSector.ClearSelection()
            tbABS.Focus()
        End If

    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        ' Only one row can be edited at once; with more selected, nothing changes.
        If dgvAreaBeatSector.SelectedRows.Count > 1 Then
            MessageBox.Show("You can only select one record at a time for editing.  Please select only ONE row and try again.", "Area/Beat/Sector", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The button caption acts as the mode flag: "Edit" starts editing, anything else
            ' saves.
            If btnEdit.Text = "Edit" Then
                Currently_Editing = True
                ' Cell 0 holds the key, cells 1 and 2 the name and abbreviation.
                Editing_Row_ID = dgvAreaBeatSector.SelectedRows.Item(0).Cells(0).Value
                btnEdit.Text = "Save"
                btnAdd.Enabled = False
                btnDelete.Enabled = False
                btnEdit.Enabled = True
                tbABS.Text = dgvAreaBeatSector.SelectedRows.Item(0).Cells(1).Value.ToString
                tbAbbr.Text = dgvAreaBeatSector.SelectedRows.Item(0).Cells(2).Value.ToString
                ' Disabling the grid keeps the user from changing rows while the edit is open.
                dgvAreaBeatSector.Enabled = False
            Else
                If Trim(tbABS.Text) = "" Then
                    ' An empty name cancels only when reached through ParentChanged or form
                    ' closing; nothing is written and the form returns to add mode.
                    If Closing = True Then
                        Closing = False
                        btnEdit.Text = "Edit"
                        btnAdd.Enabled = True
                        btnDelete.Enabled = True
                        btnEdit.Enabled = False
                        tbAbbr.Clear()
                        tbABS.Clear()
                        Currently_Editing = False
                        dgvAreaBeatSector.Enabled = True
                    Else
                        MessageBox.Show("A valid Area/Beat/Sector is required!", "Area/Beat/Sector", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        tbABS.Focus()
                    End If
                Else
                    ' Reset here too, so a later manual Save with empty text shows the error
                    ' instead of cancelling.
                    Closing = False
                    Edit_ABS(Editing_Row_ID)
                    btnEdit.Text = "Edit"
                    btnAdd.Enabled = True
                    btnDelete.Enabled = True
                    btnEdit.Enabled = False
                    tbAbbr.Clear()
                    tbABS.Clear()
                    ' Reload shows the updated row; its bind clears the selection, matching the
                    ' disabled btnEdit.
                    Load_Data()
                    Currently_Editing = False
                    dgvAreaBeatSector.Enabled = True
                End If
            End If
        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        If dgvAreaBeatSector.SelectedRows.Count > 0 Then
            If dgvAreaBeatSector.SelectedRows.Count = 1 Then
                ' The prompt reads the name by column name "AreaBeatSector", while the key is
                ' taken from cell 0.
                If MessageBox.Show("Are you sure you wish to delete the area/beat/sector : " & dgvAreaBeatSector.SelectedRows(0).Cells("AreaBeatSector").Value.ToString & " ?", "Area/Beat/Sector", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Delete_ABS(dgvAreaBeatSector.SelectedRows.Item(0).Cells(0).Value)
                End If
            Else
                If MessageBox.Show("Are you sure you wish to delete these area/beat/sectors?", "Area/Beat/Sector", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Each selected row is deleted by its own stored procedure call; the grid is
                    ' reloaded once afterwards.
                    For Each row As DataGridViewRow In dgvAreaBeatSector.SelectedRows
                        Delete_ABS(row.Cells(0).Value)
                    Next
                End If
            End If
            ' Runs whether or not the user confirmed, so the grid is refreshed after either
            ' answer.
            Load_Data()
        Else
            MessageBox.Show("Please select a record.", "Dispatch", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#End Region

End Class
