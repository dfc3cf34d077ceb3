Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' Review list report. Its layout comes from the embedded JalveZo.ReportReviewers.rpx resource,
''' and its detail controls are bound in InitializeReport.
''' </summary>
Public Class ReportReviewers
    Inherits ActiveReport

    Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Dim txtReviewDate As TextBox = Nothing
    Dim txtReviewName As TextBox = Nothing

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

    End Sub

    ''' <summary>
    ''' Runs once per fetched record. Only review-date text longer than 10 characters is reformatted
    ''' with formatZENMERELDateTime, and the False flag is passed through as is. Shorter or missing
    ''' values leave txtReviewDate.Text untouched by this handler.
    ''' </summary>
    Private Sub Detail_fetch(ByVal sender As Object, ByVal e As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        Dim strReviewDate As String = String.Empty
        If Not Me.Fields("ReviewDate").Value Is Nothing Then
            strReviewDate = Me.Fields("ReviewDate").Value.ToString
            If strReviewDate <> "" And strReviewDate IsNot DBNull.Value And strReviewDate.Length > 10 Then
                Me.txtReviewDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(strReviewDate, False)
            End If
        End If
    End Sub

    Public Sub InitializeReport()
      LoadLayout(Me.GetType, "JalveZo.ReportReviewers.rpx")
      Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
      Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
      Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
      ' The controls are picked by position, so the Detail section of the .rpx must list the
      ' review date first and the name second.
      Me.txtReviewDate = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.TextBox)
      Me.txtReviewName = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.TextBox)
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing

End Class
