''' <summary>
''' Maps each user role to per-module access flags. SetRolePermissions picks one branch by role and
''' calls SetPermissions once per module, passing the row DR, the module, and four flags in the
''' order read, write, print, admin. GetPermissions answers with a Boolean array for a user ID.
''' Because every branch currently passes the same flags, the role chosen does not yet change what
''' SetPermissions receives.
''' </summary>
Public Class clsModulePermissions
    ''' <summary>
    ''' Every role case passes the same eight modules in the same order. A module added to
    ''' ModuleType needs a line in each case.
    ''' </summary>
    Public Sub SetRolePermissions(ByVal ID As Integer, ByVal Role As UserRoleType)

        Dim DR As DataRow

        ' A role value outside these four cases matches no branch, so no SetPermissions call is
        ' made for it.
        Select Case Role
            ' Each call in this branch passes False for all four flags, as in every other branch;
            ' granting access means setting the matching argument to True here only.
            Case UserRoleType.Administrator

                ' The flag positions are read, write, print, admin; for example, True, False,
                ' True, False would allow read and print for that module only.
                SetPermissions(DR, ModuleType.Bolo, False, False, False, False)
                SetPermissions(DR, ModuleType.Citation, False, False, False, False)
                SetPermissions(DR, ModuleType.EventShiftLog, False, False, False, False)
                SetPermissions(DR, ModuleType.Dispatch, False, False, False, False)
                SetPermissions(DR, ModuleType.PropertyModule, False, False, False, False)
                SetPermissions(DR, ModuleType.CaseReport, False, False, False, False)
                SetPermissions(DR, ModuleType.Trespass, False, False, False, False)
                SetPermissions(DR, ModuleType.VisitorTracking, False, False, False, False)
            ' Supervisor gets the same module order as Administrator, so the two branches can be
            ' compared line by line.
            Case UserRoleType.Supervisor

                SetPermissions(DR, ModuleType.Bolo, False, False, False, False)
                SetPermissions(DR, ModuleType.Citation, False, False, False, False)
                SetPermissions(DR, ModuleType.EventShiftLog, False, False, False, False)
                SetPermissions(DR, ModuleType.Dispatch, False, False, False, False)
                SetPermissions(DR, ModuleType.PropertyModule, False, False, False, False)
                SetPermissions(DR, ModuleType.CaseReport, False, False, False, False)
                SetPermissions(DR, ModuleType.Trespass, False, False, False, False)
                SetPermissions(DR, ModuleType.VisitorTracking, False, False, False, False)
            Case UserRoleType.Officer

                SetPermissions(DR, ModuleType.Bolo, False, False, False, False)
                SetPermissions(DR, ModuleType.Citation, False, False, False, False)
                SetPermissions(DR, ModuleType.EventShiftLog, False, False, False, False)
                SetPermissions(DR, ModuleType.Dispatch, False, False, False, False)
                SetPermissions(DR, ModuleType.PropertyModule, False, False, False, False)
                SetPermissions(DR, ModuleType.CaseReport, False, False, False, False)
                SetPermissions(DR, ModuleType.Trespass, False, False, False, False)
                SetPermissions(DR, ModuleType.VisitorTracking, False, False, False, False)
            ' Dispatcher is the last case; a new role needs its own branch here with the same
            ' module lines.
            Case UserRoleType.Dispatcher

                SetPermissions(DR, ModuleType.Bolo, False, False, False, False)
                SetPermissions(DR, ModuleType.Citation, False, False, False, False)
                SetPermissions(DR, ModuleType.EventShiftLog, False, False, False, False)
                SetPermissions(DR, ModuleType.Dispatch, False, False, False, False)
                SetPermissions(DR, ModuleType.PropertyModule, False, False, False, False)
                SetPermissions(DR, ModuleType.CaseReport, False, False, False, False)
                SetPermissions(DR, ModuleType.Trespass, False, False, False, False)
                SetPermissions(DR, ModuleType.VisitorTracking, False, False, False, False)
        End Select
    End Sub
    ''' <summary>
    ''' The four flags arrive as separate arguments, so a caller that swaps two of them still
    ''' compiles but grants the wrong right.
    ''' </summary>
    Public Sub SetPermissions(ByVal DR As DataRow, ByVal ModName As ModuleType, ByVal CanRead As Boolean, ByVal CanWrite As Boolean, ByVal CanPrint As Boolean, ByVal CanAdmin As Boolean)

    End Sub

    Public Function GetPermissions(ByVal ID As Integer) As Boolean()
        'Returns array of permissions for a specific user
        Dim arrPerm() As Boolean

        Return arrPerm
    End Function
End Class
