Partial Class IncidentCountsByTimeofDay
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Event As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents gf_Event As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    Private sub_Header As DataDynamics.ActiveReports.SubReport
    Private lblReportName As DataDynamics.ActiveReports.Label
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox
    Private lblCaseNumber As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private ChartControl As DataDynamics.ActiveReports.ChartControl
    Private tbDetailCaseNumber As DataDynamics.ActiveReports.TextBox
    Private tbDetailDate As DataDynamics.ActiveReports.TextBox
    Private tbIncidentType As DataDynamics.ActiveReports.TextBox
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox
    Private tbIncidentTotal As DataDynamics.ActiveReports.TextBox
    Private tbTCIncidents As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox
    Private tb_Footer As DataDynamics.ActiveReports.TextBox
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private lblPage As DataDynamics.ActiveReports.Label
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox
    Private TotalEventsIncident As DataDynamics.ActiveReports.TextBox
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "JalveZo.IncidentCountsByTimeofDay.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"),DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
        Me.gh_Group = CType(Me.Sections("gh_Group"),DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Officer = CType(Me.Sections("gh_Officer"),DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Event = CType(Me.Sections("gh_Event"),DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
        Me.gf_Event = CType(Me.Sections("gf_Event"),DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Officer = CType(Me.Sections("gf_Officer"),DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Group = CType(Me.Sections("gf_Group"),DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"),DataDynamics.ActiveReports.ReportFooter)
        Me.sub_Header = CType(Me.ReportHeader.Controls(0),DataDynamics.ActiveReports.SubReport)
        Me.lblReportName = CType(Me.ReportHeader.Controls(1),DataDynamics.ActiveReports.Label)
        Me.tb_GroupName = CType(Me.gh_Group.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerName = CType(Me.gh_Officer.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.lblCaseNumber = CType(Me.gh_Event.Controls(0),DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.gh_Event.Controls(1),DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.gh_Event.Controls(2),DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.gh_Event.Controls(3),DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.gh_Event.Controls(4),DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.gh_Event.Controls(5),DataDynamics.ActiveReports.Label)
        Me.TextBox2 = CType(Me.gh_Event.Controls(6),DataDynamics.ActiveReports.TextBox)
        Me.ChartControl = CType(Me.gh_Event.Controls(7),DataDynamics.ActiveReports.ChartControl)
        Me.tbDetailCaseNumber = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tbDetailDate = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.tbIncidentType = CType(Me.Detail.Controls(2),DataDynamics.ActiveReports.TextBox)
        Me.tbDetailLocation = CType(Me.Detail.Controls(3),DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Me.Detail.Controls(4),DataDynamics.ActiveReports.TextBox)
        Me.tbOfficerName = CType(Me.Detail.Controls(5),DataDynamics.ActiveReports.TextBox)
        Me.tbIncidentTotal = CType(Me.gf_Event.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tbTCIncidents = CType(Me.gf_Event.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.gf_Event.Controls(2),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType1 = CType(Me.gf_Officer.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType2 = CType(Me.gf_Officer.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType4 = CType(Me.gf_Group.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType3 = CType(Me.gf_Group.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.tb_Footer = CType(Me.PageFooter.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.txtPageCount = CType(Me.PageFooter.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.PageFooter.Controls(2),DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(3),DataDynamics.ActiveReports.TextBox)
        Me.lblPage = CType(Me.PageFooter.Controls(4),DataDynamics.ActiveReports.Label)
        Me.tb_FooterCopyright = CType(Me.PageFooter.Controls(5),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType5 = CType(Me.ReportFooter.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.TotalEventsIncident = CType(Me.ReportFooter.Controls(1),DataDynamics.ActiveReports.TextBox)
    End Sub 

End Class
