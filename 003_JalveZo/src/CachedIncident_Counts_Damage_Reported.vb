' Supplies the Damage Reported report to Crystal Reports' report cache. CreateReport builds a
' fresh Incident_Counts_Damage_Reported on each call. The getters fix the caching policy:
' cacheable, no shared database logon data, and the library's default timeout.
Option Strict On
Option Explicit On


Imports System
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine

<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedIncident_Counts_Damage_Reported
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

	Public Sub New()

	End Sub

	''' <summary>
	''' Always True. The empty setter ignores assignments, so callers cannot switch caching off.
	''' </summary>
	Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
		Get
			Return True
		End Get
		Set
		End Set
	End Property

	Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
		Get
			Return False
		End Get
		Set
		End Set
	End Property

	Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
		Get
			Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
		End Get
		Set
		End Set
	End Property

	''' <summary>
	''' Each call returns a new report instance and gives it this component's Site, so it sits in
	''' the same container.
	''' </summary>
	Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim report As Incident_Counts_Damage_Reported = New Incident_Counts_Damage_Reported
        report.Site = Site
        Return report

	End Function

	''' <summary>
	''' Returns Nothing for every request, so no custom cache key is ever supplied.
	''' </summary>
	Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
		Dim key As String = Nothing

		Return key
	End Function
End Class
