Option Strict Off
Option Explicit On

Partial Public Class FieldIncidentCounts
	Inherits DataDynamics.ActiveReports.ActiveReport
	Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
	Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
	Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader
	Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Event As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Location As DataDynamics.ActiveReports.GroupHeader
	Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents gf_Location As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Event As DataDynamics.ActiveReports.GroupFooter
	Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter
	Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    Private sub_Header As DataDynamics.ActiveReports.SubReport
    Private ChartControl As DataDynamics.ActiveReports.ChartControl
    Private lblReportName As DataDynamics.ActiveReports.Label
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox
    Private Shape1 As DataDynamics.ActiveReports.Shape
    Private tb_Event As DataDynamics.ActiveReports.TextBox
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label9 As DataDynamics.ActiveReports.Label
    Private Shape As DataDynamics.ActiveReports.Shape
    Private tb_Location As DataDynamics.ActiveReports.TextBox
    Private Label8 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox
    Private tbDetailOfficer As DataDynamics.ActiveReports.TextBox
    Private tbDetailActivity As DataDynamics.ActiveReports.TextBox
    Private tb_EventStart As DataDynamics.ActiveReports.TextBox
    Private tb_EventEnd As DataDynamics.ActiveReports.TextBox
    Private tbLocationPercent As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private tbLocationTotal As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line
    Private tbActivityPercent As DataDynamics.ActiveReports.TextBox
    Private Label1 As DataDynamics.ActiveReports.Label
    Private tbIncidentTotal As DataDynamics.ActiveReports.TextBox
    Private Line1 As DataDynamics.ActiveReports.Line
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox
    Private lblPage As DataDynamics.ActiveReports.Label
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private tb_Footer As DataDynamics.ActiveReports.TextBox
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox
    Private ActivityType6 As DataDynamics.ActiveReports.TextBox
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "JalveZo.FieldIncidentCounts.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"),DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
        Me.gh_Group = CType(Me.Sections("gh_Group"),DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Officer = CType(Me.Sections("gh_Officer"),DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Event = CType(Me.Sections("gh_Event"),DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Location = CType(Me.Sections("gh_Location"),DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
        Me.gf_Location = CType(Me.Sections("gf_Location"),DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Event = CType(Me.Sections("gf_Event"),DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Officer = CType(Me.Sections("gf_Officer"),DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Group = CType(Me.Sections("gf_Group"),DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"),DataDynamics.ActiveReports.ReportFooter)
        Me.sub_Header = CType(Me.ReportHeader.Controls(0),DataDynamics.ActiveReports.SubReport)
        Me.ChartControl = CType(Me.ReportHeader.Controls(1),DataDynamics.ActiveReports.ChartControl)
        Me.lblReportName = CType(Me.ReportHeader.Controls(2),DataDynamics.ActiveReports.Label)
        Me.tb_GroupName = CType(Me.gh_Group.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerName = CType(Me.gh_Officer.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.Shape1 = CType(Me.gh_Event.Controls(0),DataDynamics.ActiveReports.Shape)
        Me.tb_Event = CType(Me.gh_Event.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(Me.gh_Event.Controls(2),DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.gh_Event.Controls(3),DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.gh_Event.Controls(4),DataDynamics.ActiveReports.Label)
        Me.Label9 = CType(Me.gh_Event.Controls(5),DataDynamics.ActiveReports.Label)
        Me.Shape = CType(Me.gh_Location.Controls(0),DataDynamics.ActiveReports.Shape)
        Me.tb_Location = CType(Me.gh_Location.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.Label8 = CType(Me.gh_Location.Controls(2),DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.gh_Location.Controls(3),DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.gh_Location.Controls(4),DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.gh_Location.Controls(5),DataDynamics.ActiveReports.Label)
        Me.tbDetailLocation = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tbDetailOfficer = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.tbDetailActivity = CType(Me.Detail.Controls(2),DataDynamics.ActiveReports.TextBox)
        Me.tb_EventStart = CType(Me.Detail.Controls(3),DataDynamics.ActiveReports.TextBox)
        Me.tb_EventEnd = CType(Me.Detail.Controls(4),DataDynamics.ActiveReports.TextBox)
        Me.tbLocationPercent = CType(Me.gf_Location.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.gf_Location.Controls(1),DataDynamics.ActiveReports.Label)
        Me.tbLocationTotal = CType(Me.gf_Location.Controls(2),DataDynamics.ActiveReports.TextBox)
        Me.Line = CType(Me.gf_Location.Controls(3),DataDynamics.ActiveReports.Line)
        Me.tbActivityPercent = CType(Me.gf_Event.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.Label1 = CType(Me.gf_Event.Controls(1),DataDynamics.ActiveReports.Label)
        Me.tbIncidentTotal = CType(Me.gf_Event.Controls(2),DataDynamics.ActiveReports.TextBox)
        Me.Line1 = CType(Me.gf_Event.Controls(3),DataDynamics.ActiveReports.Line)
        Me.ActivityType1 = CType(Me.gf_Officer.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType2 = CType(Me.gf_Officer.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType3 = CType(Me.gf_Group.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType4 = CType(Me.gf_Group.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.lblPage = CType(Me.PageFooter.Controls(0),DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.PageFooter.Controls(2),DataDynamics.ActiveReports.Label)
        Me.txtPageCount = CType(Me.PageFooter.Controls(3),DataDynamics.ActiveReports.TextBox)
        Me.tb_Footer = CType(Me.PageFooter.Controls(4),DataDynamics.ActiveReports.TextBox)
        Me.tb_FooterCopyright = CType(Me.PageFooter.Controls(5),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType5 = CType(Me.ReportFooter.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType6 = CType(Me.ReportFooter.Controls(1),DataDynamics.ActiveReports.TextBox)
    End Sub
End Class
