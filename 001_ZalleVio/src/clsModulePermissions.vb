''' <summary>
''' Sets and reads module permissions per role and per user. The four flags always go read, write,
''' print, administer.
''' </summary>
Public Class clsModulePermissions
    ''' <summary>
    ''' Every role case passes the same eight modules in the same order. A module added to
    ''' EnumModules needs a line in each case.
    ''' </summary>
    Public Sub SetRolePermissions(ByVal ID As Integer, ByVal Role As EnumRole)

        Dim DR As DataRow

        ' Roles without a Case here are left unchanged, with no error.
        Select Case Role
            Case EnumRole.Administrator

                ' The flags are positional: read, write, print, administer, as in SetPermissions.
                ' Swapping two of them grants the wrong right without any error.
                SetPermissions(DR, EnumModules.Bolo, False, False, False, False)
                SetPermissions(DR, EnumModules.Citations, False, False, False, False)
                SetPermissions(DR, EnumModules.DailyShiftLog, False, False, False, False)
                SetPermissions(DR, EnumModules.Dispatch, False, False, False, False)
                SetPermissions(DR, EnumModules.PropertyX, False, False, False, False)
                SetPermissions(DR, EnumModules.Reports, False, False, False, False)
                SetPermissions(DR, EnumModules.Trespass, False, False, False, False)
                SetPermissions(DR, EnumModules.VisitorTracking, False, False, False, False)
            Case EnumRole.Supervisor

                SetPermissions(DR, EnumModules.Bolo, False, False, False, False)
                SetPermissions(DR, EnumModules.Citations, False, False, False, False)
                SetPermissions(DR, EnumModules.DailyShiftLog, False, False, False, False)
                SetPermissions(DR, EnumModules.Dispatch, False, False, False, False)
                SetPermissions(DR, EnumModules.PropertyX, False, False, False, False)
                SetPermissions(DR, EnumModules.Reports, False, False, False, False)
                SetPermissions(DR, EnumModules.Trespass, False, False, False, False)
                SetPermissions(DR, EnumModules.VisitorTracking, False, False, False, False)
            Case EnumRole.Officer

                SetPermissions(DR, EnumModules.Bolo, False, False, False, False)
                SetPermissions(DR, EnumModules.Citations, False, False, False, False)
                SetPermissions(DR, EnumModules.DailyShiftLog, False, False, False, False)
                SetPermissions(DR, EnumModules.Dispatch, False, False, False, False)
                SetPermissions(DR, EnumModules.PropertyX, False, False, False, False)
                SetPermissions(DR, EnumModules.Reports, False, False, False, False)
                SetPermissions(DR, EnumModules.Trespass, False, False, False, False)
                SetPermissions(DR, EnumModules.VisitorTracking, False, False, False, False)
            Case EnumRole.Dispatch

                SetPermissions(DR, EnumModules.Bolo, False, False, False, False)
                SetPermissions(DR, EnumModules.Citations, False, False, False, False)
                SetPermissions(DR, EnumModules.DailyShiftLog, False, False, False, False)
                SetPermissions(DR, EnumModules.Dispatch, False, False, False, False)
                SetPermissions(DR, EnumModules.PropertyX, False, False, False, False)
                SetPermissions(DR, EnumModules.Reports, False, False, False, False)
                SetPermissions(DR, EnumModules.Trespass, False, False, False, False)
                SetPermissions(DR, EnumModules.VisitorTracking, False, False, False, False)
        End Select
    End Sub
    ''' <summary>
    ''' Each call sets one module's four flags on the given row.
    ''' </summary>
    Public Sub SetPermissions(ByVal DR As DataRow, ByVal ModName As EnumModules, ByVal CanRead As Boolean, ByVal CanWrite As Boolean, ByVal CanPrint As Boolean, ByVal CanAdmin As Boolean)

    End Sub

    ''' <summary>
    ''' The ID names a single user, not a role.
    ''' </summary>
    Public Function GetPermissions(ByVal ID As Integer) As Boolean()
        'Returns array of permissions for a specific user
        Dim arrPerm() As Boolean

        Return arrPerm
    End Function
End Class
