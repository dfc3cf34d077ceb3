''' <summary>
''' Holds one node of a named hierarchy, with a link to its parent and an ArrayList of child items;
''' a tree is built by setting Parent and adding to the parent's Children together, as the
''' drop-down's AddChild does. The class is serializable because the drop-down stores the whole tree
''' in view state under "tree". FullName walks upward through parents, FindSelectedItem searches
''' downward through children, and Sort orders one level of children by name.
''' </summary>
<Serializable()> _
Public Class TreeItem
    Private _name As String
    Private _abbrev As String
    Private _id As Integer
    Private _parent As TreeItem
    Private _children As New ArrayList
    Private _isDeleted As Boolean

    Public Property isDeleted() As Boolean
        Get
            Return _isDeleted
        End Get
        Set(ByVal Value As Boolean)
            _isDeleted = Value
        End Set
    End Property

    Public Property Parent() As TreeItem
        Get
            Return _parent
        End Get
        Set(ByVal Value As TreeItem)
            _parent = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    ''' <summary>
    ''' The walk stops before the topmost ancestor, the one with no parent, so the root's name is
    ''' left out: for root &gt; A &gt; B, B gives "A : B" and A gives just "A".
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            Dim s As String
            s = Me.Name
            Dim ancestor As TreeItem = Me.Parent
            Do
                If Not ancestor.Parent Is Nothing Then
                    s = ancestor.Name & " : " & s
                    ancestor = ancestor.Parent
                Else : Exit Do
                End If
            Loop
            Return s
        End Get
    End Property

    Public Property Abbrev() As String
        Get
            Return _abbrev
        End Get
        Set(ByVal Value As String)
            _abbrev = Value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property

    Public Property Children() As ArrayList
        Get
            Return _children
        End Get
        Set(ByVal Value As ArrayList)
            _children = Value
        End Set
    End Property

    ''' <summary>
    ''' Depth-first pre-order search of the descendants only, not of Me itself; returns the first
    ''' item whose Id matches, or Nothing when none does.
    ''' </summary>
    Public Function FindSelectedItem(ByVal id As Integer) As TreeItem
        For Each Child As TreeItem In Me.Children
            If Child.Id = id Then
                Return Child
            Else
                Dim tt As TreeItem = Child.FindSelectedItem(id)
                If Not tt Is Nothing Then
                    Return tt
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sorts only the direct children, not deeper levels; String.Compare puts a Nothing name before
    ''' any string.
    ''' </summary>
    Public Sub Sort()
        If _children.Count > 1 Then
            _children.Sort(New TreeItemComp)
        End If
    End Sub

    Private Class TreeItemComp
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Return [String].Compare(CType(x, TreeItem).[Name], CType(y, TreeItem).[Name])
        End Function
    End Class
End Class
