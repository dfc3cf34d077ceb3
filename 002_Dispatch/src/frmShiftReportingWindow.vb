' Fills dsShiftInfo from the shift-parameter dialog's values and a comma-joined list of selected
' group keys, then renders it in rViewer. Unlike frmShiftReportWindow, it sets no report
' parameters.
Option Explicit On

Public Class frmShiftReportingWindow

    Private Sub frmShiftReportingWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim frm As New frmShiftParameterSelection

        If frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            ' The dialog is disposed on both the cancel path and the fill path.
            frm.Dispose()
            Me.Close()
            Exit Sub
        End If

        Dim groupIDList As String = ""

        'Build the comma delimited list
        For Each row As DataRow In SelectedGroupList.Rows
            ' The first key has no leading comma. Later keys are prefixed with one, so keys 3 and
            ' 7 give "3,7".
            If groupIDList = "" Then
                groupIDList = row("pk_Group")
            Else
                groupIDList += "," & row("pk_Group")
            End If
        Next

        'Set the connection
        Dispatch_V2_ShiftReportTableAdapter.Connection = GetSQLConnection

        'Fill the report
        Dispatch_V2_ShiftReportTableAdapter.Fill(dsShiftInfo.Dispatch_V2_ShiftReport, frm.startdate, frm.enddate, frm.id, frm.ondutyonly, groupIDList)
        ' The dialog is disposed only after Fill, because Fill still reads its startdate, enddate,
        ' id and ondutyonly.
        frm.Dispose()

        'Refresh the report view
        Me.rViewer.RefreshReport()
        Dispatch_V2_ShiftReportTableAdapter.Connection.Close()

    End Sub
End Class
