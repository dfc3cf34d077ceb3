' Defines a report whose sections and controls come from the embedded layout resource rather than
' being built in code. The constructor loads that layout and then binds each named section and
' control to a private field. groupactivityUberReport creates this report for its second subreport
' slot, only when all groups are requested, and gives it the "activitycounttotals" table as its
' data member.
#Region "imports"

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

#End Region

Public Class groupActivitySummaryTotalsHeaderReport
    Inherits ActiveReport

    ''' <summary>
    ''' InitializeReport runs inside the constructor, so every section and control field is set
    ''' before any caller or report event can use it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "Report Header"

    ''' <summary>
    ''' These fields stay Nothing until InitializeReport assigns them, and WithEvents lets handlers
    ''' attach to the section events.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox2 As DataDynamics.ActiveReports.TextBox = Nothing

#End Region


#Region "ActiveReports Designer generated code"
    Public Sub InitializeReport()
        ' The layout is read from an embedded resource named by root namespace plus file name, so
        ' renaming the .rpx file or the project namespace makes this call fail.
        Me.LoadLayout(Me.GetType, "JalveZo.groupActivitySummaryTotalsHeaderReport.rpx")
        ' The names looked up here must match the section names stored in the layout.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are fetched by position inside each section, so reordering them in the designer
        ' can swap TextBox1 and TextBox2 or cause an InvalidCastException.
        Me.Label1 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.TextBox1 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub

#End Region


    Private Sub groupActivitySummaryTotalsHeaderReport_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
    End Sub

    Private Sub groupActivitySummaryTotalsHeaderReport_FetchData(ByVal sender As Object, ByVal eArgs As ActiveReport.FetchEventArgs) Handles Me.FetchData
    End Sub
End Class
