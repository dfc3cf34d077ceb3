' Stand-in for CrystalDecisions.CrystalReports.Engine.ReportClass (Crystal Reports): the base of the
' project's strongly typed reports, which name their embedded .rpt resource. The stand-in reads no
' resource; the report's title is its resource name without ".rpt".

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportClass
        Inherits ReportDocument

        Private _resourceName As String = ""
        Private _fullResourceName As String = ""
        Private _newGenerator As Boolean

        Public Overridable Property ResourceName() As String
            Get
                Return _resourceName
            End Get
            Set(ByVal value As String)
                _resourceName = value
            End Set
        End Property

        Public Overridable Property FullResourceName() As String
            Get
                Return _fullResourceName
            End Get
            Set(ByVal value As String)
                _fullResourceName = value
            End Set
        End Property

        Public Overridable Property NewGenerator() As Boolean
            Get
                Return _newGenerator
            End Get
            Set(ByVal value As Boolean)
                _newGenerator = value
            End Set
        End Property

        Friend Overrides ReadOnly Property ReportName() As String
            Get
                If Not IsSubreport AndAlso Not IsLoadedFromFile AndAlso Not String.IsNullOrEmpty(ResourceName) Then
                    Return Path.GetFileNameWithoutExtension(ResourceName)
                End If
                Return MyBase.ReportName
            End Get
        End Property
    End Class

End Namespace
