''' <summary>
''' Report states as held in fk_Status of a report: 100 and 102 show as in progress, 105 as in
''' review, 110 as completed and 111 as issued in error.
''' </summary>
Public Enum ReportStatus
    WorkInProgress = 102
    Completed = 110
    Deleted = 111
    OrigwasShared = 105
End Enum
