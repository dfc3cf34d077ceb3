''' <summary>
''' The pending calls of the selected groups: taken, no officer dispatched yet. Shown in a tab of the main window;
''' a double click opens the call.
''' </summary>
Public Class frmPendingSecurityCalls
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvCalls As System.Windows.Forms.DataGridView

    Public Sub New()
        dgvCalls = New System.Windows.Forms.DataGridView
        dgvCalls.Dock = DockStyle.Fill
        dgvCalls.ReadOnly = True
        dgvCalls.AllowUserToAddRows = False
        dgvCalls.AllowUserToDeleteRows = False
        dgvCalls.RowHeadersVisible = False
        dgvCalls.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvCalls.MultiSelect = False
        dgvCalls.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.Controls.Add(dgvCalls)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.TopLevel = False
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Number of calls in the list.
    ''' </summary>
    Public ReadOnly Property Call_Count As Integer
        Get
            Return dgvCalls.Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' Refills the list from Dispatch_V2_SecurityCall_PendingList for the selected groups.
    ''' </summary>
    Public Sub Load_Data()
        Dim groups As String = ""
        For Each row As DataRow In GlobalSettings.SelectedGroupList.Rows
            groups &= If(groups = "", "", ",") & row("pk_Group").ToString
        Next
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@Groups", SqlDbType.VarChar, 500, groups})
        dgvCalls.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_SecurityCall_PendingList", Parameters)
        For Each column As DataGridViewColumn In dgvCalls.Columns
            If column.Name.StartsWith("pk_") Or column.Name.StartsWith("fk_") Then column.Visible = False
        Next
    End Sub

    Public Sub Refresh_Theme()
        Me.BackColor = UserSettings.Pending_Security_Background_Color
        dgvCalls.BackgroundColor = UserSettings.Pending_Security_Background_Color
        dgvCalls.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvCalls.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvCalls.EnableHeadersVisualStyles = False
        dgvCalls.DefaultCellStyle.BackColor = UserSettings.Pending_Security_List_Background_Color
        dgvCalls.DefaultCellStyle.ForeColor = UserSettings.Pending_Security_List_Font_Color
        dgvCalls.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Pending_Security_Alternating_List_Background_Color
        dgvCalls.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Pending_Security_Alternating_List_Font_Color
        dgvCalls.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCalls.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
    End Sub

    ''' <summary>
    ''' The key of the selected call, 0 when none is selected.
    ''' </summary>
    Public ReadOnly Property Selected_Call_ID As Integer
        Get
            If dgvCalls.SelectedRows.Count = 0 Then Return 0
            Return CInt(dgvCalls.SelectedRows(0).Cells("pk_DispatchCall").Value)
        End Get
    End Property

    Private Sub dgvCalls_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvCalls.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        GlobalSettings.SetCurrentGroup(CInt(dgvCalls.Rows(e.RowIndex).Cells("fk_Group").Value))
        GroupSettings.Master_Form.Open_Call(CInt(dgvCalls.Rows(e.RowIndex).Cells("pk_DispatchCall").Value))
    End Sub

End Class
