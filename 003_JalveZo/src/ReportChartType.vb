''' <summary>
''' Chart style for a report; members take implicit values from 0, so bar is the default.
''' </summary>
Public Enum ReportChartType
    bar
    pie
    line
    none
End Enum
