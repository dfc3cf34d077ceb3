''' <summary>
''' Lets the user maintain the list of miscellaneous dispatch event types. On load it applies the
''' user's colour settings and fills the grid from DispatchMiscEventType. The Add button doubles as
''' a save button: double-clicking a grid cell copies its text into the box, remembers the selected
''' row and relabels the button "Save", so the next click issues an UPDATE keyed on that row's
''' Event_Id instead of an INSERT. Every write is sent through Data_Fetcher.Get_Data as a SQL string
''' and is followed by a full reload of the grid. Done sets an OK dialog result.
''' </summary>
Public Class frmEventType

    ''' <summary>
    ''' Holds the row chosen by the last double-click; Update_Event_Type reads its Event_Id cell,
    ''' and btnAdd_Click clears it after every add or save.
    ''' </summary>
    Private _Selected_Row As DataGridViewRow = Nothing

    '*********************************************
    'Form Initalization                          *
    '*********************************************
    Private Sub frmEventType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Refresh theme
        Refresh_Theme()

        'Load event types
        Load_Event_Types()
    End Sub

    '*********************************************
    'Procedures                                  *
    '*********************************************
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        txtEventType.BackColor = UserSettings.Call_Control_Background_Color
        txtEventType.ForeColor = UserSettings.Call_Control_Font_Color
        btnAdd.BackColor = UserSettings.Call_Control_Background_Color
        btnAdd.ForeColor = UserSettings.Call_Control_Font_Color
        btnDone.BackColor = UserSettings.Call_Control_Background_Color
        btnDone.ForeColor = UserSettings.Call_Control_Font_Color
    End Sub

    Private Sub Load_Event_Types()
        'Load event types
        dgvEventTypes.DataSource = Nothing
        Dim dt As New DataTable
        Dim parameters As ArrayList = New ArrayList
        ' Four slots, filled below with a parameter name, its SqlDbType, the number
        ' Integer.MaxValue and the SQL text, then added as the single entry of the parameter list.
        Dim Dispatch_V2_Master_SQL_Engine_Select(3) As Object

        Dim strSQL As String = ""

        dt = New DataTable

        strSQL = strSQL & "SELECT * FROM DispatchMiscEventType"

        Dispatch_V2_Master_SQL_Engine_Select(0) = "@strSQL"
        Dispatch_V2_Master_SQL_Engine_Select(1) = SqlDbType.Text
        Dispatch_V2_Master_SQL_Engine_Select(2) = 2147483647
        Dispatch_V2_Master_SQL_Engine_Select(3) = strSQL
        parameters.Add(Dispatch_V2_Master_SQL_Engine_Select)

        dt = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", parameters)

        ' With automatic columns off, only the grid's designed columns show the table, and the
        ' update relies on one of them being named Event_Id.
        dgvEventTypes.AutoGenerateColumns = False
        dgvEventTypes.DataSource = dt
    End Sub

    Private Sub Save_New_Event_Type()
        ' Blank or spaces-only input is rejected; otherwise the trimmed text is stored, e.g. "
        ' Fire  " is saved as "Fire".
        If txtEventType.Text.Trim <> "" Then
            'Save event type
            Dim dt As New DataTable
            Dim parameters As ArrayList = New ArrayList
            Dim Dispatch_V2_Master_SQL_Engine_Select(3) As Object

            Dim strSQL As String = ""

            dt = New DataTable

            ' Single quotes are doubled so the value stays inside the SQL literal, e.g. O'Hare
            ' becomes 'O''Hare'.
            strSQL = strSQL & "INSERT INTO DispatchMiscEventType ([Event_Type]) VALUES ('" & txtEventType.Text.Trim.Replace("'", "''") & "')"

            Dispatch_V2_Master_SQL_Engine_Select(0) = "@strSQL"
            Dispatch_V2_Master_SQL_Engine_Select(1) = SqlDbType.Text
            Dispatch_V2_Master_SQL_Engine_Select(2) = 2147483647
            Dispatch_V2_Master_SQL_Engine_Select(3) = strSQL
            parameters.Add(Dispatch_V2_Master_SQL_Engine_Select)

            ' The returned table is not used; the reload below shows the new row.
            dt = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", parameters)

            'Refresh list
            Load_Event_Types()
        Else
            MessageBox.Show("Please enter a valid event type.", "Event Type", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEventType.Focus()
        End If
    End Sub

    Private Sub Update_Event_Type()
        If txtEventType.Text.Trim = "" Then
            MessageBox.Show("Please enter a valid event type.", "Event Type", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEventType.Focus()
            Exit Sub
        End If

        'Update event type
        Dim dt As New DataTable
        Dim parameters As ArrayList = New ArrayList
        Dim Dispatch_V2_Master_SQL_Engine_Select(3) As Object

        Dim strSQL As String = ""

        dt = New DataTable

        ' The row's Event_Id value is appended as-is, so with Event_Id 7 and text Fire the
        ' statement ends SET [Event_Type] = 'Fire' WHERE Event_Id = 7.
        strSQL = strSQL & "UPDATE DispatchMiscEventType SET [Event_Type] = '" & txtEventType.Text.Trim.Replace("'", "''") & "'" & " WHERE " & "Event_Id = " & _Selected_Row.Cells.Item("Event_Id").Value.ToString

        Dispatch_V2_Master_SQL_Engine_Select(0) = "@strSQL"
        Dispatch_V2_Master_SQL_Engine_Select(1) = SqlDbType.Text
        Dispatch_V2_Master_SQL_Engine_Select(2) = 2147483647
        Dispatch_V2_Master_SQL_Engine_Select(3) = strSQL
        parameters.Add(Dispatch_V2_Master_SQL_Engine_Select)

        dt = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", parameters)

        'Refresh list
        Load_Event_Types()
    End Sub

    '*********************************************
    'Button Click Events                         *
    '*********************************************

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The button caption is the only mode flag: "Add" means insert, anything else (the "Save"
        ' set by a double-click) means update.
        If btnAdd.Text = "Add" Then
            'Save new event type
            Call Save_New_Event_Type()
        Else
            'Update selected event type
            Call Update_Event_Type()
        End If

        'Reset form
        txtEventType.Text = ""
        ' The reset runs even when validation rejected the input, so a rejected save also leaves
        ' edit mode and forgets the remembered row.
        btnAdd.Text = "Add"
        _Selected_Row = Nothing
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        ' When the form was opened with ShowDialog, setting DialogResult closes it; changes are
        ' already written, so nothing else is handed back.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    '*********************************************
    'Grid   Events                         *
    '*********************************************
    Private Sub dgvEventTypes_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvEventTypes.CellContentDoubleClick
        'Row was double clicked
        btnAdd.Text = "Save"
        ' The text comes from whichever cell was clicked, whatever its column, while the row to
        ' update is taken from the grid's first selected row rather than from e.RowIndex.
        txtEventType.Text = dgvEventTypes.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value.ToString.Trim
        _Selected_Row = dgvEventTypes.SelectedRows.Item(0)
    End Sub
End Class
