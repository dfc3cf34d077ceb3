Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' Emergency response section of the report print: one detail per row of dataset table 2 of its
''' UberReport, with the EmergencyNotificationType_Activity subreport listing the notification
''' types of the same dataset (UberDataset).
''' </summary>
Public Class EmergencyResponse_Activity
    Inherits ActiveReport

    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private SubReport As DataDynamics.ActiveReports.SubReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "JalveZo.EmergencyResponse_Activity.rpx")
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.SubReport = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.SubReport)
    End Sub

    Private _uberdataset As DataSet
    ''' <summary>
    ''' Set in ReportStart, before the notification types subreport reads it.
    ''' </summary>
    Public Property UberDataset() As DataSet
        Get
            Return _uberdataset
        End Get
        Set(ByVal value As DataSet)
            _uberdataset = value
        End Set
    End Property

    Private Sub EmergencyResponse_Activity_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.SubReport.Report = New EmergencyNotificationType_Activity()
        Dim _uberReport As UberReport = DirectCast(Me.ParentReport, UberReport)
        Dim dset As DataSet = _uberReport.ReportData.DataSource
        Me.DataSource = dset
        Me.DataMember = dset.Tables(ZenmerelReportData.MainTable).TableName
        Me.UberDataset = dset
        _uberReport.ReportData.SubReportStarted(Me, Detail.Height)
    End Sub

End Class
