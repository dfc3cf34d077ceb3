''' <summary>
''' The outside agencies contacted on the active call (Dispatch_V2_ReportAgencyList of the call's
''' report): Add and Edit open frmAddEditAgencyContact, Remove deletes through
''' clsExternalAgencyContact.
''' </summary>
Public Class ctlExternalAgencyContactList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The grid allows a single selected row, so every handler acts on SelectedRows(0).
    ''' </summary>
    Friend WithEvents dgvAgencies As System.Windows.Forms.DataGridView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button

    Public Sub New()
        dgvAgencies = New System.Windows.Forms.DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        btnAdd = New Button With {.Text = "Add"}
        btnEdit = New Button With {.Text = "Edit"}
        btnRemove = New Button With {.Text = "Remove"}
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        buttons.Controls.AddRange(New Control() {btnAdd, btnEdit, btnRemove})
        Me.Controls.Add(dgvAgencies)
        ' The Fill grid is added before the Top panel, so the panel claims its strip first and the
        ' grid fills only the space below it.
        Me.Controls.Add(buttons)
    End Sub

    Public Sub Load_Data()
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 16, GlobalSettings.Active_Report_ID})
        dgvAgencies.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_ReportAgencyList", Parameters)
        ' Add needs a report id other than Guid.Empty and a writable state. Edit and Remove depend
        ' on read-only alone, and Remove copies Edit's state.
        btnAdd.Enabled = GlobalSettings.Active_Report_ID <> Guid.Empty AndAlso Not GlobalSettings.Read_Only
        btnEdit.Enabled = Not GlobalSettings.Read_Only
        btnRemove.Enabled = btnEdit.Enabled
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim agency As New frmAddEditAgencyContact With {.Edit_Current_Agent = False}
        ' The list reloads only when the dialog returns OK; a cancel leaves the grid as it was.
        If agency.ShowDialog() = DialogResult.OK Then Load_Data()
    End Sub

    ''' <summary>
    ''' A double-click on the grid runs this same handler, which stays live when the button is
    ''' disabled, so the read-only check is repeated here.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click, dgvAgencies.DoubleClick
        If dgvAgencies.SelectedRows.Count = 0 OrElse GlobalSettings.Read_Only Then Exit Sub
        Dim agency As New frmAddEditAgencyContact With {.Edit_Current_Agent = True}
        ' The id is read from the pk_ReportAgency cell, so the procedure's result must include
        ' that column.
        agency.Load_Agency(CInt(dgvAgencies.SelectedRows(0).Cells("pk_ReportAgency").Value))
        If agency.ShowDialog() = DialogResult.OK Then Load_Data()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        ' This handler has no read-only check and relies on Load_Data having disabled the button.
        ' The row is deleted at once, with no prompt.
        If dgvAgencies.SelectedRows.Count = 0 Then Exit Sub
        Dim agency As New clsExternalAgencyContact
        agency.Delete_External_Agency(CInt(dgvAgencies.SelectedRows(0).Cells("pk_ReportAgency").Value))
        Load_Data()
    End Sub

End Class
