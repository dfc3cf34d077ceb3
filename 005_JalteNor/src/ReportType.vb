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
End Enum
