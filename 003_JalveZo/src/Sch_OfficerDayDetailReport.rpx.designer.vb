Option Strict On
Option Explicit On

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class Sch_OfficerDayDetailReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

	Private _StartDate As Date
    Public Property StartDate() As Date
		Get
			Return _StartDate
		End Get
		Set(ByVal value As Date)
			_StartDate = value
		End Set
	End Property

	Private _IsWeeklyView As Boolean
    Public Property IsWeeklyView() As Boolean
		Get
			Return _IsWeeklyView
		End Get
		Set(ByVal value As Boolean)
			_IsWeeklyView = value
		End Set
	End Property

	Protected Sub Sch_OfficerDayDetailReport_FetchData(ByVal o As Object, ByVal e As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

	End Sub
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GroupHeader2 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter2 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing


    Private lblHeader As DataDynamics.ActiveReports.Label = Nothing
    Private Line As DataDynamics.ActiveReports.Line = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label = Nothing
    Private txtOfficer As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox2 As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox4 As DataDynamics.ActiveReports.TextBox = Nothing
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "JalveZo.Sch_OfficerDayDetailReport.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.GroupHeader2 = CType(Me.Sections("GroupHeader2"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter2 = CType(Me.Sections("GroupFooter2"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.lblHeader = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Line)
        Me.Label = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.Line)
        Me.Label1 = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.GroupHeader2.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtOfficer = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.TextBox4 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
    End Sub

End Class
