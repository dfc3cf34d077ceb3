''' <summary>
''' Subreport of groupActivityAverageByDayUberReport: the master binds it to its groupbreakdown
''' table (groupid, groupname, activityType, activityCount), which lists each group's activity
''' types with their count per day, one group after another.
''' </summary>
Public Class groupActivityAverageByDayReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private lblGroupName As DataDynamics.ActiveReports.Label = Nothing
    Private tbActivityType As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbActivityCount As DataDynamics.ActiveReports.TextBox = Nothing
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.groupActivityAverageByDayReport.rpx")
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.lblGroupName = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.tbActivityType = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tbActivityCount = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

#Region "Events"

    Private Sub groupActivityAverageByDayReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' The field names are the groupbreakdown columns created in the master report.
        Me.GroupHeader1.DataField = "groupid"
        Me.lblGroupName.DataField = "groupname"
        Me.tbActivityType.DataField = "activityType"
        Me.tbActivityCount.DataField = "activityCount"
    End Sub

#End Region

End Class
