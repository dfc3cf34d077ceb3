''' <summary>
''' Numeric codes for modules, user roles, permission levels and request kinds. UserPermissions
''' compares ModuleType with the database's fk_MemberRoleModule column and UserRoleType with
''' fk_Role, so each number must equal the stored id. ModuleType, UserRoleType and
''' ReadWritePrintType also add second spellings that reuse existing values, so either name gives
''' the same number.
''' </summary>
Public Enum ModuleType
    NoModule = 1
    EventShiftLog = 100
    AfterHours = 101
    Bolo = 102
    Citation = 103
    Dispatch = 104
    KeyTracking = 105
    PropertyModule = 106
    Training = 107
    Trespass = 108
    VisitorTracking = 109
    ActivityReport = 110
    CaseReport = 111
    FollowUpReport = 112
    TowedVehicleReport = 113
    Clery = 114
    LostItemReport = 115
    FoundItemReport = 116
    Investigation = 117
    ParkingPermit = 118
    TrafficStop = 119
    WPVReport = 120
    EmergencyResponse = 121
    OnlineReporting = 122
    OnlinePermit = 123
    Scheduling = 125
    Profiling = 126
    ShiftInformation = 127
    ShiftInformationGroupSS = 128
    ' The sites' pages name the same modules in this form.
    Activity_Report = ActivityReport
    BOLO_Report = Bolo
    Case_Reports = CaseReport
    Citation_Report = Citation
    ''' <summary>
    ''' Daily_event and DailyEvents both equal EventShiftLog, 100; with several names on one value,
    ''' turning 100 back into text may yield any of them.
    ''' </summary>
    Daily_event = EventShiftLog
    DailyEvents = EventShiftLog
    Emergency_Response = EmergencyResponse
    Follow_Up_Report = FollowUpReport
    Found_Items_Report = FoundItemReport
    Investigations = Investigation
    Key_Tracking = KeyTracking
    Lost_Item_Report = LostItemReport
    Parking_Permit = ParkingPermit
    Property_Manager = PropertyModule
    Towed_Vehicle_Report = TowedVehicleReport
    Traffic_Stop = TrafficStop
    Training_Record = Training
    Trespass_Report = Trespass
    Visitor_Tracking = VisitorTracking
    Workplace_Violence = WPVReport
End Enum
''' <summary>
''' Older numbering with no NoModule and nothing past 117, and LostItemReport at 110 where
''' ModuleType uses 115, so values must not be cast between the two enums.
''' </summary>
Public Enum ModuleTypeold
    EventShiftLog = 100
    AfterHours = 101
    Bolo = 102
    Citation = 103
    Dispatch = 104
    KeyTracking = 105
    PropertyModule = 106
    Training = 107
    Trespass = 108
    VisitorTracking = 109

    ActivityReport = 110
    CaseReport = 111
    FollowUpReport = 112
    TowedVehicleReport = 113
    Clery = 114
    Investigation = 117
    LostItemReport = 110
    FoundItemReport = 116

End Enum
''' <summary>
''' GetGroupsByRole matches these ids only on rows whose IsGrantedRole flag is set; ids 102 and 103
''' are unassigned.
''' </summary>
Public Enum UserRoleType
    None = 0
    ReportReader = 100
    ReportCreator = 101

    Supervisor = 104
    Administrator = 105
    Investigator = 106
    GroupPrinter = 107
    Dispatcher = 108
    DispatchSupervisor = 109
    Clery = 110
    HeadReviewingSupervisor = 111
    ReviewingSupervisor = 112
    PropertyManager = 113
    PreviewAccess = 114
    ReviewAllReports = 115
    Officer = 116
    ScheduleOfficer = 117
    ScheduleAdministrator = 118
    ScheduleSupervisor = 119
    MedicalOfficer = 120
    UCROfficer = 122
    StatscanOfficer = 121
    LostFoundPropertyEditor = 123
    UserInReviewLevel = 124
    Add_Group_Documents = 125
    AgencyAdmin = 126
    EditReportReadOnly = 127
    InformationTechnology = 128
    InjuryTab = 129
    InvestigationSupervisor = 130
    OTApproveOthers = 131
    OThighApprove = 132
    OTlowApprove = 133
    SS_Permission = 134
    SeniorResponseUser = 135
    View_Completed_investigation = 136
    ' The sites' pages name the same roles in this form.
    Admin = Administrator
    GroupSupervisor = Supervisor
    Property_Manager_search = PropertyManager
    ReportRead = ReportReader
    CreateReport = ReportCreator
    Company_Dispatcher = Dispatcher
    Company_Dispatcher_Admin = DispatchSupervisor
    AccessReportinAnyModule = ReviewAllReports
    MemberOfAgency = Officer
End Enum
''' <summary>
''' Dispatcher is 107 here but 108 in UserRoleType, where 107 is GroupPrinter, so one number names
''' different roles in the two enums.
''' </summary>
Public Enum UserRoleTypeold
    Any = 0
    Supervisor = 104
    Administrator = 105
    Investigator = 106
    Dispatcher = 107
    DispatchSupervisor = 109
    Clery = 110
    HeadReviewingSupervisor = 111
    ReviewingSupervisor = 112
    PropertyManager = 113
    PreviewAccess = 114
    ReviewAllReports = 115
End Enum
''' <summary>
''' In GetGroupsByModule, Read, Write and Print each need the matching IsReader, IsWriter or
''' IsPrinter flag, Any needs at least one of the three, and None matches no row.
''' </summary>
Public Enum ModulePermission
    None = 0
    Read = 1
    Write = 2
    Print = 3
    Any = 4
End Enum
''' <summary>
''' Its values 0 to 4 line up with ModulePermission's; the higher values add combinations and single
''' actions.
''' </summary>
Public Enum ReadWritePrintType
    None = 0
    Read = 1
    Write = 2
    Print = 3
    Any = 4
    DontCare = 5
    ReadOrWrite = 6
    Delete = 7
    Create = 8
    CreateOrReadOrWrite = 9
    CreateOrWrite = 10
    UserOnly = 11
    ' The sites' pages name the same permissions in this form.
    [ReadOnly] = Read
    ReadWrite = ReadOrWrite
    ReportingOnly = Any
    CreateUpdateDelete = CreateOrWrite
End Enum
''' <summary>
''' DayOff 1, OverTime 5 and Swap 8 equal the DayTypes members of the same names, so a value keeps
''' its name when cast between the two enums.
''' </summary>
Public Enum RequestTypes
    DayOff = 1
    Swap = 8
    OverTime = 5
End Enum
