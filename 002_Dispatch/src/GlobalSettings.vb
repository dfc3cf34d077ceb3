''' <summary>
''' Holds the dispatch client's process-wide shared state: the session, login and demo status, the
''' selected groups, the call being edited and who holds its lock, master tables and the one
''' Authentication object. SetCurrentGroup asks Is_Supervisor about the signed-in user, builds and
''' initializes the active group, then loads GroupSettings. Check_Call_Status reads a call's current
''' editor and either marks the call locked for someone else or takes the lock through Lock_Call.
''' Every database call passes Data_Fetcher an ArrayList of parameter arrays shaped {name,
''' SqlDbType, size, value}. Because every member is Shared, each value exists once per process and
''' is seen by all forms.
''' </summary>
Public Class GlobalSettings

    Public Class Enums
        Public Enum DemoValidationResult
            Licensed
            DemoValid
            DemoInvalid
        End Enum
        Public Enum DispatchDispositionType
            CallDispositon = 100
            OfficerDisposition = 101
            WorkOrderDisposition = 102
        End Enum
    End Class
    ''' <summary>
    ''' Public, so code can write the session id directly as well as through Session_Id.
    ''' </summary>
    Public Shared _Session_Id As String
    Public Shared Property Session_Id As String
        Get
            Return _Session_Id
        End Get
        Set(value As String)
            _Session_Id = value
        End Set
    End Property
    Public Shared PrintGraphs As Boolean
    Public Shared PrintConfidentialNotes As Boolean
    ''' <summary>
    ''' Stays Nothing until SetCurrentGroup runs, and goes back to Nothing after RemoveCurrentGroup;
    ''' IsActiveGroupSelected only tests it for Nothing.
    ''' </summary>
    Private Shared _activeGroup As Authenticated_Group

#Region "Login"
    Private Shared _demoStatus As Enums.DemoValidationResult

    Public Shared Property SelectedGroupList As DataTable
    ''' <summary>
    ''' The keys of SelectedGroupList as a comma list, as the procedures' @Groups take them.
    ''' </summary>
    Public Shared Function Selected_Group_IDs() As String
        ' SelectedGroupList must be set first, or reading Rows throws; an empty table gives "",
        ' and keys 3 and 7 give "3,7".
        Dim groups As String = ""
        For Each row As DataRow In SelectedGroupList.Rows
            groups &= If(groups = "", "", ",") & row("pk_Group").ToString
        Next
        Return groups
    End Function
    Public Shared Property DispatchingToMultipleGroups As Boolean
    Public Shared Property DemoStatus As Enums.DemoValidationResult
        Get
            Return _demoStatus
        End Get
        Set(value As Enums.DemoValidationResult)
            _demoStatus = value
        End Set
    End Property

#End Region
#Region "Report Options"
    Private Shared _ReportStatus As Boolean
    Public Shared Property Active_Call_ID As Integer
    ''' <summary>
    ''' Despite its name, this is the backing field of Active_Report_ID.
    ''' </summary>
    Private Shared _Report_Call_ID As Guid
    Public Shared Property Active_Report_ID As Guid
        Get
            Return _Report_Call_ID
        End Get
        Set(value As Guid)
            _Report_Call_ID = value
        End Set
    End Property
    Public Shared Property Force_Refresh As Boolean
#End Region
#Region "Editing State Global Variables"
    Public Shared Property Ignore_Trigger As Boolean 'ignore changes to controls at form entry
    Public Shared Property Call_Locked As Boolean
    Public Shared Property Active_Editor As Integer
    Public Shared Property Active_Editor_Name As String

    Public Shared Property Read_Only As Boolean 'call cannot be edited
    Public Shared Property Completed_Call As Boolean
#End Region
#Region "Master Locations"
    Public Shared Property Master_Location_Tree As DataTable
    Public Shared Property Master_Agency_Tree As DataTable
    ''' <summary>
    ''' Keyed by group key; Group_Generic_Call_Data.Load_Data adds one entry per selected group, and
    ''' since Hashtable.Add throws on a repeated key, it adds only on a first load.
    ''' </summary>
    Public Shared Property Issued_In_Error As New Hashtable
#End Region
#Region "Dispatch"
    ''' <summary>
    ''' Created with the type; its ActiveUser must be set before SetCurrentGroup or
    ''' Check_Call_Status read ActiveUser.Id.
    ''' </summary>
    Private Shared _dispatchAuthentication As New Authentication
    Public Shared ReadOnly Property Authentication As Authentication
        Get
            Return _dispatchAuthentication
        End Get
    End Property
    Public Shared Property Editing_Time As String
    Public Shared Property Active_License As String
    Public Shared Property Reviewing As Boolean
    Public Shared Property Refresh_GUID As String
    Public Shared Property Refresh_Masters As Boolean
#End Region
#Region "Active Group"
    ''' <summary>
    ''' The supervisor flag is fixed when the group is built, and GroupSettings.Load_Data runs only
    ''' after the new group has been initialized.
    ''' </summary>
    Public Shared Sub SetCurrentGroup(dispatcherGroupID As Integer)
        _activeGroup = New Authenticated_Group(dispatcherGroupID, Is_Supervisor(_dispatchAuthentication.ActiveUser.Id, dispatcherGroupID))
        _activeGroup.Initialize()

        GroupSettings.Load_Data()
    End Sub
    Public Shared Sub RemoveCurrentGroup()
        _activeGroup = Nothing
    End Sub
    Public Shared ReadOnly Property ActiveGroup As Authenticated_Group
        Get
            Return _activeGroup
        End Get
    End Property
    Public Shared ReadOnly Property IsActiveGroupSelected As Boolean
        Get
            If _activeGroup IsNot Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property
#End Region
#Region "Security"
    ''' <summary>
    ''' Returns whatever Dispatch_V2_IsGroupAdministrator reports for this user and group pair.
    ''' </summary>
    Public Shared Function Is_Supervisor(user As Integer, group As Integer) As Boolean
        Dim spncsupervisor(), spncusr() As Object
        Dim qr As New System.Collections.ArrayList


        ' Size 4 is the byte width of an Int parameter; the same shape recurs in every call below.
        spncsupervisor = {"@fk_User", SqlDbType.Int, 4, user}
        qr.Add(spncsupervisor)
        spncusr = {"@fk_Group", SqlDbType.Int, 4, group}
        qr.Add(spncusr)

        Is_Supervisor = False
        Is_Supervisor = Data_Fetcher.ExecuteWithBoolReturn("Dispatch_V2_IsGroupAdministrator", qr)


    End Function
