Option Explicit On

''' <summary>
''' One item of a drop-down tree: its id, text, abbreviation, parent and ordered children.
''' </summary>
Public Class DropDownTreeItem

    Private _id As Integer
    Private _item As String
    Private _abbreviation As String
    Private _parent As DropDownTreeItem
    ''' <summary>
    ''' The collection is created with the item and the read-only Children property always hands
    ''' back this same instance, so children are added through it after construction. The
    ''' constructor only records the parent and does not add this item to parent.Children; the
    ''' caller must do that to link the tree both ways.
    ''' </summary>
    Private _children As New DropDownTreeItemChildren

    Sub New(ByVal id As Integer, ByVal item As String, ByVal abbreviation As String, ByVal parent As DropDownTreeItem)
        _id = id
        _item = item
        _abbreviation = abbreviation
        _parent = parent
    End Sub

    ReadOnly Property ID() As Integer
        Get
            Return _id
        End Get
    End Property
    ReadOnly Property Item() As String
        Get
            Return _item
        End Get
    End Property
    ReadOnly Property Abbreviation() As String
        Get
            Return _abbreviation
        End Get
    End Property
    ReadOnly Property Parent() As DropDownTreeItem
        Get
            Return _parent
        End Get
    End Property
    ReadOnly Property Children() As DropDownTreeItemChildren
        Get
            Return _children
        End Get
    End Property

End Class
