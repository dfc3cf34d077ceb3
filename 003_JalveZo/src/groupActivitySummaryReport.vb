''' <summary>
''' Lists activity types and counts per group, with a summed count in each group footer. It is meant
''' to run as a subreport: at ReportStart it reads its parent report's DataSource and binds itself
''' to that DataSet's third table. It then wires the group break, labels and totals in code rather
''' than in the layout. This means ParentReport must be set and must hold a DataSet with at least
''' three tables.
''' </summary>
Public Class groupActivitySummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private lblGroupName As DataDynamics.ActiveReports.Label = Nothing
    Private tbActivityCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbActivityType As DataDynamics.ActiveReports.TextBox = Nothing
    Private Shape1 As DataDynamics.ActiveReports.Shape = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbUberFooter As DataDynamics.ActiveReports.TextBox = Nothing
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.groupActivitySummaryReport.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are taken by position in each section, so the .rpx must keep this control order
        ' and these types, or the casts fail or bind the wrong control.
        Me.Label5 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblGroupName = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.tbActivityCount = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tbActivityType = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Shape1 = CType(Me.GroupFooter1.Controls(0), DataDynamics.ActiveReports.Shape)
        Me.TextBox1 = CType(Me.GroupFooter1.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label6 = CType(Me.GroupFooter1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GroupFooter1.Controls(3), DataDynamics.ActiveReports.Line)
        Me.lblPage = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label3 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageCount = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tbUberFooter = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

#Region "Events"

    Private Sub groupActivitySummaryReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        'the datasource is the parent's dataset, thus the data member is assigned
        Dim parentDs As Object = Me.ParentReport.DataSource
        ' parentDs is declared as Object, so tables(2) is resolved late-bound at run time. A
        ' parent source that is not a DataSet with a third table fails here.
        Dim tbl As DataTable = parentDs.tables(2)

        Me.DataSource = Me.ParentReport.DataSource
        ' The third table must provide groupid, groupname, activityType and activityCount columns,
        ' because the fields bound below read those names.
        Me.DataMember = tbl.TableName

        ' Groups break whenever groupid changes from one row to the next, so rows should arrive
        ' ordered by groupid. Otherwise one group can appear as several.
        Me.GroupHeader1.DataField = "groupid"

        Me.lblGroupName.DataField = "groupname"

        ' This sums activityCount per group and resets at each new groupid. For example, rows for
        ' group 7 with counts 3 and 5 give a footer value of 8, and the next group starts again
        ' from 0.
        Me.TextBox1.SummaryFunc = DataDynamics.ActiveReports.SummaryFunc.Sum
        Me.TextBox1.SummaryGroup = Me.GroupHeader1.Name
        Me.TextBox1.SummaryType = DataDynamics.ActiveReports.SummaryType.SubTotal
        Me.TextBox1.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.Group
        Me.TextBox1.DataField = "activityCount"
        ' The detail text boxes show each row's own count and type, while TextBox1 in the footer
        ' shows their group total.
        Me.tbActivityCount.DataField = "activityCount"
        Me.tbActivityType.DataField = "activityType"

    End Sub

    Private Sub groupActivitySummaryReport_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

    End Sub

#End Region

End Class
