''' <summary>
''' The call information of the active call (Dispatch_V2_CallReport): its number, times, types,
''' source, dispatcher and report reference, one line each.
''' </summary>
Public Class ctlCallInformation
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents tbInformation As System.Windows.Forms.TextBox

    Public Sub New()
        tbInformation = New System.Windows.Forms.TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
        Me.Controls.Add(tbInformation)
    End Sub

    Public Sub Load_Data(ByVal callId As Integer)
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@Call_ID", SqlDbType.Int, 4, callId})
        ' Each column of the first row becomes a "name: value" line in the procedure's column
        ' order; a DispatchNumber of 42 shows as "DispatchNumber: 42".
        Dim data As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_CallReport", Parameters)
        Dim lines As New System.Text.StringBuilder
        If data.Rows.Count > 0 Then
            For Each column As DataColumn In data.Columns
                lines.AppendLine(column.ColumnName & ": " & data.Rows(0)(column).ToString)
            Next
            ' The reference comes from GlobalSettings at load time, not from the row. When no row
            ' is found, the box is emptied and this line is left out too.
            lines.AppendLine("Report Reference: " & GlobalSettings.Active_Report_ID.ToString)
        End If
        tbInformation.Text = lines.ToString
    End Sub

End Class
