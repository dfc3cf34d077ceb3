' Sets up the report at start by handing the report's own DataSet to a reviewers subreport, then
' shows a label only when that set holds reviewer rows.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Public Class HeaderInfoReport
    Inherits ActiveReport

    Public Shared LocalDateTime As String

    Private Sub HeaderInfoReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim tempDS As DataSet
        tempDS = Me.DataSource
        Dim ReviewersSubReport As New ReportReviewers
        SubReport.Report = ReviewersSubReport
        ReviewersSubReport.DataSource = tempDS
        ' The DataSet must hold a ReportReviewers table, or Tables returns Nothing and this line
        ' fails.
        ReviewersSubReport.DataMember = tempDS.Tables("ReportReviewers").TableName

        ' With zero reviewer rows the label is hidden, so no heading appears over an empty
        ' subreport.
        If tempDS.Tables("ReportReviewers").Rows.Count > 0 Then
            Label.Visible = True
        Else
            Label.Visible = False
        End If

    End Sub


#Region " Summary "
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

    End Sub
#End Region


End Class
