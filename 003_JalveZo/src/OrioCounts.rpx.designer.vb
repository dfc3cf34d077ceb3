Partial Public Class OrioCounts
    Inherits DataDynamics.ActiveReports.ActiveReport
    
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader = Nothing
    
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader = Nothing
    
    Private WithEvents gh_Event As DataDynamics.ActiveReports.GroupHeader = Nothing
    
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    
    Private WithEvents gf_Event As DataDynamics.ActiveReports.GroupFooter = Nothing
    
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter = Nothing
    
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter = Nothing
    
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    
    Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
    
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private tb_Event As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private tb_EventCount As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private tb_Footer As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox = Nothing
    
    Private ActivityType6 As DataDynamics.ActiveReports.TextBox = Nothing
    
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.OrioCounts.rpx")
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
        Me.tb_GroupName = CType(Me.gh_Group.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerName = CType(Me.gh_Officer.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tb_Event = CType(Me.gh_Event.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.tb_EventCount = CType(Me.gh_Event.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType1 = CType(Me.gf_Officer.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType2 = CType(Me.gf_Officer.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType4 = CType(Me.gf_Group.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType3 = CType(Me.gf_Group.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.tb_Footer = CType(Me.PageFooter.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.txtPageCount = CType(Me.PageFooter.Controls(1),DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.PageFooter.Controls(2),DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(3),DataDynamics.ActiveReports.TextBox)
        Me.lblPage = CType(Me.PageFooter.Controls(4),DataDynamics.ActiveReports.Label)
        Me.ActivityType5 = CType(Me.ReportFooter.Controls(0),DataDynamics.ActiveReports.TextBox)
        Me.ActivityType6 = CType(Me.ReportFooter.Controls(1),DataDynamics.ActiveReports.TextBox)
    End Sub
End Class