#End Region
#Region "Editing State Subs"
    ''' <summary>
    ''' Writes User as the call's current editor; Check_Call_Status later reads that back as
    ''' fk_CurrentEditor.
    ''' </summary>
    Public Shared Sub Lock_Call(User As Integer, CallId As Integer)
        Dim qr As New System.Collections.ArrayList
        Dim spncID(), spncuser() As Object
        spncID = {"@Call_ID", SqlDbType.Int, 4, CallId}
        qr.Add(spncID)
        spncuser = {"@Current_Editor", SqlDbType.Int, 4, User}
        qr.Add(spncuser)


        Data_Fetcher.Execute("Dispatch_V2_LockCall", qr)
    End Sub
    Public Shared Sub Unlock_Call(User As Integer, CallId As Integer)

        Dim qr As New System.Collections.ArrayList
        Dim spncID(), spncuser() As Object
        spncID = {"@Call_ID", SqlDbType.Int, 4, CallId}
        qr.Add(spncID)
        ' Same procedure as Lock_Call, but a DBNull editor clears the lock, so later checks see
        ' the call as free.
        spncuser = {"@Current_Editor", SqlDbType.Int, 4, DBNull.Value}
        qr.Add(spncuser)

        Data_Fetcher.Execute("Dispatch_V2_LockCall", qr)

    End Sub
    ''' <summary>
    ''' Example: user 12 opens call 500. If the row says editor 12, the call stays unlocked and the
    ''' lock is written again; if it says 30, Call_Locked turns True with editor 30 and that row's
    ''' User name; if the editor is DBNull or no row comes back, user 12 becomes the editor and
    ''' takes the lock.
    ''' </summary>
    Public Shared Sub Check_Call_Status(ID As Integer)
        Dim qr As New System.Collections.ArrayList
        Dim spncid() As Object
        spncid = {"@Call_ID", SqlDbType.Int, 4, ID}
        qr.Add(spncid)
        Dim Current_Call_Data As DataTable
        Current_Call_Data = Data_Fetcher.Get_Data("Dispatch_V2_CheckCallStatus", qr)

        If Current_Call_Data.Rows.Count > 0 Then
            If Current_Call_Data.Rows(0).Item("fk_CurrentEditor") IsNot DBNull.Value Then
                If Authentication.ActiveUser.Id = Current_Call_Data.Rows(0).Item("fk_CurrentEditor") Then
                    ' Assigns the backing fields of Active_Editor and Active_Editor_Name directly.
                    _Active_Editor = Current_Call_Data.Rows(0)("fk_CurrentEditor")
                    _Active_Editor_Name = Current_Call_Data.Rows(0)("User")
                    Call_Locked = False
                    Lock_Call(Authentication.ActiveUser.Id, ID)
                Else
                    _Active_Editor = Current_Call_Data.Rows(0)("fk_CurrentEditor")
                    _Active_Editor_Name = Current_Call_Data.Rows(0)("User")
                    Call_Locked = True
                End If
            Else
                _Active_Editor = Authentication.ActiveUser.Id
                ' With no editor on record, the name comes from the shared UserName of this login.
                _Active_Editor_Name = UserName
                Call_Locked = False
                Lock_Call(Authentication.ActiveUser.Id, ID)
            End If
        Else
            _Active_Editor = Authentication.ActiveUser.Id
            _Active_Editor_Name = UserName
            Call_Locked = False
            Lock_Call(Authentication.ActiveUser.Id, ID)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Input is "LAF:" then five comma fields: fields 0, 2 and 4 are copied as text, field 1 is a
    ''' direction key and field 3 a street type key. Example: "LAF:100,2,Main,5,Apt 3" gives "100
    ''' &lt;direction&gt; Main &lt;street type&gt; Apt 3", and a lookup with no row drops its word.
    ''' Fewer than five fields throws on Parts(3) or Parts(4); a shorter or unprefixed string gives
    ''' "".
    ''' </summary>
    Public Shared Function Translate_Address_Format_To_String(Val As String) As String
        If Val.Length > 3 Then
            Dim Last4 = Val.Substring(0, 4)
            If Last4 = "LAF:" Then
                Val = Val.Substring(4, Val.Length - 4)
                Dim Parts() As String
                Dim ds As DataSet
                Dim spncdirection(), spncstreet_type() As Object
                Dim qr As ArrayList
                Dim Dir_ID, Street_Type_ID As Integer
                Parts = Val.Split(",")
                ' An empty or non-numeric key is sent as -1.
                If Parts(1).ToString = "" Or IsNumeric(Parts(1)) = False Then
                    Dir_ID = -1
                Else
                    Dir_ID = Parts(1)
                End If
                If Parts(3).ToString = "" Or IsNumeric(Parts(3)) = False Then
                    Street_Type_ID = -1
                Else
                    Street_Type_ID = Parts(3)
                End If
                qr = New ArrayList


                spncdirection = {"@pk_Direction", SqlDbType.Int, 4, Dir_ID}
                qr.Add(spncdirection)
                spncstreet_type = {"@pk_StreetType", SqlDbType.Int, 4, Street_Type_ID}
                qr.Add(spncstreet_type)
                ' Table 0 answers the direction lookup and table 1 the street type lookup; only
                ' the first cell of each is used.
                ds = Data_Fetcher.Get_DataSet("Dispatch_V2_Translate_Address", qr)

                If ds.Tables(0).Rows.Count > 0 And ds.Tables(1).Rows.Count > 0 Then
                    Return Parts(0) & " " & ds.Tables(0).Rows(0).Item(0).ToString & " " & Parts(2) & " " & ds.Tables(1).Rows(0).Item(0).ToString & " " & Parts(4)
                ElseIf ds.Tables(0).Rows.Count > 0 And ds.Tables(1).Rows.Count < 1 Then
                    Return Parts(0) & " " & ds.Tables(0).Rows(0).Item(0).ToString & " " & Parts(2) & " " & Parts(4)
                ElseIf ds.Tables(0).Rows.Count < 1 And ds.Tables(1).Rows.Count > 0 Then
                    Return Parts(0) & " " & Parts(2) & " " & ds.Tables(1).Rows(0).Item(0).ToString & " " & Parts(4)
                Else
                    Return Parts(0) & " " & Parts(2) & " " & Parts(4)
                End If
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function
#Region "Changes Check"
    ''' <summary>
    ''' Keeps the new GUID in Refresh_GUID and sends the same 36-character string, which fits
    ''' VarChar(50), to the server.
    ''' </summary>
    Public Shared Sub Update_Refresh_GUID()
        Dim qr As New ArrayList
        Dim req_guid As Guid = Guid.NewGuid
        Dim spncguid() As Object
        Refresh_GUID = req_guid.ToString
        qr.Clear()
        spncguid = {"@GUID", SqlDbType.VarChar, 50, Refresh_GUID}
        qr.Add(spncguid)

        Data_Fetcher.Execute("Dispatch_V2_RefreshGUID_Set", qr)
    End Sub
#End Region
#Region "Load Session"
    Private Shared _Location_Table As DataTable
    Public Shared Property Master_Location_Table() As DataTable
        Get
            Return _Location_Table
        End Get
        Set(ByVal value As DataTable)
            _Location_Table = value
        End Set
    End Property
    ''' <summary>
    ''' Sends SQL text to a generic select procedure and keeps active locations sorted by name in
    ''' Master_Location_Table, replacing any earlier table.
    ''' </summary>
    Public Shared Sub Get_Location_Master()
        Dim Location_Table As DataTable
        Dim spncstrsql() As Object
        Dim qr As New ArrayList
        Dim strSQL As String = ""
        Location_Table = New DataTable

        strSQL = "SELECT pk_Location,Location,FullString,Abbreviation,ParentID FROM h_Location WHERE IsInactive = 0 ORDER BY Location ASC"

        ' 2147483647 is Int32.MaxValue, the largest size a Text parameter allows.
        spncstrsql = {"@strSQL", SqlDbType.Text, 2147483647, strSQL}
        qr.Add(spncstrsql)

        Location_Table = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", qr)
        _Location_Table = Location_Table

    End Sub
    Private Shared _UserName As String

    Public Shared Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property
    Private Shared _Password As String
    Public Shared Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property
#End Region
End Class
