''' <summary>
''' Values follow no numeric order, so each member keeps its own fixed code.
''' </summary>
Public Enum ReportType
    None = 0
    BoloReport = 113
    CaseReport = 103
    CitationReport = 111
    ActivityReport = 104
    FollowupReport = 124
    FoundItemReport = 140
    LostItemReport = 110
    TowedVehicleReport = 108
    TresspassReport = 109
    ParkingPermit = 156
    DispatchCallReport = 149
    EmergencyResponseReport = 160
    WPVMainReport = 159
    Profiling = 176
    ''' <summary>
    ''' PropertyPSearch's names for the found and lost item reports, and its search of found property in custody, which
    ''' is no report type of its own.
    ''' </summary>
    FoundProperty = FoundItemReport
    LostProperty = LostItemReport
    Found_Lost = 1140
End Enum
