Imports System.Data.SqlClient

''' <summary>
''' The logged-on user's permissions, kept in Session("LoggedInUser"). The user's groups, modules
''' and roles are read once, through UserPermissions, when the object is built.
''' </summary>
<Serializable()> _
Public Class ZENMERELPermissions
    Private _userId As Integer
    Private _connectionString As String
    <NonSerialized()> Private _permissions As UserPermissions

    ''' <summary>
    ''' A module permission of one group, as GetRoleModulePermission returns it.
    ''' </summary>
    <Serializable()> _
    Public Class ZENMERELRoleModulePermission
        Inherits ReadWritePrint
    End Class

    Public Sub New(ByVal userId As Integer, ByVal connectionString As String)
        _userId = userId
        _connectionString = connectionString
    End Sub

    Private ReadOnly Property Permissions() As UserPermissions
        Get
            If _permissions Is Nothing Then
                _permissions = UserPermissionsLoader.GetUserPermissions(_userId, _connectionString, Nothing)
            End If
            Return _permissions
        End Get
    End Property

    ''' <summary>
    ''' True when at least one of the user's groups holds the module with the asked permission.
    ''' </summary>
    Public Function CheckGroupsForModule(ByVal moduleId As ModuleType, ByVal permission As ReadWritePrintType) As Boolean
        Return GetGroupsByPermissions(moduleId, permission, UserRoleType.None, 0).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Groups (fk_Group, Group) that hold the module with the asked permission. A role other than
    ''' None also asks for that role in the group, and a groupId other than 0 keeps only that group.
    ''' </summary>
    Public Function GetGroupsByPermissions(ByVal moduleId As ModuleType, ByVal permission As ReadWritePrintType, ByVal role As UserRoleType, ByVal groupId As Integer) As DataTable
        Dim result As DataTable

        Select Case permission
            Case ReadWritePrintType.None
                result = Permissions.GetGroupsByModule(moduleId, ModulePermission.None)
            Case ReadWritePrintType.Read, ReadWritePrintType.UserOnly
                result = Permissions.GetGroupsByModule(moduleId, ModulePermission.Read)
            Case ReadWritePrintType.Write, ReadWritePrintType.Create, ReadWritePrintType.Delete, ReadWritePrintType.CreateOrWrite
                result = Permissions.GetGroupsByModule(moduleId, ModulePermission.Write)
            Case ReadWritePrintType.Print
                result = Permissions.GetGroupsByModule(moduleId, ModulePermission.Print)
            Case ReadWritePrintType.ReadOrWrite, ReadWritePrintType.CreateOrReadOrWrite
                result = Permissions.GetGroupsByModule(moduleId, ModulePermission.Read)
                For Each row As DataRow In Permissions.GetGroupsByModule(moduleId, ModulePermission.Write).Rows
                    If result.Select("fk_Group = " & row("fk_Group").ToString()).Length = 0 Then
                        result.ImportRow(row)
                    End If
                Next
            Case Else
                result = Permissions.GetGroupsByModule(moduleId, ModulePermission.Any)
        End Select

        If role <> UserRoleType.None Then
            Dim roleGroups As DataTable = Permissions.GetGroupsByRole(role)
            For Each row As DataRow In result.Select()
                If roleGroups.Select("fk_Group = " & row("fk_Group").ToString()).Length = 0 Then
                    result.Rows.Remove(row)
                End If
            Next
        End If

        If groupId <> 0 Then
            For Each row As DataRow In result.Select("fk_Group <> " & groupId.ToString())
                result.Rows.Remove(row)
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' With no group (0) any of the user's groups counts.
    ''' </summary>
    Public Function GetRolePermission(ByVal role As UserRoleType, Optional ByVal groupId As Integer = 0) As Boolean
        If groupId = 0 Then
            Return Permissions.HasRole(role)
        End If
        Return Permissions.HasRole(groupId, role)
    End Function

    Public Function GetRoleModulePermission(ByVal moduleId As ModuleType, ByVal groupId As Integer) As ReadWritePrint
        Dim result As New ZENMERELRoleModulePermission
        result.CanRead = Permissions.HasModule(groupId, moduleId, ModulePermission.Read)
        result.CanWrite = Permissions.HasModule(groupId, moduleId, ModulePermission.Write)
        result.CanPrint = Permissions.HasModule(groupId, moduleId, ModulePermission.Print)
        Return result
    End Function

    ''' <summary>
    ''' The module a report type belongs to. A type with no module gives NoModule.
    ''' </summary>
    Public Function ReportTypeToModuleType(ByVal reportType As Integer) As ModuleType
        Select Case CType(reportType, ReportType)
            Case JalteNor.ReportType.BoloReport
                Return ModuleType.Bolo
            Case JalteNor.ReportType.CaseReport
                Return ModuleType.CaseReport
            Case JalteNor.ReportType.CitationReport
                Return ModuleType.Citation
            Case JalteNor.ReportType.ActivityReport
                Return ModuleType.ActivityReport
            Case JalteNor.ReportType.FollowupReport
                Return ModuleType.FollowUpReport
            Case JalteNor.ReportType.FoundItemReport
                Return ModuleType.FoundItemReport
            Case JalteNor.ReportType.LostItemReport
                Return ModuleType.LostItemReport
            Case JalteNor.ReportType.TowedVehicleReport
                Return ModuleType.TowedVehicleReport
            Case JalteNor.ReportType.TresspassReport
                Return ModuleType.Trespass
            Case JalteNor.ReportType.ParkingPermit
                Return ModuleType.ParkingPermit
            Case JalteNor.ReportType.DispatchCallReport
                Return ModuleType.Dispatch
            Case JalteNor.ReportType.EmergencyResponseReport
                Return ModuleType.EmergencyResponse
            Case JalteNor.ReportType.WPVMainReport
                Return ModuleType.WPVReport
            Case JalteNor.ReportType.Profiling
                Return ModuleType.Profiling
            Case Else
                Return ModuleType.NoModule
        End Select
    End Function

    ''' <summary>
    ''' The group a report belongs to, 0 when the report is not found.
    ''' </summary>
    Public Function GetGroupID(ByVal reportId As Guid) As Integer
        Return ZENMERELGlobals.ReportGroupId(reportId, _connectionString)
    End Function

    ''' <summary>
    ''' Users (fk_Member, UserName) granted the role, in one group or, with no group, in any.
    ''' </summary>
    Public Shared Function GetAllUsersByRolePermission(ByVal connectionString As String, ByVal role As UserRoleType, Optional ByVal groupId As Integer = 0) As DataTable
        Dim conn As New SqlConnection(connectionString)
        Dim cmd As New SqlCommand("dbo.[UsersByRolePermissionList]", conn)
        Dim adapter As New SqlDataAdapter(cmd)
        Dim result As New DataTable

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Role", SqlDbType.Int, 4)).Value = CInt(role)
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4)).Value = groupId
        adapter.Fill(result)
        Return result
    End Function

    ''' <summary>
    ''' True when a group of the user may write in some module, or with readCounts also read.
    ''' </summary>
    Public Function CanDoReporting(ByVal readCounts As Boolean) As Boolean
        For Each moduleId As ModuleType In [Enum].GetValues(GetType(ModuleType))
            If Permissions.HasModule(moduleId, ModulePermission.Write) Then Return True
            If readCounts AndAlso Permissions.HasModule(moduleId, ModulePermission.Read) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when none of the user's groups grants any module.
    ''' </summary>
    Public ReadOnly Property IsNoAccess() As Boolean
        Get
            For Each moduleId As ModuleType In [Enum].GetValues(GetType(ModuleType))
                If Permissions.HasModule(moduleId, ModulePermission.Any) Then Return False
            Next
            Return True
        End Get
    End Property

End Class
