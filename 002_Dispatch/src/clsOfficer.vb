''' <summary>
''' Holds one officer's dispatch record and moves it between the screen and a set of stored
''' procedures. Loaders fill the properties either from a database lookup or from a row the caller
''' already has, turning nulls into zero, empty text or False. The write methods each build a list
''' of parameter arrays, each holding name, SQL type, size and value in that order, and pass it with
''' a procedure name to Data_Fetcher. Several methods read the instance fields, so an officer is
''' normally loaded or its properties set before Load_Officer_Active_Calls, Dispatch_Officer or
''' Update_Officer_Area runs. Most updates end by asking the master form to refresh its lists.
''' </summary>
Public Class clsOfficer
#Region "Properties"
    ''' <summary>
    ''' Key of the officer's user record; zero when a loader met a null fk_User.
    ''' Load_Officer_Active_Calls and Update_Officer_Area send this field, so it must be set before
    ''' either runs.
    ''' </summary>
    Private _Officer_ID As Integer
    Private _Officer_Badge As String
    Private _Officer_First_Name As String
    Private _Officer_Last_Name As String
    Private _Officer_Group_ID As Integer
    Private _Officer_Group As String
    ''' <summary>
    ''' Loaded from IsActivelyDispatched; Clear_Officer_From_Call writes False to the database but
    ''' does not change this field.
    ''' </summary>
    Private _Officer_Is_Actively_Dispatched As Boolean
    Private _Officer_AKA As String
    ''' <summary>
    ''' Zero stands for no area, beat or sector after a load.
    ''' </summary>
    Private _Officer_Area_ID As Integer
    Private _Officer_Area As String
    Private _Officer_Activity As String
    Private _Officer_Department_ID As Integer
    Private _Officer_Department As String
    ''' <summary>
    ''' No loader sets this; Update_Officer_Dept_Area sends a fixed value and Officer_Duty_Status
    ''' takes its own from the caller's array, so this field only carries what a caller assigns
    ''' through the property.
    ''' </summary>
    Private _Officer_Responder_Type As Integer
    Private _Officer_Dispatch_As_Primary As Boolean
    ''' <summary>
    ''' Active call key from fk_DispatchCall; zero when the loaded row had no call.
    ''' </summary>
    Private _Officer_Active_Call As Integer
    Private _Officer_Note As String
    ''' <summary>
    ''' No loader assigns this, so a caller must set it for Dispatch_Officer to send a time other
    ''' than the current one.
    ''' </summary>
    Private _Dispatch_Time As Date
    ''' <summary>
    ''' Defaults to True in the loaders when the column is null, unlike the other flags, which
    ''' default to False.
    ''' </summary>
    Private _Available_For_Dispatch As Boolean
    ''' <summary>
    ''' Also read by Update_Officer_Dept_Area, which sends this property rather than taking duty
    ''' status as an argument.
    ''' </summary>
    Private _Is_On_Duty As Boolean
    Private _Call_Type As String

    ''' <summary>
    ''' Each property below passes straight through to its field with no checks, so loaders and
    ''' callers can store any value.
    ''' </summary>
    Public Property Officer_ID() As Integer
        Get
            Return _Officer_ID
        End Get
        Set(ByVal Value As Integer)
            _Officer_ID = Value
        End Set
    End Property
    Public Property Officer_Badge() As String
        Get
            Return _Officer_Badge
        End Get
        Set(ByVal Value As String)
            _Officer_Badge = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the SecurityCallType column by both loaders.
    ''' </summary>
    Public Property Call_Type() As String
        Get
            Return _Call_Type
        End Get
        Set(ByVal Value As String)
            _Call_Type = Value
        End Set
    End Property
    Public Property Officer_First_Name() As String
        Get
            Return _Officer_First_Name
        End Get
        Set(ByVal Value As String)
            _Officer_First_Name = Value
        End Set
    End Property
    Public Property Officer_Last_Name() As String
        Get
            Return _Officer_Last_Name
        End Get
        Set(ByVal Value As String)
            _Officer_Last_Name = Value
        End Set
    End Property
    Public Property Officer_Group_ID() As Integer
        Get
            Return _Officer_Group_ID
        End Get
        Set(ByVal Value As Integer)
            _Officer_Group_ID = Value
        End Set
    End Property
    Public Property Officer_Group() As String
        Get
            Return _Officer_Group
        End Get
        Set(ByVal Value As String)
            _Officer_Group = Value
        End Set
    End Property
    Public Property Officer_Is_Actively_Dispatched() As Boolean
        Get
            Return _Officer_Is_Actively_Dispatched
        End Get
        Set(ByVal Value As Boolean)
            _Officer_Is_Actively_Dispatched = Value
        End Set
    End Property
    Public Property Officer_AKA() As String
        Get
            Return _Officer_AKA
        End Get
        Set(ByVal Value As String)
            _Officer_AKA = Value
        End Set
    End Property
    Public Property Officer_Area_ID() As Integer
        Get
            Return _Officer_Area_ID
        End Get
        Set(ByVal Value As Integer)
            _Officer_Area_ID = Value
        End Set
    End Property
    Public Property Officer_Area() As String
        Get
            Return _Officer_Area
        End Get
        Set(ByVal Value As String)
            _Officer_Area = Value
        End Set
    End Property
    Public Property Officer_Activity() As String
        Get
            Return _Officer_Activity
        End Get
        Set(ByVal Value As String)
            _Officer_Activity = Value
        End Set
    End Property
    Public Property Officer_Dispatch_As_Primary() As Boolean
        Get
            Return _Officer_Dispatch_As_Primary
        End Get
        Set(ByVal Value As Boolean)
            _Officer_Dispatch_As_Primary = Value
        End Set
    End Property
    Public Property Officer_Active_Call() As Integer
        Get
            Return _Officer_Active_Call
        End Get
        Set(ByVal Value As Integer)
            _Officer_Active_Call = Value
        End Set
    End Property
    Public Property Dispatch_Time() As Date
        Get
            Return _Dispatch_Time
        End Get
        Set(ByVal Value As Date)
            _Dispatch_Time = Value
        End Set
    End Property
    Public Property Available_For_Dispatch() As Boolean
        Get
            Return _Available_For_Dispatch
        End Get
        Set(ByVal Value As Boolean)
            _Available_For_Dispatch = Value
        End Set
    End Property
    Public Property Is_On_Duty() As Boolean
        Get
            Return _Is_On_Duty
        End Get
        Set(ByVal Value As Boolean)
            _Is_On_Duty = Value
        End Set
    End Property
    Public Property Officer_Department_ID() As Integer
        Get
            Return _Officer_Department_ID
        End Get
        Set(ByVal Value As Integer)
            _Officer_Department_ID = Value
        End Set
    End Property
    Public Property Officer_Department() As String
        Get
            Return _Officer_Department
        End Get
        Set(ByVal Value As String)
            _Officer_Department = Value
        End Set
    End Property
    Public Property Officer_Responder_Type() As Integer
        Get
            Return _Officer_Responder_Type
        End Get
        Set(ByVal Value As Integer)
            _Officer_Responder_Type = Value
        End Set
    End Property
    Public Property Officer_Note() As String
        Get
            Return _Officer_Note
        End Get
        Set(ByVal Value As String)
            _Officer_Note = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns the call list for this officer across every group in
    ''' GlobalSettings.SelectedGroupList. Uses _Officer_ID, so the officer must be loaded or
    ''' Officer_ID set first.
    ''' </summary>
    Public Function Load_Officer_Active_Calls() As DataTable
        Dim Rw As DataRow
        Dim OneRecord As Object()
        Dim AllRecords As ArrayList
        Dim strGroups As String

        strGroups = ""

        ' Joins the pk_Group values into comma-separated text: rows holding 3, 7 and 12 give
        ' "3,7,12". The first-item check keeps a comma off the front. With no selected rows the
        ' empty string is sent.
        For Each Rw In GlobalSettings.SelectedGroupList.Rows
            If strGroups = "" Then
                strGroups = Rw("pk_Group")
            Else
                strGroups += "," & Rw("pk_Group")
            End If
        Next

        AllRecords = New ArrayList

        OneRecord = New Object() {"@OfficerID", SqlDbType.Int, 4, _Officer_ID}
        AllRecords.Add(OneRecord)
        ' The whole group list goes as one VarChar parameter declared with size 500.
        OneRecord = New Object() {"@Groups", SqlDbType.VarChar, 500, strGroups}
        AllRecords.Add(OneRecord)

        ' The table from the procedure is returned as is; no instance field is changed.
        Return Data_Fetcher.Get_Data("Dispatch_V2_OfficerCallList", AllRecords)

    End Function
    ''' <summary>
    ''' Writes an officer's group-specific assignment, taking user, group and area from the
    ''' arguments but the duty flag from this instance's Is_On_Duty. Note, AKA and department go as
    ''' nulls and the responder type as a fixed 100, whereas Officer_Duty_Status fills all of these
    ''' from its caller.
    ''' </summary>
    Public Sub Update_Officer_Dept_Area(ByVal Officer_Id As Integer, ByVal Group_Id As Integer, ByVal ABS_Id As Integer, ByVal ABS As String)
        Dim AllRecords As ArrayList
        Dim OneRecord As Object()
        Dim oneRecordUserId As Object()
        Dim oneRecordUserGroups As Object()
        Dim oneRecordIsOnDuty As Object()
        Dim oneRecordNote As Object()
        Dim oneRecordAKA As Object()
        Dim oneRecordRS As Object()
        Dim oneRecordDep As Object()


        AllRecords = New ArrayList

        OneRecord = New Object() {"@fk_User", SqlDbType.Int, 4, Officer_Id}
        AllRecords.Add(OneRecord)
        oneRecordUserGroups = New Object() {"@fk_Group", SqlDbType.Int, 4, Group_Id}
        AllRecords.Add(oneRecordUserGroups)
        ' An area key of zero or below is sent as a database null rather than as the number.
        If ABS_Id > 0 Then
            oneRecordUserId = New Object() {"@fk_AreaBeatSector", SqlDbType.Int, 4, ABS_Id}
            AllRecords.Add(oneRecordUserId)
        Else
            oneRecordUserId = New Object() {"@fk_AreaBeatSector", SqlDbType.Int, 4, DBNull.Value}
            AllRecords.Add(oneRecordUserId)

        End If
        oneRecordIsOnDuty = New Object() {"@IsOnDuty", SqlDbType.Bit, 4, Is_On_Duty}
        AllRecords.Add(oneRecordIsOnDuty)
        oneRecordNote = New Object() {"@Note", SqlDbType.VarChar, 250, DBNull.Value}
        AllRecords.Add(oneRecordNote)
        oneRecordAKA = New Object() {"@AKA", SqlDbType.VarChar, 50, DBNull.Value}
        AllRecords.Add(oneRecordAKA)
        oneRecordRS = New Object() {"@fk_ResponderType", SqlDbType.Int, 4, 100}
        AllRecords.Add(oneRecordRS)
        oneRecordDep = New Object() {"@fk_Department", SqlDbType.Int, 4, DBNull.Value}
        AllRecords.Add(oneRecordDep)

        ' Same procedure and parameter order as Officer_Duty_Status, but here a master-list
        ' refresh follows.
        Data_Fetcher.Execute("Dispatch_V2_User_GroupSpecificUpdate", AllRecords)

        ' Force a refresh of any master lists
        GroupSettings.Master_Form.Force_Master_Lists_Refresh()

    End Sub
    ''' <summary>
    ''' Looks up one officer within a dispatcher group and copies the returned row into the
    ''' properties. If the lookup returns no rows, every property keeps its previous value, so a
    ''' reused instance can still hold an earlier officer.
    ''' </summary>
    Public Sub Load_Officer(ByVal ID As Integer, ByVal Group As Integer)
        Dim RecordsOfficer As DataTable
        Dim AllRecords As ArrayList
        Dim OneRecord As Object()

        AllRecords = New ArrayList
        OneRecord = New Object() {"@fk_User", SqlDbType.Int, 4, ID}
        AllRecords.Add(OneRecord)
        OneRecord = New Object() {"@fk_dispatcherGroup", SqlDbType.Int, 4, Group}
        AllRecords.Add(OneRecord)

        RecordsOfficer = Data_Fetcher.Get_Data("Dispatch_V2_ActiveOfficerLookup", AllRecords)
        ' Only row 0 is read; any further rows are ignored.
        If RecordsOfficer.Rows.Count > 0 Then
            ' Each column follows one pattern: a null becomes 0, an empty string or False, and any
            ' other value is converted to the property's type.
            If RecordsOfficer.Rows(0)("fk_User") IsNot DBNull.Value Then
                Officer_ID = CType(RecordsOfficer.Rows(0)("fk_User"), Integer)
            Else
                Officer_ID = 0
            End If
            If RecordsOfficer.Rows(0)("BadgeNumber") IsNot DBNull.Value Then
                Officer_Badge = RecordsOfficer.Rows(0)("BadgeNumber").ToString
            Else
                Officer_Badge = ""
            End If
            If RecordsOfficer.Rows(0)("FirstName") IsNot DBNull.Value Then
                Officer_First_Name = RecordsOfficer.Rows(0)("FirstName").ToString
            Else
                Officer_First_Name = ""
            End If
            If RecordsOfficer.Rows(0)("LastName") IsNot DBNull.Value Then
                Officer_Last_Name = RecordsOfficer.Rows(0)("LastName").ToString
            Else
                Officer_Last_Name = ""
            End If
            If RecordsOfficer.Rows(0)("fk_Group") IsNot DBNull.Value Then
                Officer_Group_ID = CType(RecordsOfficer.Rows(0)("fk_Group"), Integer)
            Else
                Officer_Group_ID = 0
            End If
            If RecordsOfficer.Rows(0)("Group") IsNot DBNull.Value Then
                Officer_Group = RecordsOfficer.Rows(0)("Group").ToString
            Else
                Officer_Group = ""
            End If
            If RecordsOfficer.Rows(0)("IsActivelyDispatched") IsNot DBNull.Value Then
                Officer_Is_Actively_Dispatched = CType(RecordsOfficer.Rows(0)("IsActivelyDispatched"), Boolean)
            Else
                Officer_Is_Actively_Dispatched = False
            End If
            If RecordsOfficer.Rows(0)("AKA") IsNot DBNull.Value Then
                Officer_AKA = RecordsOfficer.Rows(0)("AKA").ToString
            Else
                Officer_AKA = ""
            End If
            If RecordsOfficer.Rows(0)("fk_AreaBeatSector") IsNot DBNull.Value Then
                Officer_Area_ID = CType(RecordsOfficer.Rows(0)("fk_AreaBeatSector"), Integer)
            Else
                Officer_Area_ID = 0
            End If

            If RecordsOfficer.Rows(0)("AreaBeatSector") IsNot DBNull.Value Then
                Officer_Area = RecordsOfficer.Rows(0)("AreaBeatSector").ToString
            Else
                Officer_Area = ""
            End If
            If RecordsOfficer.Rows(0)("Activity") IsNot DBNull.Value Then
                Officer_Activity = RecordsOfficer.Rows(0)("Activity").ToString
            Else
                Officer_Activity = ""
            End If
            If RecordsOfficer.Rows(0)("fk_DispatchCall") IsNot DBNull.Value Then
                ' The call key is converted through its text form: a stored 42 becomes "42" and
                ' then 42.
                Officer_Active_Call = CType(RecordsOfficer.Rows(0)("fk_DispatchCall").ToString, Integer)
            Else
                Officer_Active_Call = 0
            End If
            If RecordsOfficer.Rows(0)("fk_Department") IsNot DBNull.Value Then
                Officer_Department_ID = CType(RecordsOfficer.Rows(0)("fk_Department").ToString, Integer)
            Else
                Officer_Department_ID = 0
            End If
            If RecordsOfficer.Rows(0)("Department") IsNot DBNull.Value Then
                Officer_Department = RecordsOfficer.Rows(0)("Department").ToString
            Else
                Officer_Department = ""
            End If
            If RecordsOfficer.Rows(0)("Note") IsNot DBNull.Value Then
                Officer_Note = RecordsOfficer.Rows(0)("Note").ToString
            Else
                Officer_Note = ""
            End If
            If RecordsOfficer.Rows(0)("IsOnDuty") IsNot DBNull.Value Then
                ' Duty status also goes through its text form before the Boolean conversion.
                Is_On_Duty = CType(RecordsOfficer.Rows(0)("IsOnDuty").ToString, Boolean)
            Else
                Is_On_Duty = False
            End If
            If RecordsOfficer.Rows(0)("SecurityCallType") IsNot DBNull.Value Then
                Call_Type = RecordsOfficer.Rows(0)("SecurityCallType").ToString
            Else
                Call_Type = ""
            End If
            ' A null availability counts as available. Otherwise only a stored 1 gives True; 0 or
            ' any other number gives False.
            If RecordsOfficer.Rows(0)("AvailableForDispatch") Is DBNull.Value Then
                Available_For_Dispatch = True
            ElseIf RecordsOfficer.Rows(0)("AvailableForDispatch") = 1 Then
                Available_For_Dispatch = True
            Else
                Available_For_Dispatch = False
            End If

        End If

    End Sub
    ''' <summary>
    ''' Fills the properties from a row the caller already holds, using the same column names and
    ''' null rules as Load_Officer but with no database call. The two mappings must be kept in step
    ''' when a column is added or renamed.
    ''' </summary>
    Public Sub Load_Officer_Existing_Data(ByVal DR As DataRowView)
        If DR("fk_User") IsNot DBNull.Value Then
            Officer_ID = CType(DR("fk_User"), Integer)
        Else
            Officer_ID = 0
        End If
        If DR("BadgeNumber") IsNot DBNull.Value Then
            Officer_Badge = DR("BadgeNumber").ToString
        Else
            Officer_Badge = ""
        End If
        If DR("FirstName") IsNot DBNull.Value Then
            Officer_First_Name = DR("FirstName").ToString
        Else
            Officer_First_Name = ""
        End If
        If DR("LastName") IsNot DBNull.Value Then
            Officer_Last_Name = DR("LastName").ToString
        Else
            Officer_Last_Name = ""
        End If
        If DR("fk_Group") IsNot DBNull.Value Then
            Officer_Group_ID = CType(DR("fk_Group"), Integer)
        Else
            Officer_Group_ID = 0
        End If
        If DR("Group") IsNot DBNull.Value Then
            Officer_Group = DR("Group").ToString
        Else
            Officer_Group = ""
        End If
        If DR("IsActivelyDispatched") IsNot DBNull.Value Then
            Officer_Is_Actively_Dispatched = CType(DR("IsActivelyDispatched"), Boolean)
        Else
            Officer_Is_Actively_Dispatched = False
        End If
        If DR("AKA") IsNot DBNull.Value Then
            Officer_AKA = DR("AKA").ToString
        Else
            Officer_AKA = ""
        End If
        If DR("fk_AreaBeatSector") IsNot DBNull.Value Then
            Officer_Area_ID = CType(DR("fk_AreaBeatSector"), Integer)
        Else
            Officer_Area_ID = 0
        End If
        If DR("AreaBeatSector") IsNot DBNull.Value Then
            Officer_Area = DR("AreaBeatSector").ToString
        Else
            Officer_Area = ""
        End If
        If DR("Activity") IsNot DBNull.Value Then
            Officer_Activity = DR("Activity").ToString
        Else
            Officer_Activity = ""
        End If
        ' Converted through text, as in Load_Officer.
        If DR("fk_DispatchCall") IsNot DBNull.Value Then
            Officer_Active_Call = CType(DR("fk_DispatchCall").ToString, Integer)
        Else
            Officer_Active_Call = 0
        End If
        If DR("fk_Department") IsNot DBNull.Value Then
            Officer_Department_ID = CType(DR("fk_Department").ToString, Integer)
        Else
            Officer_Department_ID = 0
        End If
        If DR("Department") IsNot DBNull.Value Then
            Officer_Department = DR("Department").ToString
        Else
            Officer_Department = ""
        End If
        If DR("Note") IsNot DBNull.Value Then
            Officer_Note = DR("Note").ToString
        Else
            Officer_Note = ""
        End If
        If DR("IsOnDuty") IsNot DBNull.Value Then
            Is_On_Duty = CType(DR("IsOnDuty").ToString, Boolean)
        Else
            Is_On_Duty = False
        End If
        If DR("SecurityCallType") IsNot DBNull.Value Then
            Call_Type = DR("SecurityCallType").ToString
        Else
            Call_Type = ""
        End If
        ' Null means available here too, so both loaders give the same result for the same data.
        If DR("AvailableForDispatch") Is DBNull.Value Then
            Available_For_Dispatch = True
        ElseIf DR("AvailableForDispatch") = 1 Then
            Available_For_Dispatch = True
        Else
            Available_For_Dispatch = False
        End If
    End Sub
    ''' <summary>
    ''' Attaches an officer to the call in GlobalSettings.Active_Call_ID, recording the current user
    ''' and active group as the dispatcher. The Officer_ID argument hides the property of the same
    ''' name, so the argument's value is sent, not this instance's officer; the time and primary
    ''' flag, however, come from this instance.
    ''' </summary>
    Public Sub Dispatch_Officer(ByVal Officer_ID As Integer)
        Dim AllRecords As ArrayList
        Dim OneRecord_User As Object()
        Dim OneRecord_Group As Object()
        Dim OneRecord_OffID As Object()
        Dim OneRecord_CallID As Object()
        Dim OneRecord_DispoID As Object()
        Dim OneRecord_DispatchModeID As Object()
        Dim OneRecord_DispatchTime As Object()
        Dim OneRecord_IsPrimary As Object()

        ' Zero means no call is open; then nothing is written and an error box is shown instead.
        If GlobalSettings.Active_Call_ID <> 0 Then
            AllRecords = New ArrayList
            OneRecord_User = New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
            AllRecords.Add(OneRecord_User)
            OneRecord_Group = New Object() {"@fk_Group", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID}
            AllRecords.Add(OneRecord_Group)
            OneRecord_OffID = New Object() {"@fk_OfficerToDispatch", SqlDbType.Int, 4, Officer_ID}
            AllRecords.Add(OneRecord_OffID)
            OneRecord_CallID = New Object() {"@fk_DispatchCall", SqlDbType.Int, 4, GlobalSettings.Active_Call_ID}
            AllRecords.Add(OneRecord_CallID)
            ' Disposition and dispatch mode are both sent as 0.
            OneRecord_DispoID = New Object() {"@DispositionID", SqlDbType.Int, 4, 0}
            AllRecords.Add(OneRecord_DispoID)
            OneRecord_DispatchModeID = New Object() {"@DispatchMode", SqlDbType.Int, 4, 0}
            AllRecords.Add(OneRecord_DispatchModeID)
            ' An unset _Dispatch_Time holds the default Date value. When it still equals that
            ' default, the current local time is sent instead.
            If _Dispatch_Time = Date.MinValue Then
                OneRecord_DispatchTime = New Object() {"@DispatchTime", SqlDbType.DateTime, 100, Now}
            Else
                OneRecord_DispatchTime = New Object() {"@DispatchTime", SqlDbType.DateTime, 100, _Dispatch_Time}
            End If
            AllRecords.Add(OneRecord_DispatchTime)
            OneRecord_IsPrimary = New Object() {"@IsPrimary", SqlDbType.Bit, 4, _Officer_Dispatch_As_Primary}
            AllRecords.Add(OneRecord_IsPrimary)

            ' The master-list refresh runs only after this call returns; the no-call branch skips
            ' it.
            Data_Fetcher.Execute("Dispatch_V2_SecurityCall_Dispatch", AllRecords)

            ' Force a refresh of any master lists
            GroupSettings.Master_Form.Force_Master_Lists_Refresh()

        Else
            MessageBox.Show("No call currently open.", "Dispatch Officer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Writes duty status from a string array built in a fixed order: 0 user, 1 group, 2 area, 3
    ''' on-duty flag, 4 note, 5 AKA, 6 responder type, 7 department. The array needs at least eight
    ''' elements. User, group and duty flag are converted here, so text that does not convert raises
    ''' an error before anything is sent.
    ''' </summary>
    Public Sub Officer_Duty_Status(ByVal val As String())
        Dim AllRecords As ArrayList
        Dim OneRecord_User As Object()
        Dim OneRecord_Group As Object()
        Dim OneRecord_AreaStation As Object()
        Dim OneRecord_DutyStatus As Object()
        Dim OneRecord_Note As Object()
        Dim OneRecord_AKA As Object()
        Dim OneRecord_RolesStat As Object()
        Dim OneRecord_Dep As Object()

        AllRecords = New ArrayList

        OneRecord_User = New Object() {"@fk_User", SqlDbType.Int, 4, CInt(val(0))}
        AllRecords.Add(OneRecord_User)
        OneRecord_Group = New Object() {"@fk_Group", SqlDbType.Int, 4, CInt(val(1))}
        AllRecords.Add(OneRecord_Group)
        ' An empty or null area becomes a database null; otherwise the text itself is placed in
        ' the parameter without conversion here.
        If Not String.IsNullOrEmpty(val(2)) Then
            OneRecord_AreaStation = New Object() {"@fk_AreaBeatSector", SqlDbType.Int, 4, val(2)}
            AllRecords.Add(OneRecord_AreaStation)
        Else
            OneRecord_AreaStation = New Object() {"@fk_AreaBeatSector", SqlDbType.Int, 4, DBNull.Value}
            AllRecords.Add(OneRecord_AreaStation)
        End If
        OneRecord_DutyStatus = New Object() {"@IsOnDuty", SqlDbType.Bit, 4, CBool(val(3))}
        AllRecords.Add(OneRecord_DutyStatus)
        OneRecord_Note = New Object() {"@Note", SqlDbType.VarChar, 250, val(4)}
        AllRecords.Add(OneRecord_Note)
        OneRecord_AKA = New Object() {"@AKA", SqlDbType.VarChar, 50, val(5)}
        AllRecords.Add(OneRecord_AKA)
        OneRecord_RolesStat = New Object() {"@fk_ResponderType", SqlDbType.Int, 4, val(6)}
        AllRecords.Add(OneRecord_RolesStat)
        ' Department follows the same empty-to-null rule as the area.
        If Not String.IsNullOrEmpty(val(7)) Then
            OneRecord_Dep = New Object() {"@fk_Department", SqlDbType.Int, 4, val(7)}
            AllRecords.Add(OneRecord_Dep)
        Else
            OneRecord_Dep = New Object() {"@fk_Department", SqlDbType.Int, 4, DBNull.Value}
            AllRecords.Add(OneRecord_Dep)
        End If

        ' Update_Officer_Dept_Area uses the same procedure, but here no master-list refresh
        ' follows.
        Data_Fetcher.Execute("Dispatch_V2_User_GroupSpecificUpdate", AllRecords)


    End Sub
    ''' <summary>
    ''' Ends an officer's part in a call: the completion time is stamped with the current local time
    ''' and the active-dispatch flag is sent as False. This instance's fields are not touched, so
    ''' Officer_Active_Call and Officer_Is_Actively_Dispatched keep their old values until reloaded.
    ''' </summary>
    Public Sub Clear_Officer_From_Call(ByVal ID As Integer, ByVal CallID As Integer)
        Dim AllRecords As ArrayList
        Dim OneRecordCall As Object()
        Dim OneRecordID As Object()
        Dim OneRecordCompleted As Object()
        Dim OneRecordActive As Object()

        AllRecords = New ArrayList
        OneRecordCall = New Object() {"@fk_DispatchCall", SqlDbType.Int, 4, CallID}
        AllRecords.Add(OneRecordCall)
        OneRecordID = New Object() {"@fk_User", SqlDbType.Int, 4, ID}
        AllRecords.Add(OneRecordID)
        OneRecordCompleted = New Object() {"@CompletedTime", SqlDbType.DateTime, 4, Date.Now}
        AllRecords.Add(OneRecordCompleted)
        OneRecordActive = New Object() {"@IsActivelyDispatched", SqlDbType.Bit, 4, False}
        AllRecords.Add(OneRecordActive)
        Data_Fetcher.Execute("Dispatch_V2_DispatchedOfficer_Clear", AllRecords)

        ' Force a refresh of any master lists
        GroupSettings.Master_Form.Force_Master_Lists_Refresh()

    End Sub
    ''' <summary>
    ''' Saves the area in _Officer_Area_ID for the officer in _Officer_ID, so both must be set
    ''' first. Zero is sent as a number, not turned into null as in Update_Officer_Dept_Area, and no
    ''' master-list refresh follows.
    ''' </summary>
    Public Sub Update_Officer_Area()
        Dim AllRecords As ArrayList
        Dim OneRecordArea As Object()
        Dim OneRecordUser As Object()

        AllRecords = New ArrayList

        OneRecordArea = New Object() {"@intArea", SqlDbType.Int, 4, _Officer_Area_ID}
        AllRecords.Add(OneRecordArea)
        OneRecordUser = New Object() {"@User", SqlDbType.Int, 4, _Officer_ID}
        AllRecords.Add(OneRecordUser)
        Data_Fetcher.Execute("Dispatch_V2_Officer_Area_Update", AllRecords)

    End Sub
End Class
