''' <summary>
''' Value-type bag of report query settings: a date range, user and group keys, filter strings, sort
''' and grouping choices, and flags for shift info, backup officers and output. As a Structure, it
''' is copied whenever it is assigned or passed ByVal.
''' </summary>
Structure GetParams
	Public RPTStartDate As Date
	Public RPTEndDate As Date
	Public fk_User As Integer
	Public fk_UserToGet As Integer
	Public fk_group As Integer
	Public Incidents As String
	Public Locations As String
	Public SecondaryLocation As Boolean
    Public IsFieldInterview As Boolean
    Public Activities As String
    Public ReportType As Integer
    Public FileName As String
    Public IsIncludeDetails As Boolean
    Public SortBy As String
    Public GroupBy As String
    Public IsGroupByUser As Boolean
    Public NoteQuery As String
    Public IsShiftInfo As Boolean
    Public ShowShiftInfo As Boolean
    Public IsSupervisorShift As Boolean
    Public IncludeBackupOfficers As Boolean
    Public BackupOfficer As Integer
    Public ISReporting As Boolean
    Public ForExecl As Boolean
End Structure
