' Keeps a drop-down tree item's children in a list that this assembly fills through Add and
' callers read by position.
Option Explicit On

Public Class DropDownTreeItemChildren
    Inherits CollectionBase

    Sub New()
        MyBase.New()
    End Sub

    Friend Sub Add(ByVal item As DropDownTreeItem)
        InnerList.Add(item)
    End Sub

    Default ReadOnly Property Item(ByVal index As Integer) As DropDownTreeItem
        Get
            Return list.Item(index)
        End Get
    End Property

End Class
