''' <summary>
''' Numbered day kinds from 1 to 9; RequestTypes reuses three of these numbers.
''' </summary>
Public Enum DayTypes
    DayOff = 1
    Blackout = 2
    Holiday = 3
    SickLeave = 4
    OverTime = 5
    NoMoreDayOff = 6
    OnVacation = 7
    Swap = 8
    MultiEvent = 9
End Enum
