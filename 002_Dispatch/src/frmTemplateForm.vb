''' <summary>
''' The plain base look of the program's windows: the theme's call colours. The four call lists of
''' the main window's tabs are template forms: a grid filled by their list procedure for the selected
''' groups, in their theme colours; a double click opens the call.
''' </summary>
Public Class frmTemplateForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvCalls As System.Windows.Forms.DataGridView
    Private ReadOnly _List_Procedure As String

    ''' <summary>
    ''' The theme's call colours on a window (the call window, the officers' context menu).
    ''' </summary>
    Public Shared Sub Apply_Theme(ByVal frm As Form)
        frm.BackColor = UserSettings.Call_Background_Color
        frm.ForeColor = UserSettings.Call_Font_Color
    End Sub

    ''' <summary>
    ''' Opens a hide/show columns window (frmHideShow*) for the grid; on OK each column whose header
    ''' is (or begins with) one of its items is shown when the item is checked, hidden when not.
    ''' </summary>
    Public Shared Sub Hide_Show_Columns(ByVal grid As DataGridView, ByVal dialog As Form)
        If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim list As CheckedListBox = CType(dialog.Controls.Find("clbColumns", True)(0), CheckedListBox)
        For i As Integer = 0 To list.Items.Count - 1
            For Each column As DataGridViewColumn In grid.Columns
                If column.HeaderText = list.Items(i).ToString OrElse column.HeaderText.StartsWith(list.Items(i).ToString & " ") Then column.Visible = list.GetItemChecked(i)
            Next
        Next
    End Sub

    ''' <summary>
    ''' A right click menu on the grid whose Hide/Show Columns opens the window that dialog makes.
    ''' </summary>
    Public Shared Sub Add_Hide_Show_Menu(ByVal grid As DataGridView, ByVal dialog As Func(Of Form))
        Dim menu As New ContextMenuStrip
        menu.Items.Add("Hide/Show Columns", Nothing, Sub(sender, e) Hide_Show_Columns(grid, dialog()))
        grid.ContextMenuStrip = menu
    End Sub

    Public Sub New(ByVal listProcedure As String)
        _List_Procedure = listProcedure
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
    ''' Refills the list from the list procedure for the selected groups.
    ''' </summary>
    Public Sub Load_Data()
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@Groups", SqlDbType.VarChar, 500, GlobalSettings.Selected_Group_IDs()})
        dgvCalls.DataSource = Data_Fetcher.Get_Data(_List_Procedure, Parameters)
    End Sub

    ''' <summary>
    ''' The keys stay hidden; a list in a tab not shown yet makes its columns only when it is shown.
    ''' </summary>
    Private Sub dgvCalls_ColumnAdded(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles dgvCalls.ColumnAdded
        If e.Column.Name.StartsWith("pk_") Or e.Column.Name.StartsWith("fk_") Then e.Column.Visible = False
    End Sub

    ''' <summary>
    ''' Colours the list: its background, its rows and alternating rows; the header and selection
    ''' colours are the theme's list colours.
    ''' </summary>
    Protected Sub Apply_List_Theme(ByVal background As Color, ByVal listBackground As Color, ByVal listFont As Color, ByVal alternatingBackground As Color, ByVal alternatingFont As Color)
        Me.BackColor = background
        dgvCalls.BackgroundColor = background
        dgvCalls.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvCalls.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvCalls.EnableHeadersVisualStyles = False
        dgvCalls.DefaultCellStyle.BackColor = listBackground
        dgvCalls.DefaultCellStyle.ForeColor = listFont
        dgvCalls.AlternatingRowsDefaultCellStyle.BackColor = alternatingBackground
        dgvCalls.AlternatingRowsDefaultCellStyle.ForeColor = alternatingFont
        dgvCalls.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCalls.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
    End Sub

    Private Sub dgvCalls_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvCalls.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        GlobalSettings.SetCurrentGroup(CInt(dgvCalls.Rows(e.RowIndex).Cells("fk_Group").Value))
        GroupSettings.Master_Form.Open_Call(CInt(dgvCalls.Rows(e.RowIndex).Cells("pk_DispatchCall").Value))
    End Sub

End Class
