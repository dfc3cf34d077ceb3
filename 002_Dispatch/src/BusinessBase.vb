''' <summary>
''' Tracks an object's persistence state with three flags that derived classes set through protected
''' methods. MarkNew and MarkDeleted also set the dirty flag, while MarkOld clears all three.
''' IsDirty is overridable so subclasses can widen the check.
''' </summary>
Public MustInherit Class BusinessBase
    Private _isNew, _isDeleted, _isDirty As Boolean

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return _isNew
        End Get
    End Property

    Public ReadOnly Property IsDeleted() As Boolean
        Get
            Return _isDeleted
        End Get
    End Property

    Public Overridable ReadOnly Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
    End Property

    Protected Sub MarkNew()
        _isNew = True
        MarkDirty()
    End Sub

    Protected Sub MarkOld()
        _isNew = False
        _isDirty = False
        _isDeleted = False
    End Sub

    Protected Sub MarkDeleted()
        _isDeleted = True
        MarkDirty()
    End Sub

    Protected Sub MarkDirty()
        _isDirty = True
    End Sub
End Class
