Option Strict Off
Option Explicit On

''' <summary>
''' The typed Crystal report EmergencyResponse.rpt that PrintCrystalReport exports to PDF.
''' </summary>
Public Class EmergencyResponse
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "EmergencyResponse.rpt"
        End Get
        Set(ByVal value As String)
            '//do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            '//do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "JalveZo.EmergencyResponse.rpt"
        End Get
        Set(ByVal value As String)
            '//do nothing
        End Set
    End Property
End Class
