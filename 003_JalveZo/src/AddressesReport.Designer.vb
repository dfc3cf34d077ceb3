Partial Public Class AddressesReport
	Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
	Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
	Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
	Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
	Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox2 As DataDynamics.ActiveReports.TextBox = Nothing
    Public Sub InitializeReport()
		Me.LoadLayout(Me.GetType, "JalveZo.AddressesReport.rpx")
		Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
		Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"),DataDynamics.ActiveReports.GroupHeader)
		Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
		Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"),DataDynamics.ActiveReports.GroupFooter)
		Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
        Me.Label1 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.GroupHeader1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.GroupHeader1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.TextBox1 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub

End Class
