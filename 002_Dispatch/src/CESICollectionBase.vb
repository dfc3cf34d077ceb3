Imports System.Collections
Imports System.ComponentModel

''' <summary>
''' Adapts CollectionBase to IBindingList by raising ListChanged after each clear, insert and
''' remove. It reports editing as allowed and adding, removing, searching and sorting as
''' unsupported. Every sort and index member throws NotSupportedException.
''' </summary>
Public Class CESICollectionBase
    Inherits CollectionBase
    Implements IBindingList

    ''' <summary>
    ''' One instance is shared by every clear notification. Its index is -1 because a reset names no
    ''' single item.
    ''' </summary>
    Private resetEvent As New ListChangedEventArgs(ListChangedType.Reset, -1)

    Public Function Find(ByVal prop As PropertyDescriptor, ByVal key As Object) As Integer Implements IBindingList.Find
    End Function

    ''' <summary>
    ''' Every list-change notification passes through here, so a subclass can override this to
    ''' filter, add or suppress events before ListChanged is raised.
    ''' </summary>
    Protected Overridable Sub OnListChanged(ByVal ev As ListChangedEventArgs)
        RaiseEvent ListChanged(Me, ev)
    End Sub


    Protected Overrides Sub OnClearComplete()
        OnListChanged(resetEvent)
    End Sub

    ''' <summary>
    ''' CollectionBase calls this after the inner list has changed, so index is the new item's
    ''' position. For example, inserting at 2 reports ItemAdded with index 2.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemAdded, index))
    End Sub

    ''' <summary>
    ''' The index is the position the item held before removal; by now later items have shifted down
    ''' by one.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemDeleted, index))
    End Sub

    Public ReadOnly Property AllowEdit() As Boolean Implements IBindingList.AllowEdit
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' These flags only tell binding consumers what to offer. The inherited Clear and RemoveAt
    ''' still change the list and still raise the events above.
    ''' </summary>
    Public ReadOnly Property AllowNew() As Boolean Implements IBindingList.AllowNew
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property AllowRemove() As Boolean Implements IBindingList.AllowRemove
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' True because the three On...Complete overrides raise ListChanged.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean Implements IBindingList.SupportsChangeNotification
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsSearching() As Boolean Implements IBindingList.SupportsSearching
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SupportsSorting() As Boolean Implements IBindingList.SupportsSorting
        Get
            Return False
        End Get
    End Property

    Public Event ListChanged As System.ComponentModel.ListChangedEventHandler Implements System.ComponentModel.IBindingList.ListChanged

    ''' <summary>
    ''' Throws to match AllowNew, which returns False.
    ''' </summary>
    Public Function AddNew() As Object Implements IBindingList.AddNew
        Throw New NotSupportedException
    End Function

    Public ReadOnly Property IsSorted() As Boolean Implements IBindingList.IsSorted
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public ReadOnly Property SortDirection() As ListSortDirection Implements IBindingList.SortDirection
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public ReadOnly Property SortProperty() As PropertyDescriptor Implements IBindingList.SortProperty
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public Sub AddIndex(ByVal prop As PropertyDescriptor) Implements IBindingList.AddIndex
        Throw New NotSupportedException
    End Sub

    Public Sub ApplySort(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection) Implements IBindingList.ApplySort
        Throw New NotSupportedException
    End Sub

    Public Sub RemoveIndex(ByVal prop As PropertyDescriptor) Implements IBindingList.RemoveIndex
        Throw New NotSupportedException
    End Sub

    Public Sub RemoveSort() Implements IBindingList.RemoveSort
        Throw New NotSupportedException
    End Sub

End Class
