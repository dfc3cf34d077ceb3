''' <summary>
''' Serializable export format for printable reports; None is the zero default.
''' </summary>
<Serializable()> _
Public Enum PrintableReportExportFormat As Integer
    None = 0
    PDF = 1
    HTML = 2
    RTF = 3
End Enum
