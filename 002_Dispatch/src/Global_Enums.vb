''' <summary>
''' What a keyboard shortcut does; KeyboardShortcutAction.ActionTypeFromName maps the stored action
''' names to these values.
''' </summary>
Public Enum ShortcutAction
    None
    AddContact
    AddDispatchCall
    AddExternalAgency
    AddSecurityCall
    AddVehicle
    AddWorkOrder
    CloseCall
    CompleteCall
    DispatchOfficer
    NextActiveCall
    PreviousActiveCall
    SaveCall
    SearchCalls
    SearchVehicles
    SearchContacts
    QueryOfficerInfo
End Enum

''' <summary>
''' How a member marked with DBField is used.
''' </summary>
Public Enum FieldUsage
    PrimaryKey
    ForeignKey
    Data
End Enum

''' <summary>
''' The group's clock format (DispatcherGroup.TimeFormat).
''' </summary>
Public Enum Global_TimeFormat
    Twelve_Hour = 0
    TwentyFour_Hour = 1
End Enum

''' <summary>
''' Whether an officer may be dispatched to one call at a time or moved between calls
''' (DispatcherGroup.DispatchMode).
''' </summary>
Public Enum Global_OfficerDispatchMode
    Multiple_Calls = 0
    Single_Call = 1
    Allow_Reassignment = 2
End Enum

''' <summary>
''' The alert window of a scheduled event (PreAlert).
''' </summary>
Public Enum Recurence_Type
    One_Minute = 1
    Five_Minutes = 2
    Fifteen_Minutes = 3
    Thirty_Minutes = 4
    FourtyFive_Minutes = 5
    One_Hour = 6
    Two_Hours = 7
    Three_Hours = 8
    Four_Hours = 9
End Enum
