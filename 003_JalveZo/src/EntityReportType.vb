''' <summary>
''' Picks a regular report or an entity rap sheet; RegularReport is the zero default.
''' </summary>
Public Enum EntityReportType
    RegularReport = 0
    EntityRapSheet = 1
End Enum
