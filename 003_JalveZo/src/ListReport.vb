''' <summary>
''' A titled list: the title, then one line per row of the given table with the given columns (at most five).
''' A list with no rows prints nothing. EntityRapSheetReport's lists (reports, aliases, phones, cautions,
''' features) and PrintReport's PDF.
''' </summary>
Public Class ListReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New(ByVal title As String, ByVal table As DataTable, ByVal ParamArray columns() As String)
        MyBase.New()
        InitializeReport()
        lblTitle.Text = title
        Me.DataSource = table
        For i As Integer = 0 To columns.Length - 1
            CType(Me.Detail.Controls(i), DataDynamics.ActiveReports.TextBox).DataField = columns(i)
        Next
    End Sub

    Private Sub ListReport_NoData(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.NoData
        Cancel()
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private lblTitle As DataDynamics.ActiveReports.Label = Nothing
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.ListReport.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.lblTitle = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.Label)
    End Sub
#End Region

End Class
