''' <summary>
''' The quick date range of the report pages' configurable fields. IsRequired asks for every box
''' of the range.
''' </summary>
Public Class ZENMERELQuickDate
    Inherits ZENMERELQuickDateTimeRange

    Public Property IsRequired() As Boolean
        Get
            Return IsAllRequired
        End Get
        Set(ByVal Value As Boolean)
            IsAllRequired = Value
        End Set
    End Property

End Class
