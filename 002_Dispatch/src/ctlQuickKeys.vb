''' <summary>
''' Shows a twelve-row grid that maps the keys F1 to F12 to dispatch shortcut actions, and keeps
''' each choice in GroupSettings. On load it applies the user's theme colours, binds the action
''' drop-down column to a fetched action list, adds one fixed row per key and then fills each row's
''' action from GroupSettings. When an action cell finishes editing, the choice is written back to
''' the GroupSettings property for that row's key. Those changes are only saved when the control
''' raises Validated. Grid data errors are absorbed so that a stored action without a match in the
''' list does not interrupt the user.
''' </summary>
Public Class ctlQuickKeys

    Private Sub ctlQuickKeys_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Refresh_Theme()
        ' The action column gets its list before any rows exist, so the stored keys loaded below
        ' can be matched to descriptions.
        Load_Actions()
        dgvQuickKeys.AutoGenerateColumns = False
        ' Rows are added in F1 to F12 order because Load_Global_Settings fills them by row index 0
        ' to 11. The middle (action) cell starts empty.
        dgvQuickKeys.Rows.Add("F1", Nothing, 100)
        dgvQuickKeys.Rows.Add("F2", Nothing, 101)
        dgvQuickKeys.Rows.Add("F3", Nothing, 102)
        dgvQuickKeys.Rows.Add("F4", Nothing, 103)
        dgvQuickKeys.Rows.Add("F5", Nothing, 104)
        dgvQuickKeys.Rows.Add("F6", Nothing, 105)
        dgvQuickKeys.Rows.Add("F7", Nothing, 106)
        dgvQuickKeys.Rows.Add("F8", Nothing, 107)
        dgvQuickKeys.Rows.Add("F9", Nothing, 108)
        dgvQuickKeys.Rows.Add("F10", Nothing, 109)
        dgvQuickKeys.Rows.Add("F11", Nothing, 110)
        dgvQuickKeys.Rows.Add("F12", Nothing, 111)
        ' This must run after the twelve rows are added, or the row indexes it uses would not
        ' exist.
        Load_Global_Settings()
    End Sub

    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        dgvQuickKeys.BackgroundColor = UserSettings.Active_Security_Background_Color
        dgvQuickKeys.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvQuickKeys.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvQuickKeys.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvQuickKeys.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvQuickKeys.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvQuickKeys.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvQuickKeys.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvQuickKeys.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvQuickKeys.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvQuickKeys.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

    End Sub

    Private Sub Load_Global_Settings()
        ' If any assignment throws, the error is swallowed and the rows after it keep an empty
        ' action.
        Try
            dgvQuickKeys.Rows(0).Cells("DispatchShortcutAction").Value = GroupSettings.F1
            dgvQuickKeys.Rows(1).Cells("DispatchShortcutAction").Value = GroupSettings.F2
            dgvQuickKeys.Rows(2).Cells("DispatchShortcutAction").Value = GroupSettings.F3
            dgvQuickKeys.Rows(3).Cells("DispatchShortcutAction").Value = GroupSettings.F4
            dgvQuickKeys.Rows(4).Cells("DispatchShortcutAction").Value = GroupSettings.F5
            dgvQuickKeys.Rows(5).Cells("DispatchShortcutAction").Value = GroupSettings.F6
            dgvQuickKeys.Rows(6).Cells("DispatchShortcutAction").Value = GroupSettings.F7
            dgvQuickKeys.Rows(7).Cells("DispatchShortcutAction").Value = GroupSettings.F8
            dgvQuickKeys.Rows(8).Cells("DispatchShortcutAction").Value = GroupSettings.F9
            dgvQuickKeys.Rows(9).Cells("DispatchShortcutAction").Value = GroupSettings.F10
            dgvQuickKeys.Rows(10).Cells("DispatchShortcutAction").Value = GroupSettings.F11
            dgvQuickKeys.Rows(11).Cells("DispatchShortcutAction").Value = GroupSettings.F12
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub Load_Actions()
        Dim _Call_Dispositions As New DataTable
        Dim _ArrayList As New ArrayList
        ' The action list is fetched by name with an empty parameter list.
        _Call_Dispositions = Data_Fetcher.Get_Data("Dispatch_V2_ShortcutActionList", _ArrayList)

        ' Appends a key 0 "None" entry so that a key can be left without an action. This assumes
        ' the fetched table's first three columns are the key, then two text columns.
        _Call_Dispositions.Rows.Add(0, "None", "None")

        DispatchShortcutAction.DataSource = _Call_Dispositions
        ' The cell value is the action's key and the drop-down shows its Description, so
        ' GroupSettings holds keys, not text.
        DispatchShortcutAction.ValueMember = "pk_DispatchShortcutAction"
        DispatchShortcutAction.DisplayMember = "Description"

    End Sub

    Private Sub dgvQuickKeys_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvQuickKeys.CellEndEdit
        ' The key is chosen by the row's shortcut text, not its index, so each row still updates
        ' the right setting if the rows are reordered. For example, editing the row showing "F5"
        ' sets GroupSettings.F5.
        Select Case dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcut").Value.ToString
            Case "F1"
                GroupSettings.F1 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F2"
                GroupSettings.F2 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F3"
                GroupSettings.F3 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F4"
                GroupSettings.F4 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F5"
                GroupSettings.F5 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F6"
                GroupSettings.F6 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F7"
                GroupSettings.F7 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F8"
                GroupSettings.F8 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F9"
                GroupSettings.F9 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F10"
                GroupSettings.F10 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F11"
                GroupSettings.F11 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
            Case "F12"
                GroupSettings.F12 = dgvQuickKeys.Rows(e.RowIndex).Cells("DispatchShortcutAction").Value
        End Select
    End Sub

    Private Sub dgvQuickKeys_DataBindingComplete(sender As System.Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvQuickKeys.DataBindingComplete
        ' Clears the selection so that no row shows as selected once binding is done.
        dgvQuickKeys.ClearSelection()
    End Sub

    Private Sub ctlQuickKeys_Validated(sender As System.Object, e As System.EventArgs) Handles Me.Validated
        ' Edits made in the grid only change GroupSettings in memory, and they are stored only
        ' here, when the control validates.
        GroupSettings.Save_Data()
    End Sub


    ''' <summary>
    ''' Handling this event stops the grid's default error dialog, for example when a stored action
    ''' key has no match in the action list.
    ''' </summary>
    Private Sub dgvQuickKeys_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvQuickKeys.DataError
        e.Cancel = False
        Err.Clear()
    End Sub
End Class
