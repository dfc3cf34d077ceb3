' Stand-in for the Fields collection of DataDynamics.ActiveReports (ActiveReports): the current row's
' values by column name, plus the calculated fields that the code adds and fills in FetchData.
Imports System.Collections.ObjectModel

Namespace DataDynamics.ActiveReports

    Public Class Field
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Name() As String
        Public Property Value() As Object
    End Class

    Public Class FieldCollection
        Inherits KeyedCollection(Of String, Field)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
            Return item.Name
        End Function

        Public Overloads Function Add(ByVal name As String) As Field
            If Contains(name) Then Return Me(name)
            Dim f As New Field(name)
            MyBase.Add(f)
            Return f
        End Function
    End Class

End Namespace
