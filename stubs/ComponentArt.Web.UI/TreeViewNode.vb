' Stand-in for ComponentArt.Web.UI.TreeViewNode: one node of a TreeView, with its child Nodes.
Public Class TreeViewNode
    Inherits NavigationNode

    Private ReadOnly _nodes As New TreeViewNodeCollection()

    Public Property Expanded As Boolean

    Public ReadOnly Property Nodes() As TreeViewNodeCollection
        Get
            Return _nodes
        End Get
    End Property

    Protected Overrides ReadOnly Property ChildNodes() As IList
        Get
            Return _nodes
        End Get
    End Property

    Protected Overrides Function CreateChild() As NavigationNode
        Return New TreeViewNode()
    End Function

    Friend Overrides Function SaveExtra() As Object
        Return Expanded
    End Function

    Friend Overrides Sub LoadExtra(ByVal state As Object)
        Expanded = CBool(state)
    End Sub
End Class

Public Class TreeViewNodeCollection
    Inherits System.Collections.ObjectModel.Collection(Of TreeViewNode)

    Friend Function FindById(ByVal id As String) As TreeViewNode
        For Each node As TreeViewNode In Me
            If node.ID = id Then Return node
            Dim found As TreeViewNode = node.Nodes.FindById(id)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Class
