Partial Public Class groupsummarydailyeventreport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

	Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
	Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
	Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
	Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing

    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private lblActivityType As DataDynamics.ActiveReports.Label = Nothing
    Private lblLocation As DataDynamics.ActiveReports.Label = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private tbEventStart As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbEventEnd As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbShiftNarrative As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbLocation As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbAddress As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbNote As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbActivityType As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing

    Private tbUberFooter As DataDynamics.ActiveReports.TextBox = Nothing

    Public Sub InitializeReport()

        Me.LoadLayout(Me.GetType, "JalveZo.groupsummarydailyeventreport.rpx")

        ' Assign Report Sections
        Me.ReportHeader = CType(Me.Sections.Item("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections.Item("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)

        ' Assign Controls
        Me.Label5 = CType(ReportHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblActivityType = CType(PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblLocation = CType(PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.tbEventStart = CType(Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tbEventEnd = CType(Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tbShiftNarrative = CType(Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tbLocation = CType(Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.tbAddress = CType(Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.tbNote = CType(Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.tbActivityType = CType(Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.Line1 = CType(Detail.Controls(8), DataDynamics.ActiveReports.Line)
        Me.lblPage = CType(PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageCount = CType(PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tbUberFooter = CType(PageFooter.Controls(4), DataDynamics.ActiveReports.TextBox)

    End Sub
End Class
