' Builds a VisitorTrackingByBadgeNumber report for an ICachedReport consumer. The consumer reads
' the cache settings and calls CreateReport, which returns a new document bound to this
' component's site. Every setter discards its value. As a result, IsCacheable stays True,
' ShareDBLogonInfo stays False, and CacheTimeOut stays CachedReportConstants.DEFAULT_TIMEOUT.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel

<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedVisitorTrackingByBadgeNumber
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As VisitorTrackingByBadgeNumber = New VisitorTrackingByBadgeNumber()
        ' Hands this component's ISite to the new report; if the component is not sited, Me.Site
        ' is Nothing and so is the report's.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' Ignores the RequestContext and returns Nothing for every request, so no request-specific
        ' key is ever supplied.
        Dim key As String = Nothing
        Return key
    End Function

End Class
