''' <summary>
''' One security call of the active group, as the call window shows and saves it.
''' </summary>
Public Class Security_Call

#Region "Properties"
    Public Property ID As Integer
    Public Property Group_ID As Integer
    ''' <summary>
    ''' Stays Guid.Empty until a loaded row carries an fk_Report.
    ''' </summary>
    Public Property Report_ID As Guid
    Public Property Dispatch_Number As String
    ''' <summary>
    ''' Set once, when the object is created; Load_Call replaces it with the stored CallDateTime.
    ''' </summary>
    Public Property Creation_Time As Date = Now
    Public Property Call_Source As Integer
    Public Property Priority As Integer
    Public Property Security_Initial_Call_Type As String
    Public Property Initial_Call_Type_ID As Integer
    Public Property Final_Call_Type_ID As Integer
    Public Property Location As String
    Public Property Location_ID As Integer
    Public Property Specific_Location As String
    Public Property Reporting_First_Name As String
    Public Property Reporting_Middle_Name As String
    Public Property Reporting_Last_Name As String
    Public Property Reporting_Phone As String
    Public Property Notes As String
    Public Property Confidential_Notes As String
    Public Property Is_Pending As Boolean
    Public Property Is_Completed As Boolean
    Public Property Is_Quick_Call As Boolean
    Public Property Mobile_Notification As Integer
#End Region

#Region "SPROC Calls"
    ''' <summary>
    ''' Fills this call from the stored call with this id.
    ''' </summary>
    Public Sub Load_Call(ByVal callId As Integer)
        Dim qr As New ArrayList
        qr.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, callId})
        Dim dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_SecurityCall_Get", qr)
        ' An id with no stored call throws no error and leaves every property as it was.
        If dt.Rows.Count = 0 Then Exit Sub
        Dim r As DataRow = dt.Rows(0)
        ' pk_DispatchCall, fk_Group, CallDateTime, IsPending, IsCompleted and IsQuickCall are
        ' converted without a DBNull check, so the procedure must return non-null values for them.
        ID = r("pk_DispatchCall")
        Group_ID = r("fk_Group")
        ' The report key is parsed from its text form. When the column is null, Report_ID keeps
        ' whatever value it already held.
        If r("fk_Report") IsNot DBNull.Value Then Report_ID = New Guid(r("fk_Report").ToString)
        Dispatch_Number = r("DispatchNumber").ToString
        Creation_Time = r("CallDateTime")
        ' A null key becomes 0. Save_Call sends 0 back as NULL for the call source and both call
        ' types, so for those fields 0 means "none" both ways. Priority, by contrast, is saved as
        ' 0.
        Call_Source = If(r("fk_CallSource") Is DBNull.Value, 0, r("fk_CallSource"))
        Priority = If(r("Priority") Is DBNull.Value, 0, r("Priority"))
        Initial_Call_Type_ID = If(r("fk_InitialCallType") Is DBNull.Value, 0, r("fk_InitialCallType"))
        Final_Call_Type_ID = If(r("fk_FinalCallType") Is DBNull.Value, 0, r("fk_FinalCallType"))
        ' Only read here: Save_Call does not send Security_Initial_Call_Type, so it reflects the
        ' stored initial call type.
        Security_Initial_Call_Type = r("InitialCallType").ToString
        Location = r("Location").ToString
        Specific_Location = r("SpecificLocation").ToString
        Reporting_First_Name = r("ReportingFirstName").ToString
        Reporting_Middle_Name = r("ReportingMiddleName").ToString
        Reporting_Last_Name = r("ReportingLastName").ToString
        Reporting_Phone = r("ReportingPhone").ToString
        Notes = r("Notes").ToString
        Confidential_Notes = r("ConfidentialNotes").ToString
        ' Is_Pending is read but not written by Save_Call; it changes only through the database.
        Is_Pending = r("IsPending")
        Is_Completed = r("IsCompleted")
        Is_Quick_Call = r("IsQuickCall")
    End Sub

    ''' <summary>
    ''' Inserts a new call (ID 0) or updates this one; ID holds the stored key afterwards.
    ''' </summary>
    Public Sub Save_Call()
        Dim qr As New ArrayList
        qr.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, ID})
        qr.Add(New Object() {"@fk_Group", SqlDbType.Int, 4, Group_ID})
        ' A user must be logged on, because ActiveUser.Id on no active user throws before anything
        ' is saved.
        qr.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
        qr.Add(New Object() {"@CallDateTime", SqlDbType.DateTime, 8, Creation_Time})
        ' Both branches are Object, so the DBNull is passed through as the parameter value. For
        ' example, Call_Source 3 is sent as 3, and 0 is sent as NULL.
        qr.Add(New Object() {"@fk_CallSource", SqlDbType.Int, 4, If(Call_Source = 0, DBNull.Value, CObj(Call_Source))})
        qr.Add(New Object() {"@Priority", SqlDbType.Int, 4, Priority})
        qr.Add(New Object() {"@fk_InitialCallType", SqlDbType.Int, 4, If(Initial_Call_Type_ID = 0, DBNull.Value, CObj(Initial_Call_Type_ID))})
        qr.Add(New Object() {"@fk_FinalCallType", SqlDbType.Int, 4, If(Final_Call_Type_ID = 0, DBNull.Value, CObj(Final_Call_Type_ID))})
        ' A text property left as Nothing is sent as DBNull by Build_Command.
        qr.Add(New Object() {"@Location", SqlDbType.VarChar, 255, Location})
        qr.Add(New Object() {"@SpecificLocation", SqlDbType.VarChar, 255, Specific_Location})
        qr.Add(New Object() {"@ReportingFirstName", SqlDbType.VarChar, 50, Reporting_First_Name})
        qr.Add(New Object() {"@ReportingMiddleName", SqlDbType.VarChar, 50, Reporting_Middle_Name})
        qr.Add(New Object() {"@ReportingLastName", SqlDbType.VarChar, 50, Reporting_Last_Name})
        qr.Add(New Object() {"@ReportingPhone", SqlDbType.VarChar, 30, Reporting_Phone})
        qr.Add(New Object() {"@Notes", SqlDbType.Text, Integer.MaxValue, Notes})
        qr.Add(New Object() {"@ConfidentialNotes", SqlDbType.Text, Integer.MaxValue, Confidential_Notes})
        ' The save procedure must return the call's key as its first value. CInt of Nothing gives
        ' 0, so no returned value leaves ID at 0.
        ID = CInt(Data_Fetcher.Execute("Dispatch_V2_SecurityCall_Save", qr))
        ' The quick flag is only ever set here, using the key just saved; a call that is not a
        ' quick call sends nothing, so an already stored flag is not cleared.
        If Is_Quick_Call Then
            qr.Clear()
            qr.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, ID})
            qr.Add(New Object() {"@IsQuickCall", SqlDbType.Bit, 1, True})
            Data_Fetcher.Execute("Dispatch_V2_SecurityCall_SetQuick", qr)
        End If
        ' Reloaded for what the database gives a new call: its dispatch number and report key.
        Load_Call(ID)
    End Sub

    ''' <summary>
    ''' Marks the call completed (IsCompleted) or reopens it.
    ''' </summary>
    Public Sub Set_Completed(ByVal completed As Boolean)
        Dim qr As New ArrayList
        qr.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, ID})
        qr.Add(New Object() {"@IsCompleted", SqlDbType.Bit, 1, completed})
        Data_Fetcher.Execute("Dispatch_V2_SecurityCall_Complete", qr)
        ' The property changes only after the procedure returns, so a failed call leaves
        ' Is_Completed as it was.
        Is_Completed = completed
    End Sub

    ''' <summary>
    ''' Only the stored call is removed; this object keeps its ID and values.
    ''' </summary>
    Public Sub Delete_Call()
        Dim qr As New ArrayList
        qr.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, ID})
        Data_Fetcher.Execute("Dispatch_V2_SecurityCall_Delete", qr)
    End Sub
#End Region

End Class
