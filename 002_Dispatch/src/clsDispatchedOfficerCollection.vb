''' <summary>
''' Fetches the officers dispatched to one call from the database and keeps them as
''' clsDispatchedOfficer objects in a keyed Collection, which Dispatched_Officers exposes. Both
''' Load_Dispatched_Officer_List overloads run the same stored procedure and map rows the same way.
''' One overload reads the call and group from GlobalSettings and does nothing without an active
''' group. The other takes a call ID and sends no group. Each load builds a new Collection, so the
''' previous list is dropped rather than merged, and until a load runs the property returns Nothing.
''' </summary>
Public Class clsDispatchedOfficerCollection

#Region "Declaractions"
#Region "Private"
    ''' <summary>
    ''' Stays Nothing until a load creates it; a caller that kept the old reference still sees the
    ''' old list after a reload.
    ''' </summary>
    Private _Dispatched_Officer_Collection As Collection

#End Region
#Region "Public"

    ''' <summary>
    ''' The Dispatched_Officer list entity collection
    ''' </summary>
    Public ReadOnly Property Dispatched_Officers() As Collection
        Get
            ' Returns the live Collection, not a copy, so a caller's Add or Remove changes this
            ' list. Fetch by officer ID with a string key such as "17"; an Integer argument is
            ' read as a 1-based position instead.
            Return _Dispatched_Officer_Collection
        End Get
    End Property
#End Region
#End Region
#Region "Subs/Functions"
    Public Sub Load_Dispatched_Officer_List()
        ' With no active group the method returns without touching the field, so an earlier list,
        ' or Nothing, stays in place.
        If Not GlobalSettings.ActiveGroup Is Nothing Then
            ' The new Collection is assigned before the query runs, so if Get_Data or a row
            ' throws, the property exposes an empty or partly filled list rather than the old one.
            _Dispatched_Officer_Collection = New Collection
            Dim Parameters As New ArrayList
            ' Each parameter is an object array of name, SQL type, size and value; the call ID
            ' from GlobalSettings.Active_Call_ID is sent together with the active group's ID.
            Parameters.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, GlobalSettings.Active_Call_ID})
            Parameters.Add(New Object() {"@pk_Group", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
            Dim Result As DataTable
            ' Every result row becomes one clsDispatchedOfficer; a result with no rows leaves an
            ' empty Collection.
            Result = Data_Fetcher.Get_Data("Dispatch_V2_Dispatched_Officers_New", Parameters)
            For Each R As DataRow In Result.Rows
                Dim _DO As New clsDispatchedOfficer
                ' Each column is checked for DBNull before use: numeric and flag fields fall back
                ' to 0, and text fields fall back to Nothing.
                If R("pk_DispatchedOfficer") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_ID = R("pk_DispatchedOfficer")
                Else
                    _DO.Dispatched_Officer_ID = 0
                End If
                ' CInt turns the disposition value into an Integer; a row with a null disposition
                ' gets 0.
                If R("fk_DispatchDisposition") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Disposition_ID = CInt(R("fk_DispatchDisposition"))
                Else
                    _DO.Dispatched_Officer_Disposition_ID = 0
                End If
                If R("fk_User") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Master_ID = R("fk_User")
                Else
                    _DO.Dispatched_Officer_Master_ID = 0
                End If
                If R("IsAssociate") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Is_Associate = R("IsAssociate")
                Else
                    _DO.Dispatched_Officer_Is_Associate = 0
                End If
                If R("FirstName") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_First_Name = R("FirstName").ToString
                Else
                    _DO.Dispatched_Officer_First_Name = Nothing
                End If
                If R("LastName") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Last_Name = R("LastName").ToString
                Else
                    _DO.Dispatched_Officer_Last_Name = Nothing
                End If
                If R("fk_Group") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Group_ID = R("fk_Group")
                Else
                    _DO.Dispatched_Officer_Group_ID = 0
                End If
                ' The four timestamps are stored as the text ToString gives for the column value,
                ' and a missing time becomes Nothing.
                If R("DispatchTime") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Dispatch_Time = R("DispatchTime").ToString
                Else
                    _DO.Dispatched_Officer_Dispatch_Time = Nothing
                End If
                If R("EnRouteTime") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_EnRoute_Time = R("EnRouteTime").ToString
                Else
                    _DO.Dispatched_Officer_EnRoute_Time = Nothing
                End If
                If R("ArrivalTime") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Arrival_Time = R("ArrivalTime").ToString
                Else
                    _DO.Dispatched_Officer_Arrival_Time = Nothing
                End If
                If R("CompletedTime") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Completed_Time = R("CompletedTime").ToString
                Else
                    _DO.Dispatched_Officer_Completed_Time = Nothing
                End If
                ' Unlike the other flags, a null IsActivelyDispatched defaults to True, so an
                ' officer counts as actively dispatched unless the row says otherwise.
                If R("IsActivelyDispatched") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Actively_Dispatched = R("IsActivelyDispatched")
                Else
                    _DO.Dispatched_Officer_Actively_Dispatched = True
                End If
                If R("AKA") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_AKA = R("AKA").ToString
                Else
                    _DO.Dispatched_Officer_AKA = Nothing
                End If
                If R("IsPrimary") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Is_Primary = R("IsPrimary")
                Else
                    _DO.Dispatched_Officer_Is_Primary = 0
                End If
                If R("BadgeNumber") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Badge = R("BadgeNumber").ToString
                Else
                    _DO.Dispatched_Officer_Badge = Nothing
                End If
                ' The activity value is converted with CInt like the disposition, with 0 for a
                ' null.
                If R("fk_DispatchOfficerActivity") IsNot DBNull.Value Then
                    _DO.Dispatched_Officer_Activity_ID = CInt(R("fk_DispatchOfficerActivity"))
                Else
                    _DO.Dispatched_Officer_Activity_ID = 0
                End If
                ' The key is the text of pk_DispatchedOfficer, so 42 gives "42". A repeated key
                ' makes Collection.Add throw, which ends the load with only the rows added so far.
                _Dispatched_Officer_Collection.Add(_DO, _
                                                   R("pk_DispatchedOfficer").ToString)
            Next
        End If
    End Sub
    Public Sub Load_Dispatched_Officer_List(ID As Integer)
        ' Replaced before the query, as in the other overload, so a failure here also leaves an
        ' empty or partial list.
        _Dispatched_Officer_Collection = New Collection
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, ID})
        Dim Result As DataTable
        Result = Data_Fetcher.Get_Data("Dispatch_V2_Dispatched_Officers_New", Parameters)
        For Each R As DataRow In Result.Rows
            Dim _DO As New clsDispatchedOfficer
            If R("pk_DispatchedOfficer") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_ID = R("pk_DispatchedOfficer")
            Else
                _DO.Dispatched_Officer_ID = 0
            End If
            If R("fk_DispatchDisposition") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Disposition_ID = CInt(R("fk_DispatchDisposition"))
            Else
                _DO.Dispatched_Officer_Disposition_ID = 0
            End If
            If R("fk_User") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Master_ID = R("fk_User")
            Else
                _DO.Dispatched_Officer_Master_ID = 0
            End If
            If R("IsAssociate") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Is_Associate = R("IsAssociate")
            Else
                _DO.Dispatched_Officer_Is_Associate = 0
            End If
            If R("FirstName") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_First_Name = R("FirstName").ToString
            Else
                _DO.Dispatched_Officer_First_Name = Nothing
            End If
            If R("LastName") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Last_Name = R("LastName").ToString
            Else
                _DO.Dispatched_Officer_Last_Name = Nothing
            End If
            If R("fk_Group") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Group_ID = R("fk_Group")
            Else
                _DO.Dispatched_Officer_Group_ID = 0
            End If
            If R("DispatchTime") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Dispatch_Time = R("DispatchTime").ToString
            Else
                _DO.Dispatched_Officer_Dispatch_Time = Nothing
            End If
            If R("EnRouteTime") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_EnRoute_Time = R("EnRouteTime").ToString
            Else
                _DO.Dispatched_Officer_EnRoute_Time = Nothing
            End If
            If R("ArrivalTime") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Arrival_Time = R("ArrivalTime").ToString
            Else
                _DO.Dispatched_Officer_Arrival_Time = Nothing
            End If
            If R("CompletedTime") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Completed_Time = R("CompletedTime").ToString
            Else
                _DO.Dispatched_Officer_Completed_Time = Nothing
            End If
            ' Uses the same True default for a null IsActivelyDispatched as the other overload;
            ' the two row mappings must be kept in step by hand.
            If R("IsActivelyDispatched") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Actively_Dispatched = R("IsActivelyDispatched")
            Else
                _DO.Dispatched_Officer_Actively_Dispatched = True
            End If
            If R("AKA") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_AKA = R("AKA").ToString
            Else
                _DO.Dispatched_Officer_AKA = Nothing
            End If
            If R("IsPrimary") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Is_Primary = R("IsPrimary")
            Else
                _DO.Dispatched_Officer_Is_Primary = 0
            End If
            If R("BadgeNumber") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Badge = R("BadgeNumber").ToString
            Else
                _DO.Dispatched_Officer_Badge = Nothing
            End If
            If R("fk_DispatchOfficerActivity") IsNot DBNull.Value Then
                _DO.Dispatched_Officer_Activity_ID = CInt(R("fk_DispatchOfficerActivity"))
            Else
                _DO.Dispatched_Officer_Activity_ID = 0
            End If
            ' Keyed by the text of pk_DispatchedOfficer in the same way, and it throws in the same
            ' way on a repeated key.
            _Dispatched_Officer_Collection.Add(_DO, _
                                               R("pk_DispatchedOfficer").ToString)
        Next
    End Sub
#End Region

End Class
