''' <summary>
''' Lists, adds, edits, deletes and copies the call dispositions of the active dispatcher group.
''' Every change goes to a stored procedure through Data_Fetcher as a list of parameter arrays, and
''' the grid is reloaded afterwards. Editing is a two-step mode held in Currently_Editing and
''' Editing_Row_ID: the Edit button, or a double-click, copies the selected row into the text boxes
''' and turns the button into Save, and a second press writes the update. If the control moves to a
''' new parent, or its form closes, while an edit is open, the same Save path runs so the edit is
''' written rather than dropped. Button enabled states are set each time the mode changes.
''' </summary>
Public Class ctlCallDispositions
    ''' <summary>
    ''' True only while Load runs, so the parent-change and closing handlers ignore events raised
    ''' during setup.
    ''' </summary>
    Dim _First_Load As Boolean

    Private Sub ctlCallDispositions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _First_Load = True

        Refresh_Theme()

        ' Only the designer columns exist, so the cell indexes 0, 1 and 2 and the "Disposition"
        ' column name used below depend on their order.
        dgvCallDispositions.AutoGenerateColumns = False

        btnAdd.Enabled = True
        btnEdit.Enabled = False
        btnDelete.Enabled = True

        Currently_Editing = False
        Load_Data()

        ' Needs ParentForm to be set when Load runs; the handler saves an open edit when the
        ' owning form closes.
        AddHandler Me.ParentForm.FormClosing, AddressOf Parent_Closing

        _First_Load = False

    End Sub

    ''' <summary>
    ''' When the control is moved to another parent, any open edit is saved and the inputs are reset
    ''' to the idle state.
    ''' </summary>
    Private Sub ctlCallDispositions_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Not _First_Load Then

            ' Presses Save for the user. If the disposition text is blank, btnEdit_Click shows an
            ' error and leaves Currently_Editing True, so the reset is skipped and the typed
            ' values are kept.
            If Currently_Editing = True Then
                btnEdit_Click(Me, Nothing)
                If Currently_Editing = True Then Exit Sub
            End If

            tbAbbr.Clear()
            tbCallDisposition.Clear()
            dgvCallDispositions.ClearSelection()
            btnAdd.Enabled = True
            btnEdit.Enabled = False
            btnDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Tries the same save as a parent change, but e.Cancel is left unchanged, so the form still
    ''' closes if the save is refused.
    ''' </summary>
    Private Sub Parent_Closing(sender As Object, e As FormClosingEventArgs)
        If Not _First_Load Then
            If Currently_Editing = True Then
                btnEdit_Click(Me, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Alternating rows get the same selection colors as normal rows, so a selected row looks the
    ''' same whether it is odd or even.
    ''' </summary>
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        lblOA.BackColor = UserSettings.Call_Background_Color
        lblOA.ForeColor = UserSettings.Call_Font_Color
        lblAbbreviation.BackColor = UserSettings.Call_Background_Color
        lblAbbreviation.ForeColor = UserSettings.Call_Font_Color

        tbCallDisposition.BackColor = UserSettings.Call_Control_Background_Color
        tbCallDisposition.ForeColor = UserSettings.Call_Control_Font_Color
        tbAbbr.BackColor = UserSettings.Call_Control_Background_Color
        tbAbbr.ForeColor = UserSettings.Call_Control_Font_Color

        dgvCallDispositions.BackgroundColor = UserSettings.Active_Security_Background_Color
        dgvCallDispositions.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvCallDispositions.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvCallDispositions.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCallDispositions.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvCallDispositions.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCallDispositions.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvCallDispositions.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvCallDispositions.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvCallDispositions.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvCallDispositions.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color
    End Sub
    ''' <summary>
    ''' Rebinds the grid to the active group's call dispositions. Setting DataSource raises
    ''' DataBindingComplete, which clears the selection, so any row values must be read before this
    ''' is called.
    ''' </summary>
    Private Sub Load_Data()

        Dim myRis As DataTable

        Dim myargs As New ArrayList
        Dim SP_GroupID As Object()
        SP_GroupID = New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID}
        myargs.Add(SP_GroupID)
        Dim SP_DispositionType As Object()
        SP_DispositionType = New Object() {"@fk_DispatchDispositionType", SqlDbType.Int, 4, GlobalSettings.Enums.DispatchDispositionType.CallDispositon} '100 = Call Dispositions
        myargs.Add(SP_DispositionType)

        myRis = Data_Fetcher.Get_Data("Dispatch_V2_DispositionList", myargs)
        dgvCallDispositions.DataSource = myRis

        'Reset selected group list.
        cbGroup.DataSource = GlobalSettings.SelectedGroupList
        ' pk_Group is the value btnCopy_Click reads from SelectedValue as the source group id.
        cbGroup.ValueMember = "pk_Group"
        cbGroup.DisplayMember = "Group"

    End Sub
    ''' <summary>
    ''' Inserts a record from the text boxes, trimmed and upper-cased, for the current user, the
    ''' active group and the call-disposition type. Callers check that the disposition text is not
    ''' blank; the abbreviation may be empty.
    ''' </summary>
    Private Sub Add_Disposition()

        Dim myargs As New ArrayList

        Dim SP_User As Object()
        SP_User = New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        myargs.Add(SP_User)
        Dim SP_Data As Object()
        SP_Data = New Object() {"@DispatchDisposition", SqlDbType.VarChar, 50, Trim(tbCallDisposition.Text).ToUpper}
        myargs.Add(SP_Data)
        Dim SP_Abbreviation As Object()
        SP_Abbreviation = New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper}
        myargs.Add(SP_Abbreviation)
        Dim SP_GroupID As Object()
        SP_GroupID = New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID}
        myargs.Add(SP_GroupID)
        Dim SP_DispositionType As Object()
        SP_DispositionType = New Object() {"@fk_DispatchDispositionType", SqlDbType.Int, 10, GlobalSettings.Enums.DispatchDispositionType.CallDispositon} '100 = Call Dispositions
        myargs.Add(SP_DispositionType)

        Data_Fetcher.Execute("Dispatch_V2_DispositionInsert", myargs)
    End Sub
    ''' <summary>
    ''' Updates only the text and the abbreviation of the record whose key is Key; its group and
    ''' type are not sent.
    ''' </summary>
    Private Sub Edit_Disposition(ByVal Key As Integer)

        Dim myargs As New ArrayList

        Dim SP_Key As Object()

        SP_Key = New Object() {"@pk_DispatchDisposition", SqlDbType.Int, 4, Key}
        myargs.Add(SP_Key)
        Dim SP_Data As Object()
        SP_Data = New Object() {"@DispatchDisposition", SqlDbType.VarChar, 50, Trim(tbCallDisposition.Text).ToUpper}
        myargs.Add(SP_Data)
        Dim SP_Abbreviation As Object()
        SP_Abbreviation = New Object() {"@Abbreviation", SqlDbType.VarChar, 10, Trim(tbAbbr.Text).ToUpper}
        myargs.Add(SP_Abbreviation)

        Data_Fetcher.Execute("Dispatch_V2_DispositionUpdate", myargs)
    End Sub
    ''' <summary>
    ''' Deletes one record by key. Multi-row deletes call this once per row and reload only once
    ''' afterwards.
    ''' </summary>
    Private Sub Delete_Disposition(ByVal Key As Integer)

        Dim myargs As New ArrayList

        Dim SP_Key As Object()

        SP_Key = New Object() {"@pk_DispatchDisposition", SqlDbType.Int, 4, Key}
        myargs.Add(SP_Key)

        Data_Fetcher.Execute("Dispatch_V2_DispositionDelete", myargs)
    End Sub

    ''' <summary>
    ''' Leaves no row preselected after a reload, so Edit stays disabled until the user picks a row.
    ''' </summary>
    Private Sub dgvCallDispositions_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvCallDispositions.DataBindingComplete
        dgvCallDispositions.ClearSelection()
    End Sub


    ''' <summary>
    ''' Key (cell 0) of the row being edited, read when Save is pressed.
    ''' </summary>
    Dim Editing_Row_ID As Integer
    ''' <summary>
    ''' True from the Edit press until a successful Save; it decides how the button, double-click,
    ''' parent-change and closing handlers behave.
    ''' </summary>
    Dim Currently_Editing As Boolean
    ''' <summary>
    ''' A double-click outside edit mode behaves like pressing Edit. Inside edit mode it saves the
    ''' current row, then loads the newly selected row and stays in edit mode.
    ''' </summary>
    Private Sub dgvCallDispositions_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvCallDispositions.DoubleClick
        Dim gvcRij As DataGridView.HitTestInfo
        Dim iCursPosBinnenGrid As New Point
        iCursPosBinnenGrid = New Point
        iCursPosBinnenGrid = dgvCallDispositions.PointToClient(Cursor.Position)
        gvcRij = dgvCallDispositions.HitTest(iCursPosBinnenGrid.X, iCursPosBinnenGrid.Y)
        ' A double-click on the header would otherwise start editing whatever row is already
        ' selected.
        If gvcRij.Type = DataGridViewHitTestType.ColumnHeader Then Exit Sub
        If dgvCallDispositions.SelectedRows.Count > 0 Then

            If Currently_Editing = True Then
                ' Saving before Editing_Row_ID is overwritten sends the old row's changes to its
                ' own key. For example, while editing key 5, a double-click on key 8 updates 5
                ' from the boxes, then loads 8.
                Edit_Disposition(Editing_Row_ID)
                Editing_Row_ID = dgvCallDispositions.SelectedRows(0).Cells(0).Value
                tbCallDisposition.Text = dgvCallDispositions.SelectedRows(0).Cells(1).Value.ToString
                tbAbbr.Text = dgvCallDispositions.SelectedRows(0).Cells(2).Value.ToString
                ' Comes after the cells are read, because the reload clears the selection and
                ' SelectedRows(0) would then fail.
                Load_Data()
                Currently_Editing = True

                btnEdit.Text = "Save"
                btnAdd.Enabled = False
                btnDelete.Enabled = False
                btnEdit.Enabled = True
            Else
                btnEdit_Click(Me, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edit is enabled only when a row is selected outside edit mode; during an edit the button
    ''' stays enabled as Save.
    ''' </summary>
    Private Sub dgvCallDispositions_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvCallDispositions.SelectionChanged
        If dgvCallDispositions.SelectedRows.Count > 0 Then
            If Currently_Editing = False Then
                btnEdit.Enabled = True
            End If
        Else
            btnEdit.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies every call disposition of the group chosen in cbGroup into the active group. The
    ''' source list is fetched first, then one insert is made per row with the current user and the
    ''' active group id. Values are copied as stored, without trimming or upper-casing.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim Clear_Table_Objects As New DataTable
        Dim myargs As New ArrayList

        Dim SP_GroupID As Object()

        SP_GroupID = New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, cbGroup.SelectedValue}
        myargs.Add(SP_GroupID)
        Dim SP_DispositionType As Object()
        SP_DispositionType = New Object() {"@fk_DispatchDispositionType", SqlDbType.Int, 4, GlobalSettings.Enums.DispatchDispositionType.CallDispositon}  '100 = Call Dispositions

        myargs.Add(SP_DispositionType)
        Dim myRis As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_DispositionList", myargs)

        ' Clears the list parameters so that each insert below gets exactly its own five
        ' parameters; the clear at the end of the loop does the same between rows.
        myargs.Clear()
        For Each row As DataRow In myRis.Rows
            Dim SP_User As Object()
            SP_User = New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
            myargs.Add(SP_User)
            Dim SP_Data As Object()
            SP_Data = New Object() {"@DispatchDisposition", SqlDbType.VarChar, 50, row("DispatchDisposition")}
            myargs.Add(SP_Data)
            Dim SP_Abbreviation As Object()
            SP_Abbreviation = New Object() {"@Abbreviation", SqlDbType.VarChar, 10, row("Abbreviation")}
            myargs.Add(SP_Abbreviation)
            Dim SP_GroupID2 As Object()
            SP_GroupID2 = New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID}
            myargs.Add(SP_GroupID2)
            Dim SP_DispositionType2 As Object()
            SP_DispositionType2 = New Object() {"@fk_DispatchDispositionType", SqlDbType.Int, 10, GlobalSettings.Enums.DispatchDispositionType.CallDispositon} '100 = Call Dispositions
            myargs.Add(SP_DispositionType2)

            Data_Fetcher.Execute("Dispatch_V2_DispositionInsert", myargs)
            myargs.Clear()
        Next
        Load_Data()
    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Text made only of spaces trims to "" and is rejected; the abbreviation is optional.
        If Trim(tbCallDisposition.Text) <> "" Then
            Add_Disposition()
            tbAbbr.Clear()
            tbCallDisposition.Clear()
            Load_Data()
            tbCallDisposition.Focus()
        Else
            MessageBox.Show("A valid Call Disposition is required!", "Call Disposition", MessageBoxButtons.OK, MessageBoxIcon.Error)
            tbAbbr.Clear()
            tbCallDisposition.Clear()
            dgvCallDispositions.ClearSelection()
            tbCallDisposition.Focus()
        End If
    End Sub
    ''' <summary>
    ''' One button toggles on its caption: "Edit" enters edit mode and "Save" writes the change. It
    ''' is also called with Nothing arguments by the double-click, parent-change and closing
    ''' handlers.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Rejects a multi-row selection before either branch reads SelectedRows(0).
        If dgvCallDispositions.SelectedRows.Count > 1 Then
            MessageBox.Show("You can only select one record at a time for editing.  Please select only ONE row and try again.", "Call Disposition", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If btnEdit.Text = "Edit" Then
            Currently_Editing = True
            Editing_Row_ID = dgvCallDispositions.SelectedRows(0).Cells(0).Value
            btnEdit.Text = "Save"
            btnAdd.Enabled = False
            btnDelete.Enabled = False
            btnEdit.Enabled = True

            tbCallDisposition.Text = dgvCallDispositions.SelectedRows(0).Cells(1).Value.ToString
            tbAbbr.Text = dgvCallDispositions.SelectedRows(0).Cells(2).Value.ToString

            ' Disabling the grid keeps the selection from changing mid-edit, so the boxes stay
            ' tied to Editing_Row_ID.
            dgvCallDispositions.Enabled = False
        ElseIf Trim(tbCallDisposition.Text) = "" Then
            MessageBox.Show("A valid Call Disposition is required!", "Call Disposition", MessageBoxButtons.OK, MessageBoxIcon.Error)
            tbCallDisposition.Focus()
        Else
            Edit_Disposition(Editing_Row_ID)
            btnEdit.Text = "Edit"
            btnAdd.Enabled = True
            btnDelete.Enabled = True
            btnEdit.Enabled = False
            tbAbbr.Clear()
            tbCallDisposition.Clear()
            Load_Data()
            Currently_Editing = False
            ' The grid is re-enabled only after the reload and the mode change, so the user cannot
            ' pick a row while the save is still in progress.
            dgvCallDispositions.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A single selected row is confirmed by its "Disposition" value, while several rows get one
    ''' confirmation and are deleted one by one by key. The grid reloads after either prompt,
    ''' whatever the answer.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgvCallDispositions.SelectedRows.Count > 0 Then
            If dgvCallDispositions.SelectedRows.Count = 1 Then
                If MessageBox.Show("Are you sure you wish to delete the Call Disposition : " & dgvCallDispositions.SelectedRows(0).Cells("Disposition").Value.ToString & " ?", "Call Disposition", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Delete_Disposition(dgvCallDispositions.SelectedRows(0).Cells(0).Value)
                End If
            Else
                If MessageBox.Show("Are you sure you wish to delete these Call Dispositions?", "Call Disposition", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    For Each row As DataGridViewRow In dgvCallDispositions.SelectedRows
                        Delete_Disposition(row.Cells(0).Value)
                    Next
                End If
            End If
            Load_Data()
        Else
            MessageBox.Show("Please select a record.", "Dispatch", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
