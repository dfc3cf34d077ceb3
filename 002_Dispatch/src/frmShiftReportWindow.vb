' Opens a shift report. A modal frmShiftParameterSelection dialog supplies the date range, id and
' on-duty flag. The rows of SelectedGroupList are joined into a group list, and the adapter fills
' dsShiftInfo before the viewer renders it with three report parameters.
Option Explicit On


Imports Microsoft.Reporting.WinForms

Public Class frmShiftReportWindow

    Private Sub frmShiftReportWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim frm As New frmShiftParameterSelection

        ' Only Cancel aborts. Any other dialog result goes on to fill the report.
        If frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Me.Close()
            Exit Sub
        End If

        Dim groupIDList As String = ""

        'Build the comma delimited list
        For Each row As DataRow In SelectedGroupList.Rows
            ' The first key starts the list with no comma, so keys 3 and 7 give "3,7". An empty
            ' table passes "" to Fill.
            If groupIDList = "" Then
                groupIDList = row("pk_Group")
            Else
                groupIDList += "," & row("pk_Group")
            End If
        Next

        'Set the connection
        Dispatch_V2_ShiftReportTableAdapter.Connection = GetSQLConnection

        Dispatch_V2_ShiftReportTableAdapter.Fill(dsShiftInfo.Dispatch_V2_ShiftReport, frm.startdate, frm.enddate, frm.id, frm.ondutyonly, groupIDList)

        Dim oDecrypt As New clsDecrypt

        Dim rp(0) As ReportParameter
        ' A visible argument of False hides this parameter from the viewer's prompt area. Range
        ' and Officer below pass True, so they stay visible.
        rp(0) = New Microsoft.Reporting.WinForms.ReportParameter("CompanyName", oDecrypt.GetCompanyName, False)
        Me.ReportViewer1.LocalReport.SetParameters(rp)

        Dim rp2(0) As ReportParameter
        rp2(0) = New Microsoft.Reporting.WinForms.ReportParameter("Range", frm.startdate & " thru " & frm.enddate, True)
        Me.ReportViewer1.LocalReport.SetParameters(rp2)

        Dim rp3(0) As ReportParameter
        rp3(0) = New Microsoft.Reporting.WinForms.ReportParameter("Officer", frm.id, True)
        Me.ReportViewer1.LocalReport.SetParameters(rp3)

        ' Rendering happens after Fill and after all SetParameters calls, so the report sees the
        ' data and the parameter values.
        Me.ReportViewer1.RefreshReport()
        Dispatch_V2_ShiftReportTableAdapter.Connection.Close()

    End Sub
End Class
