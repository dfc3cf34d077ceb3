Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class HateCrimeReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing

    Private tbHateCrimesReported As DataDynamics.ActiveReports.TextBox = Nothing

    Public Sub InitializeReport()

        Me.LoadLayout(Me.GetType, "JalveZo.HateCrimeReport.rpx")

        ' Assign Report Sections
        Me.PageHeader = CType(Me.Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)

        ' Assign Controls
        Me.tbHateCrimesReported = CType(Detail.Controls(0), DataDynamics.ActiveReports.TextBox)

    End Sub
End Class
