''' <summary>
''' The date range picker of the search and report pages: the same control as
''' ZENMERELQuickDateTimeRange, with its quick date menu, date boxes and time boxes. IsRequired
''' asks for every box of the range.
''' </summary>
Public Class ZENMERELQuickDateRange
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
