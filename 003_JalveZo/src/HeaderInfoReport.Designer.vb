Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class HeaderInfoReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing

    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private SubReport As DataDynamics.ActiveReports.SubReport = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing


    Public Sub InitializeReport()

        Me.LoadLayout(Me.GetType, "JalveZo.HeaderInfoReport.rpx")

        ' Assign Report Sections
        Me.PageHeader = CType(Me.Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)

        ' Assign Controls
        Me.Label1 = CType(Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.TextBox1 = CType(Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.SubReport = CType(Detail.Controls(2), DataDynamics.ActiveReports.SubReport)
        Me.Label = CType(Detail.Controls(3), DataDynamics.ActiveReports.Label)
    End Sub
End Class
