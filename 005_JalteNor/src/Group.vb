''' <summary>
''' Describes access settings as plain data with no behavior: a Group owns one Role, which owns one
''' RolePermissions holding a ReadWritePrint object per module plus True/False role flags. Every
''' field is public and mutable, so callers read and set values directly. The Serializable attribute
''' lets .NET serializers copy the whole object graph, which requires ReadWritePrint to be
''' serializable as well.
''' </summary>
<Serializable()> _
Public Class RolePermissions
    ''' <summary>
    ''' Each module entry is created along with the object, so it starts as a non-Nothing instance
    ''' and no two RolePermissions objects share one.
    ''' </summary>
    Public ActivityReport As New ReadWritePrint
    Public AfterHours As New ReadWritePrint
    Public Bolo As New ReadWritePrint
    Public CaseReport As New ReadWritePrint
    Public Citation As New ReadWritePrint
    Public Clery As New ReadWritePrint
    Public Dispatch As New ReadWritePrint
    Public EventShiftLog As New ReadWritePrint
    Public FollowUpReport As New ReadWritePrint
    Public FoundItemReport As New ReadWritePrint
    Public Investigation As New ReadWritePrint
    Public LostItemReport As New ReadWritePrint
    Public KeyTracking As New ReadWritePrint
    Public PropertyModule As New ReadWritePrint
    Public ParkingPermit As New ReadWritePrint
    Public TowedVehicleReport As New ReadWritePrint
    Public Training As New ReadWritePrint
    Public Trespass As New ReadWritePrint
    Public VisitorTracking As New ReadWritePrint
    Public TrafficStop As New ReadWritePrint
    Public WVPReport As New ReadWritePrint
    Public EmergencyResponse As New ReadWritePrint
    Public Scheduling As New ReadWritePrint
    Public Profiling As New ReadWritePrint
    Public OnlinePermit As New ReadWritePrint
    Public OnlineReporting As New ReadWritePrint

    ''' <summary>
    ''' Role flags start False until set.
    ''' </summary>
    Public HasSupervisor As Boolean
    Public HasAdministrator As Boolean
    Public HasInvestigator As Boolean
    Public HasDispatcher As Boolean
    Public HasDispatchSupervisor As Boolean
    Public HasClery As Boolean
    Public HasHeadReviewingSupervisor As Boolean
    Public HasReviewingSupervisor As Boolean
    Public HasPropertyManager As Boolean
    Public HasPreviewAccess As Boolean
    Public HasReviewAllReports As Boolean
    Public HasOfficer As Boolean
    Public HasGroupPrinter As Boolean
    Public HasReportCreator As Boolean
    Public HasReportReader As Boolean
    Public HasScheduleOfficer As Boolean
    Public HasScheduleSupervisor As Boolean
    Public HasScheduleAdmin As Boolean
    Public HasMedicalOfficer As Boolean
    Public HasUCROfficer As Boolean
    Public HasStatscanOfficer As Boolean
    Public HasLostFoundPropertyOfficer As Boolean
    Public HasUserInReviewLevel As Boolean
End Class

<Serializable()> _
Public Class Role
    Public Permissions As New RolePermissions
    Public RoleName As String
    Public RoleID As Integer
    ''' <summary>
    ''' This is a separate field from Permissions.HasUserInReviewLevel, and nothing here keeps the
    ''' two equal.
    ''' </summary>
    Public IsUserInReviewLevel As Boolean
End Class

<Serializable()> _
Public Class Group
    Public GroupName As String
    ''' <summary>
    ''' Held as a String, unlike the Integer RoleID.
    ''' </summary>
    Public GroupID As String
    ''' <summary>
    ''' Built with each Group, so a new Group carries its own Role with default permissions.
    ''' </summary>
    Public AssingedRole As New Role
    Public ReportingEnabled As Boolean
End Class
