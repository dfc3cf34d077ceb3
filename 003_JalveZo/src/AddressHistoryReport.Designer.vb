Partial Public Class AddressHistoryReport
	Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
	Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private txtAddress As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtCity As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtState As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtDate As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private txtZip As DataDynamics.ActiveReports.TextBox = Nothing
    Public Sub InitializeReport()
		Me.LoadLayout(Me.GetType, "JalveZo.AddressHistoryReport.rpx")
		Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
		Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
		Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
        Me.Label = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.txtAddress = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtCity = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtState = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtDate = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.txtZip = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
    End Sub

End Class
