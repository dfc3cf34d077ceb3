''' <summary>
''' A titled drop-down of DataTable with a quick-code box: typing an item's abbreviation
''' (its Abbreviation column) selects it.
''' </summary>
Public Class ctlAbbreviatedDropDown
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents tbAbbreviation As System.Windows.Forms.TextBox
    Friend WithEvents cbData As System.Windows.Forms.ComboBox

    Public Sub New()
        lblTitle = New System.Windows.Forms.Label
        tbAbbreviation = New System.Windows.Forms.TextBox
        cbData = New System.Windows.Forms.ComboBox
        lblTitle.Location = New Point(0, 0)
        lblTitle.AutoSize = True
        ' The box sits under the title at y 16, and the list starts at x 54, leaving a 4-pixel gap
        ' after the 50-wide box; the whole control is 280 by 40.
        tbAbbreviation.Location = New Point(0, 16)
        tbAbbreviation.Size = New Size(50, 21)
        cbData.Location = New Point(54, 16)
        cbData.Size = New Size(220, 21)
        cbData.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Controls.Add(lblTitle)
        Me.Controls.Add(tbAbbreviation)
        Me.Controls.Add(cbData)
        Me.Size = New Size(280, 40)
    End Sub

#Region "Properties"
    Public Property Title As String
        Get
            Return lblTitle.Text
        End Get
        Set(value As String)
            lblTitle.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Setting DataTable, Value_Member or Display_Member does not rebind the list; Load_Data() must
    ''' be called afterwards. Load_Data uses their backing fields directly.
    ''' </summary>
    Public Property DataTable As DataTable
    Public Property Value_Member As String
    Public Property Display_Member As String
    Public Property Selected_Value As Integer
        Get
            ' A list with no selection, or with a non-numeric value, reads as 0.
            If cbData.SelectedValue Is Nothing OrElse Not IsNumeric(cbData.SelectedValue) Then Return 0
            Return CInt(cbData.SelectedValue)
        End Get
        Set(value As Integer)
            ' Before any binding, a value set here is ignored.
            If cbData.DataSource IsNot Nothing Then cbData.SelectedValue = value
        End Set
    End Property
    Public Property Selected_Text As String
        Get
            Return cbData.Text
        End Get
        Set(value As String)
            ' Nothing is ignored, so the shown text stays.
            If value IsNot Nothing Then cbData.Text = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Binds the list to DataTable with Value_Member and Display_Member.
    ''' </summary>
    Public Sub Load_Data()
        ' The source is cleared first so that the display and value members are set before the new
        ' table binds, and name its columns rather than the old table's.
        cbData.DataSource = Nothing
        cbData.DisplayMember = _Display_Member
        cbData.ValueMember = _Value_Member
        cbData.DataSource = _DataTable
    End Sub

    ''' <summary>
    ''' Loads the list from its lookup table (Dispatch_V2_DictionaryList), no item chosen.
    ''' </summary>
    Public Sub Load_Data(ByVal tableName As String)
        ' The lookup procedure's table must have ItemID and Item columns, because those become the
        ' members here.
        _DataTable = Dictionary_List(tableName)
        _Value_Member = "ItemID"
        _Display_Member = "Item"
        Load_Data()
        ' Binding selects the first row, so the index is reset to -1 to show no item chosen.
        cbData.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The items (ItemID, Item) of a lookup or address table.
    ''' </summary>
    Public Shared Function Dictionary_List(ByVal tableName As String) As DataTable
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@TableName", SqlDbType.VarChar, 50, tableName})
        Return Data_Fetcher.Get_Data("Dispatch_V2_DictionaryList", Parameters)
    End Function

    Private Sub tbAbbreviation_TextChanged(sender As Object, e As EventArgs) Handles tbAbbreviation.TextChanged
        ' With no table, or a table without an Abbreviation column, typing in the box does
        ' nothing.
        If _DataTable Is Nothing OrElse Not _DataTable.Columns.Contains("Abbreviation") Then Exit Sub
        For Each row As DataRow In _DataTable.Rows
            ' The whole text must match, ignoring case ("ab" picks an item whose code is "AB"),
            ' and the first matching row wins. If nothing matches, the current selection stays.
            If String.Equals(row("Abbreviation").ToString, tbAbbreviation.Text, StringComparison.OrdinalIgnoreCase) Then
                cbData.SelectedValue = row(_Value_Member)
                Exit For
            End If
        Next
    End Sub

End Class
