''' <summary>
''' Lays out the controls of the designer files that have no drawn layout: each control gets its
''' field's name and goes into its parent (a flowing panel, a group box, a tab page) in field order.
''' </summary>
Public Class Layout_Helper

    ''' <summary>
    ''' Names the control and adds it to the parent.
    ''' </summary>
    Public Shared Sub Place(ByVal parent As Control, ByVal ctl As Control, ByVal name As String)
        ctl.Name = name
        parent.Controls.Add(ctl)
    End Sub

    ''' <summary>
    ''' Places the control at this size.
    ''' </summary>
    Public Shared Sub Place(ByVal parent As Control, ByVal ctl As Control, ByVal name As String, ByVal fieldSize As Size)
        ctl.Size = fieldSize
        Place(parent, ctl, name)
    End Sub

    ''' <summary>
    ''' Places a label, button or check box showing this text, sized to it.
    ''' </summary>
    Public Shared Sub Place(ByVal parent As Control, ByVal ctl As Control, ByVal name As String, ByVal text As String)
        ctl.Text = text
        ctl.AutoSize = True
        Place(parent, ctl, name)
    End Sub

    ''' <summary>
    ''' Places a group box or tab control with this title at this size.
    ''' </summary>
    Public Shared Sub Place(ByVal parent As Control, ByVal ctl As Control, ByVal name As String, ByVal text As String, ByVal fieldSize As Size)
        ctl.Text = text
        Place(parent, ctl, name, fieldSize)
    End Sub

    ''' <summary>
    ''' Adds a tab page with this title.
    ''' </summary>
    Public Shared Sub Add_Page(ByVal tabs As TabControl, ByVal page As TabPage, ByVal name As String, ByVal text As String)
        page.Name = name
        page.Text = text
        tabs.TabPages.Add(page)
    End Sub

    ''' <summary>
    ''' Adds a grid column with this header, bound to this field.
    ''' </summary>
    Public Shared Sub Add_Column(ByVal grid As DataGridView, ByVal column As DataGridViewColumn, ByVal name As String, ByVal header As String, ByVal field As String)
        column.Name = name
        column.HeaderText = header
        column.DataPropertyName = field
        grid.Columns.Add(column)
    End Sub

End Class
