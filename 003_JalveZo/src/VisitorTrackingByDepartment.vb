Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel

''' <summary>
''' Typed wrapper over the embedded VisitorTrackingByDepartment.rpt, created by
''' CachedVisitorTrackingByDepartment as its twins are by theirs.
''' </summary>
Public Class VisitorTrackingByDepartment
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "VisitorTrackingByDepartment.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

End Class
