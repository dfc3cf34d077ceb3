''' <summary>
''' The quick date range of the report pages' configurable fields: a ZENMERELQuickDateRange.
''' </summary>
Public Class ZENMERELQuickDate
    Inherits ZENMERELQuickDateRange
End Class
