''' <summary>
''' The date range picker of the search and report pages: the same control as
''' ZENMERELQuickDateTimeRange, with its quick date menu, date boxes and time boxes.
''' </summary>
Public Class ZENMERELQuickDateRange
    Inherits ZENMERELQuickDateTimeRange
End Class
