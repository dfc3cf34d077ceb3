''' <summary>
''' The people and businesses recorded on the active call (Dispatch_V2_ReportEntityList of the
''' call's report): Add, Edit and Remove open and save them through frmAddEditContact and
''' clsEntityContact, Details shows one in frmContactDetails.
''' </summary>
Public Class ctlIncidentContacts
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents dgvContacts As System.Windows.Forms.DataGridView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnDetails As System.Windows.Forms.Button

    Public Sub New()
        dgvContacts = New System.Windows.Forms.DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        btnAdd = New Button With {.Text = "Add"}
        btnEdit = New Button With {.Text = "Edit"}
        btnRemove = New Button With {.Text = "Remove"}
        btnDetails = New Button With {.Text = "Details"}
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        buttons.Controls.AddRange(New Control() {btnAdd, btnEdit, btnRemove, btnDetails})
        Me.Controls.Add(dgvContacts)
        ' The grid is added first and the button panel last, so the Top panel docks before the
        ' Fill grid takes the remaining space.
        Me.Controls.Add(buttons)
    End Sub

    ''' <summary>
    ''' Lists the contacts of the active call's report; a call not saved yet, or read only, takes none.
    ''' </summary>
    Public Sub Load_Data()
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 16, GlobalSettings.Active_Report_ID})
        dgvContacts.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_ReportEntityList", Parameters)
        ' Add needs a report id other than Guid.Empty and a writable state, while Edit and Remove
        ' hang on read-only alone.
        btnAdd.Enabled = GlobalSettings.Active_Report_ID <> Guid.Empty AndAlso Not GlobalSettings.Read_Only
        btnEdit.Enabled = Not GlobalSettings.Read_Only
        btnRemove.Enabled = btnEdit.Enabled
    End Sub

    ''' <summary>
    ''' Returns the DataRowView bound to the single selected row, or Nothing when none is selected.
    ''' The handlers then read pk_Entity and EntityType by column name from the row, not from grid
    ''' cells.
    ''' </summary>
    Private Function Selected_Row() As DataRowView
        If dgvContacts.SelectedRows.Count = 0 Then Return Nothing
        ' The cast assumes the rows Get_Data supplies bind as DataRowView, as a DataTable or
        ' DataView source does.
        Return CType(dgvContacts.SelectedRows(0).DataBoundItem, DataRowView)
    End Function

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim contact As New frmAddEditContact With {.Editing_Current_Contact = False}
        If contact.ShowDialog() = DialogResult.OK Then Load_Data()
    End Sub

    ''' <summary>
    ''' A double-click shares this handler, so the read-only check is needed even when the button is
    ''' disabled.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click, dgvContacts.DoubleClick
        Dim row As DataRowView = Selected_Row()
        If row Is Nothing OrElse GlobalSettings.Read_Only Then Exit Sub
        ' The entity type travels as text; a DBNull EntityType becomes an empty string through
        ' ToString.
        Dim contact As New frmAddEditContact With {.Editing_Current_Contact = True, .Entity_ID = CInt(row("pk_Entity")), .Entity_Type = row("EntityType").ToString}
        If contact.ShowDialog() = DialogResult.OK Then Load_Data()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim row As DataRowView = Selected_Row()
        If row Is Nothing Then Exit Sub
        Dim contact As New clsEntityContact With {.Entity_ID = CInt(row("pk_Entity"))}
        ' The entity is deleted at once, with no prompt, and the list is reloaded so it no longer
        ' shows.
        contact.Delete_Entity()
        Load_Data()
    End Sub

    Private Sub btnDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDetails.Click
        Dim row As DataRowView = Selected_Row()
        If row Is Nothing Then Exit Sub
        ' Details is never disabled by Load_Data, so it works in read-only mode. It only shows the
        ' contact and does not reload the list afterwards.
        Dim details As New frmContactDetails With {.Entity_ID = CInt(row("pk_Entity"))}
        details.ShowDialog()
    End Sub

End Class
