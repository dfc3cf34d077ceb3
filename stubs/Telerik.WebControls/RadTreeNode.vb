' Stand-in for Telerik.WebControls.RadTreeNode: one node of a RadTreeView, with its child Nodes.
' Where the tree has a NodeTemplate, FindControl instantiates it for the node and the node is
' rendered through that template.
Public Class RadTreeNode
    Implements IRadTreeNodeContainer

    Private ReadOnly _nodes As RadTreeNodeCollection
    Private _container As RadTreeNodeTemplateContainer

    Public Sub New()
        _nodes = New RadTreeNodeCollection(Me)
    End Sub

    Public Sub New(ByVal text As String)
        Me.New()
        Me.Text = text
    End Sub

    Public Sub New(ByVal text As String, ByVal value As String)
        Me.New(text)
        Me.Value = value
    End Sub

    Public Property Text As String = ""
    Public Property Value As String = ""
    Public Property Category As String = ""
    Public Property CssClass As String = ""
    Public Property CssClassOver As String = ""
    Public Property Expanded As Boolean
    Public Property Selected As Boolean
    Public Property Visible As Boolean = True
    Public Property PostBack As Boolean = True
    Public Property ExpandMode As ExpandMode = ExpandMode.ClientSide

    ' The data row the node was made from during DataBind (Nothing otherwise).
    Public Property DataItem As Object

    ' HTML of the node template as last rendered, kept across postbacks.
    Friend Property TemplateHtml As String

    Public ReadOnly Property Nodes() As RadTreeNodeCollection Implements IRadTreeNodeContainer.Nodes
        Get
            Return _nodes
        End Get
    End Property

    ' The node or tree whose Nodes hold this node.
    Public Property Owner As IRadTreeNodeContainer

    Public ReadOnly Property Parent() As RadTreeNode
        Get
            Return TryCast(Owner, RadTreeNode)
        End Get
    End Property

    Public ReadOnly Property TreeView() As RadTreeView
        Get
            Dim current As IRadTreeNodeContainer = Owner
            While TypeOf current Is RadTreeNode
                current = CType(current, RadTreeNode).Owner
            End While
            Return TryCast(current, RadTreeView)
        End Get
    End Property

    ' The texts of the node and its ancestors from the root, joined by "/".
    Public ReadOnly Property FullPath() As String
        Get
            If Parent Is Nothing Then Return Text
            Return Parent.FullPath & "/" & Text
        End Get
    End Property

    Public ReadOnly Property Index() As Integer
        Get
            If Owner Is Nothing Then Return -1
            Return Owner.Nodes.IndexOf(Me)
        End Get
    End Property

    Public Function IsAncestorOf(ByVal node As RadTreeNode) As Boolean
        Dim current As RadTreeNode = If(node Is Nothing, Nothing, node.Parent)
        While current IsNot Nothing
            If current Is Me Then Return True
            current = current.Parent
        End While
        Return False
    End Function

    Public Sub InsertBefore(ByVal node As RadTreeNode)
        Owner.Nodes.Insert(Index, node)
    End Sub

    Public Sub InsertAfter(ByVal node As RadTreeNode)
        Owner.Nodes.Insert(Index + 1, node)
    End Sub

    ' Finds a control of the tree's NodeTemplate as instantiated for this node; Nothing where the
    ' tree has no template.
    Public Function FindControl(ByVal id As String) As Control
        Dim container As RadTreeNodeTemplateContainer = TemplateContainer
        If container Is Nothing Then Return Nothing
        Return container.FindControl(id)
    End Function

    Friend ReadOnly Property TemplateContainer() As RadTreeNodeTemplateContainer
        Get
            If _container Is Nothing Then
                Dim tree As RadTreeView = TreeView
                If tree IsNot Nothing AndAlso tree.NodeTemplate IsNot Nothing Then
                    _container = New RadTreeNodeTemplateContainer(Me)
                    tree.NodeTemplate.InstantiateIn(_container)
                End If
            End If
            Return _container
        End Get
    End Property

    Friend ReadOnly Property HasTemplateContainer() As Boolean
        Get
            Return _container IsNot Nothing
        End Get
    End Property
End Class

' The control a tree's NodeTemplate is instantiated in, one per node.
Public Class RadTreeNodeTemplateContainer
    Inherits Control
    Implements INamingContainer

    Private ReadOnly _node As RadTreeNode

    Public Sub New(ByVal node As RadTreeNode)
        _node = node
    End Sub

    Public ReadOnly Property Node() As RadTreeNode
        Get
            Return _node
        End Get
    End Property

    Public ReadOnly Property DataItem() As Object
        Get
            Return _node.DataItem
        End Get
    End Property
End Class

' A tree or node that holds child nodes.
Public Interface IRadTreeNodeContainer
    ReadOnly Property Nodes() As RadTreeNodeCollection
End Interface

' The child nodes of a tree or node; adding a node makes this owner its Owner.
Public Class RadTreeNodeCollection
    Inherits System.Collections.ObjectModel.Collection(Of RadTreeNode)

    Private ReadOnly _owner As IRadTreeNodeContainer

    Public Sub New(ByVal owner As IRadTreeNodeContainer)
        _owner = owner
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RadTreeNode)
        If item.Owner IsNot Nothing AndAlso item.Owner IsNot _owner Then item.Owner.Nodes.Remove(item)
        item.Owner = _owner
        MyBase.InsertItem(index, item)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Me(index).Owner = Nothing
        MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub ClearItems()
        For Each node As RadTreeNode In Me
            node.Owner = Nothing
        Next
        MyBase.ClearItems()
    End Sub

    Public Function FindNodeByValue(ByVal value As String) As RadTreeNode
        Return FindNode(Function(n) n.Value = value)
    End Function

    Friend Function FindNode(ByVal match As Func(Of RadTreeNode, Boolean)) As RadTreeNode
        For Each node As RadTreeNode In Me
            If match(node) Then Return node
            Dim found As RadTreeNode = node.Nodes.FindNode(match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Class

' How a node's children are shown when it is expanded: already on the client, or loaded by the
' server in a NodeExpand postback.
Public Enum ExpandMode
    ClientSide
    ServerSide
    ServerSideCallBack
End Enum

Public Enum RadTreeViewDropPosition
    Over
    Above
    Below
End Enum

Public Class RadTreeNodeEventArgs
    Inherits EventArgs

    Private ReadOnly _node As RadTreeNode

    Public Sub New(ByVal node As RadTreeNode)
        _node = node
    End Sub

    ' The node just made by DataBind (NodeBound).
    Public ReadOnly Property NodeBound() As RadTreeNode
        Get
            Return _node
        End Get
    End Property

    ' The node clicked or expanded (NodeClick, NodeExpand).
    Public ReadOnly Property NodeClicked() As RadTreeNode
        Get
            Return _node
        End Get
    End Property
End Class

Public Delegate Sub RadTreeViewEventHandler(ByVal o As Object, ByVal e As RadTreeNodeEventArgs)
