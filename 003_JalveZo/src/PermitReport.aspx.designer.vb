Partial Public Class PermitReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing

    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing

    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing

    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing

    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
	Private SubReport2 As DataDynamics.ActiveReports.SubReport = Nothing
	Private TextBox As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label As DataDynamics.ActiveReports.Label = Nothing
	Private tbFullLocation As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label8 As DataDynamics.ActiveReports.Label = Nothing
	Private lbpermitType As DataDynamics.ActiveReports.Label = Nothing
	Private tbpermitType As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label1 As DataDynamics.ActiveReports.Label = Nothing
	Private tbPermitperiod As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label2 As DataDynamics.ActiveReports.Label = Nothing
	Private tbPurchasedate As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label3 As DataDynamics.ActiveReports.Label = Nothing
	Private tbExpirationDate As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label4 As DataDynamics.ActiveReports.Label = Nothing
	Private tbValidFrom As DataDynamics.ActiveReports.TextBox = Nothing
	Private tbCustomLabel As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label10 As DataDynamics.ActiveReports.Label = Nothing
	Private Label5 As DataDynamics.ActiveReports.Label = Nothing
	Private tbPermitPrice As DataDynamics.ActiveReports.TextBox = Nothing
	Private lblPermitNotes As DataDynamics.ActiveReports.Label = Nothing
	Private tbPermitNotes As DataDynamics.ActiveReports.TextBox = Nothing
	Private lblAddress As DataDynamics.ActiveReports.Label = Nothing
	Private tbAddress As DataDynamics.ActiveReports.TextBox = Nothing

    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "JalveZo.PermitReport.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.SubReport2 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.TextBox = CType(Me.GroupHeader1.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.GroupHeader1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.tbFullLocation = CType(Me.GroupHeader1.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.Label8 = CType(Me.GroupHeader1.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lbpermitType = CType(Me.GroupHeader1.Controls(5), DataDynamics.ActiveReports.Label)
        Me.tbpermitType = CType(Me.GroupHeader1.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.Label1 = CType(Me.GroupHeader1.Controls(7), DataDynamics.ActiveReports.Label)
        Me.tbPermitperiod = CType(Me.GroupHeader1.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(Me.GroupHeader1.Controls(9), DataDynamics.ActiveReports.Label)
        Me.tbPurchasedate = CType(Me.GroupHeader1.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.Label3 = CType(Me.GroupHeader1.Controls(11), DataDynamics.ActiveReports.Label)
        Me.tbExpirationDate = CType(Me.GroupHeader1.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.GroupHeader1.Controls(13), DataDynamics.ActiveReports.Label)
        Me.tbValidFrom = CType(Me.GroupHeader1.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.tbCustomLabel = CType(Me.GroupHeader1.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.Label10 = CType(Me.GroupHeader1.Controls(16), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.GroupHeader1.Controls(17), DataDynamics.ActiveReports.Label)
        Me.tbPermitPrice = CType(Me.GroupHeader1.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.lblPermitNotes = CType(Me.GroupHeader1.Controls(19), DataDynamics.ActiveReports.Label)
        Me.tbPermitNotes = CType(Me.GroupHeader1.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.lblAddress = CType(Me.GroupHeader1.Controls(21), DataDynamics.ActiveReports.Label)
        Me.tbAddress = CType(Me.GroupHeader1.Controls(22), DataDynamics.ActiveReports.TextBox)
    End Sub
End Class
