' A picker dialog that shows a caller-supplied DataTable in a grid and returns the pk_MasterName
' key of the row the user chooses. The caller assigns MasterData before showing the form and reads
' Selected_Business after ShowDialog returns OK. OK, double-click and Enter each read the first
' selected row into the same field and close with OK. Cancel closes without touching it.
Imports System.Windows.Forms

Public Class frmBusinessQuickSearch

    Private _MasterData As DataTable
    Private _Selected_Business As Integer
    '________________________________________________________________________________________
    Public Property MasterData() As DataTable
        Get
            Return Me._MasterData
        End Get
        Set(ByVal value As DataTable)
            Me._MasterData = value
            ' With column auto-generation off, the grid shows only the columns already defined on
            ' it. Binding happens in the setter, so each new table assignment rebinds the grid at
            ' once.
            Me.dgvSearchResults.AutoGenerateColumns = False
            Me.dgvSearchResults.DataSource = Me._MasterData
        End Set

    End Property
    '________________________________________________________________________________________
    Public Property Selected_Business() As Integer
        Get
            Return _Selected_Business
        End Get
        Set(ByVal value As Integer)
            _Selected_Business = value
        End Set
    End Property
    '________________________________________________________________________________________
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The key comes from the hidden pk_MasterName cell of the one selected row, and CInt needs
        ' a numeric value. Setting DialogResult closes the dialog and returns to the caller; with no
        ' row selected the dialog stays open.
        If Me.dgvSearchResults.SelectedRows.Count = 0 Then Exit Sub
        Me._Selected_Business = CInt(Me.dgvSearchResults.SelectedRows(0).Cells("pk_MasterName").Value)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The first result starts selected, so OK takes it.
    ''' </summary>
    Private Sub frmBusinessQuickSearch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' An empty table leaves no row selected, so OK, double-click and Enter then do nothing.
        If Me.dgvSearchResults.Rows.Count > 0 Then Me.dgvSearchResults.Rows(0).Selected = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Selected_Business keeps its earlier value here, so callers must check DialogResult
        ' rather than the property.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub dgvSearchResults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvSearchResults.DoubleClick
        If Me.dgvSearchResults.SelectedRows.Count = 0 Then Exit Sub
        ' This uses the selected row, not the clicked cell, exactly as btnOK_Click does.
        Me._Selected_Business = CInt(Me.dgvSearchResults.SelectedRows(0).Cells("pk_MasterName").Value)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub dgvSearchResults_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvSearchResults.KeyDown
        ' Enter is Keys.Return.
        If e.KeyCode = Keys.Return AndAlso Me.dgvSearchResults.SelectedRows.Count > 0 Then
            ' This is the same key read as btnOK_Click. Enter with no selected row is ignored.
            Me._Selected_Business = CInt(Me.dgvSearchResults.SelectedRows(0).Cells("pk_MasterName").Value)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
