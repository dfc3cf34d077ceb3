' Loads one user's groups, per-group module flags and roles through a single stored-procedure call
' into a DataSet of three related tables, then answers which of the user's groups grant a role or
' a module permission. GetUserPermissions builds the object and calls Load, which must run before
' any query. GetGroupsByRole and GetGroupsByModule each scan one table into a new fk_Group and
' Group table; GetGroupsByRoleAndModule intersects them, and HasRole and HasModule reduce them to
' true or false.
Imports System.Web
Imports System.Data.SqlClient
Imports System.Collections.Specialized

Imports Microsoft.VisualBasic

Public Class UserPermissionsLoader
    Public Shared Function GetUserPermissions(ByVal userId As Integer, ByVal sqlConn As String, ByVal cache As System.Web.Caching.Cache) As UserPermissions
        Dim result As UserPermissions = Nothing

        ' With a cache that already holds an item under this key, nothing is loaded and Nothing is
        ' returned, so callers must check for it; otherwise Load fills a new object over a
        ' connection built from sqlConn.
        If cache Is Nothing OrElse cache.Item("11111") Is Nothing Then
            result = New UserPermissions
            result.Load(userId, New SqlConnection(sqlConn))
        End If

        Return result
    End Function


End Class

Public Class UserPermissions
    Private _userId As Integer
    ''' <summary>
    ''' Stays Nothing until Load runs; every query method reads it, so querying first throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _ds As DataSet
    Public Property UserId() As Integer
        Get
            Return _userId
        End Get
        Set(ByVal value As Integer)
            _userId = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps a group when one of its Roles rows has a requested fk_Role and IsGrantedRole true; a
    ''' ListDictionary keyed on fk_Group drops repeats. Example: rows (group 5, 104, granted),
    ''' (group 5, 105, granted) and (group 7, 104, not granted) asked for Supervisor and
    ''' Administrator give just group 5, named from its parent Groups row.
    ''' </summary>
    Public Function GetGroupsByRole(ByVal ParamArray roles() As UserRoleType) As DataTable
        Dim result As DataTable = New DataTable
        Dim unique As New ListDictionary

        'Build result table
        result.Columns.Add("fk_Group", GetType(Integer))
        result.Columns.Add("Group", GetType(String))

        'Fill result table
        Dim match As Boolean
        Dim role As UserRoleType
        Dim role_row As DataRow
        Dim result_row As DataRow
        For Each role_row In _ds.Tables("Roles").Rows
            match = False
            For Each role In roles
                ' The empty Then branch means only a requested, granted role sets match; an empty
                ' roles array matches nothing and returns an empty table.
                If role <> CInt(role_row("fk_Role")) OrElse Not CBool(role_row("IsGrantedRole")) Then
                Else
                    match = True
                    Exit For
                End If
            Next

            'match found
            If match AndAlso unique.Item(role_row("fk_Group")) Is Nothing Then
                result_row = result.NewRow
                result_row(0) = role_row("fk_Group")
                result_row(1) = role_row.GetParentRow("GroupRole")("Group")
                result.Rows.Add(result_row)

                unique.Add(role_row("fk_group"), role_row("fk_group"))
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Keeps each group, once, whose Modules row has this module id and the flag the permission
    ''' asks for. Example: a row with IsReader true and IsWriter and IsPrinter false matches Read
    ''' and Any but not Write or Print.
    ''' </summary>
    Public Function GetGroupsByModule(ByVal moduleId As ModuleType, ByVal permission As ModulePermission) As DataTable
        Dim result As DataTable = New DataTable
        Dim unique As New ListDictionary

        'Build result table
        result.Columns.Add("fk_Group", GetType(Integer))
        result.Columns.Add("Group", GetType(String))

        'Fill result table
        Dim module_row As DataRow
        Dim result_row As DataRow
        Dim match As Boolean
        For Each module_row In _ds.Tables("Modules").Rows
            match = False

            'Test for module type
            If CInt(module_row("fk_MemberRoleModule")) <> moduleId Then
            Else
                'Test the permission
                If permission = ModulePermission.Read AndAlso CBool(module_row("IsReader")) Then
                    match = True
                ElseIf permission = ModulePermission.Print AndAlso CBool(module_row("IsPrinter")) Then
                    match = True
                ElseIf permission = ModulePermission.Write AndAlso CBool(module_row("IsWriter")) Then
                    match = True
                ElseIf permission = ModulePermission.Any AndAlso (CBool(module_row("IsReader")) OrElse CBool(module_row("IsWriter")) OrElse CBool(module_row("IsPrinter"))) Then
                    match = True
                End If

                If match AndAlso unique.Item(module_row("fk_Group")) Is Nothing Then
                    result_row = result.NewRow
                    result_row(0) = module_row("fk_Group")
                    result_row(1) = module_row.GetParentRow("GroupModule")("Group")
                    result.Rows.Add(result_row)

                    unique.Add(module_row("fk_group"), module_row("fk_group"))
                End If
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Returns the groups found by both single-criterion queries, in the role list's order; since
    ''' that list has no repeats, neither does this one.
    ''' </summary>
    Public Function GetGroupsByRoleAndModule(ByVal role As UserRoleType, ByVal moduleId As ModuleType, ByVal permission As ModulePermission) As DataTable
        Dim result As DataTable = New DataTable

        'Build result table
        result.Columns.Add("fk_Group", GetType(Integer))
        result.Columns.Add("Group", GetType(String))

        'Fill result table
        Dim groups_roles As DataTable = GetGroupsByRole(role)
        Dim groups_modules As DataTable = GetGroupsByModule(moduleId, permission)
        Dim match As Boolean
        Dim role_row, module_row, result_row As DataRow
        For Each role_row In groups_roles.Rows
            match = False
            For Each module_row In groups_modules.Rows
                If role_row("fk_Group") <> module_row("fk_Group") Then
                Else
                    match = True
                    Exit For
                End If
            Next

            If match Then
                result_row = result.NewRow
                result_row(0) = role_row(0)
                result_row(1) = role_row(1)
                result.Rows.Add(result_row)
            End If
        Next

        Return result
    End Function

    Public Function HasModule(ByVal moduleId As ModuleType, ByVal Permission As ModulePermission) As Boolean
        Return (GetGroupsByModule(moduleId, Permission).Rows.Count() > 0)
    End Function
    Public Function HasModule(ByVal groupId As Integer, ByVal moduleId As ModuleType, ByVal permission As ModulePermission) As Boolean
        ' Select filters on an expression such as fk_Group = 5, so this is true only when that
        ' exact group grants the permission; HasRole below works the same way.
        Return (GetGroupsByModule(moduleId, permission).Select("fk_Group = " & groupId.ToString()).Length > 0)
    End Function

    Public Function HasRole(ByVal role As UserRoleType) As Boolean
        Return (GetGroupsByRole(role).Rows.Count() > 0)
    End Function
    Public Function HasRole(ByVal groupId As Integer, ByVal role As UserRoleType) As Boolean
        Return (GetGroupsByRole(role).Select("fk_Group = " & groupId.ToString()).Length > 0)
    End Function


    ''' <summary>
    ''' Runs UserPermissionsGet and reads its result sets as groups, then modules, then roles; each
    ''' NextResult moves to the next set, so another order would fill the wrong tables.
    ''' </summary>
    Friend Sub Load(ByVal userId As Integer, ByVal conn As SqlConnection)
        Dim cmd As New SqlCommand
        _ds = New DataSet
        Dim dr As SqlDataReader

        With cmd
            .Connection = conn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserPermissionsGet"
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters(0).Value = userId

            Try
                conn.Open()
                dr = .ExecuteReader

                'Get Groups
                _ds.Tables.Add(CreateGroupsTable(dr))

                'Get Modules
                dr.NextResult()
                _ds.Tables.Add(CreateModulesTable(dr))

                'Get Roles
                dr.NextResult()
                _ds.Tables.Add(CreateRolesTable(dr))

                'Relations
                _ds.Relations.Add(New DataRelation("GroupRole", _ds.Tables("Groups").Columns("fk_Group"), _ds.Tables("Roles").Columns("fk_Group")))
                _ds.Relations.Add(New DataRelation("GroupModule", _ds.Tables("Groups").Columns("fk_Group"), _ds.Tables("Modules").Columns("fk_Group")))
            Finally
                ' Runs whether or not reading fails, so the connection is closed while any
                ' exception still reaches the caller.
                If conn.State = ConnectionState.Open Then conn.Close()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Copies rows by position, so the set's fields must be the group id then its name; a set with
    ''' more fields than the table has columns makes the ItemArray assignment throw.
    ''' </summary>
    Private Shared Function CreateGroupsTable(ByVal dr As SqlDataReader) As DataTable
        Dim result As DataTable = New DataTable
        Dim row As DataRow

        'Define the source and its column
        result.TableName = "Groups"
        result.Columns.Add("fk_Group", GetType(Integer))
        result.Columns.Add("Group", GetType(String))

        'enumerate the table
        While dr.Read()
            row = result.NewRow
            Dim data(dr.FieldCount - 1) As Object
            dr.GetValues(data)
            row.ItemArray = data
            result.Rows.Add(row)
        End While

        Return result
    End Function

    ''' <summary>
    ''' Fields must arrive as group, module id, IsReader, IsPrinter, IsWriter; a DBNull flag is
    ''' stored here but makes CBool throw when GetGroupsByModule reads it.
    ''' </summary>
    Private Shared Function CreateModulesTable(ByVal dr As SqlDataReader) As DataTable
        Dim result As DataTable = New DataTable
        Dim row As DataRow

        'Define the source and its columns
        result.TableName = "Modules"
        result.Columns.Add("fk_Group", GetType(Integer))
        result.Columns.Add("fk_MemberRoleModule", GetType(Integer))
        result.Columns.Add("IsReader", GetType(Boolean))
        result.Columns.Add("IsPrinter", GetType(Boolean))
        result.Columns.Add("IsWriter", GetType(Boolean))

        'enumerate the table
        While dr.Read()
            row = result.NewRow
            Dim data(dr.FieldCount - 1) As Object
            dr.GetValues(data)
            row.ItemArray = data
            result.Rows.Add(row)
        End While

        Return result
    End Function

    Private Shared Function CreateRolesTable(ByVal dr As SqlDataReader) As DataTable
        Dim result As DataTable = New DataTable
        Dim row As DataRow

        'Define the source and its column
        result.TableName = "Roles"
        result.Columns.Add("fk_Group", GetType(Integer))
        result.Columns.Add("fk_Role", GetType(Integer))
        result.Columns.Add("IsGrantedRole", GetType(Boolean))

        'enumerate the table
        While dr.Read()
            row = result.NewRow
            Dim data(dr.FieldCount - 1) As Object
            dr.GetValues(data)
            row.ItemArray = data
            result.Rows.Add(row)
        End While

        Return result
    End Function

End Class
