''' <summary>
''' Displays a summary report: the caller sets Active_Data before the form loads, and the Load
''' handler moves those rows into the report's table, sets the CompanyName parameter, then refreshes
''' the viewer.
''' </summary>
Public Class frmSummaryDataReportWindow


    Private _Active_Data As DataTable
    Public Property Active_Data() As DataTable
        Get
            Return _Active_Data
        End Get
        Set(ByVal value As DataTable)
            ' A copy is kept, so later edits to the caller's table do not reach the report.
            _Active_Data = value.Copy
        End Set
    End Property

    Private Sub frmSummaryDataReportWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clearing first keeps a repeated load from duplicating rows.
        Me.dsMainReportInfo.Tables("dtMainReportInfo").Clear()
        For Each dr As DataRow In _Active_Data.Rows
            Me.dsMainReportInfo.Tables("dtMainReportInfo").ImportRow(dr)
        Next

        Dim cp As New clsDecrypt()

        Dim rp(0) As Microsoft.Reporting.WinForms.ReportParameter
        rp(0) = New Microsoft.Reporting.WinForms.ReportParameter("CompanyName", cp.GetCompanyName(), False)
        Me.ReportViewer1.LocalReport.SetParameters(rp)

        Me.ReportViewer1.RefreshReport()

    End Sub
End Class
