Partial Public Class OfficerWitness
    Inherits DataDynamics.ActiveReports.ActiveReport
    
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    
    Private TextBox As DataDynamics.ActiveReports.TextBox = Nothing
    
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.OfficerWitness.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
        Me.TextBox = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.TextBox)
    End Sub
End Class
