''' <summary>
''' Holds one scheduled dispatch event in memory and moves it to and from the database through
''' stored procedures run by Data_Fetcher, each fed a list of four-item parameter arrays. Open_Event
''' fills every field from one row, and Update_Event, Create_Call_From_Scheduled_Event and the alert
''' message then read those fields, so an event must be opened before it is updated or turned into a
''' call. Check_For_Event polls the whole schedule list. For each due row it opens the event, moves
''' a recurring row forward or deletes a one-off row, and then inserts a pending call from the
''' loaded fields. Its Boolean result tells the caller whether any call was created on that pass.
''' </summary>
Public Class clsScheduledEvent
#Region "Data"
    ''' <summary>
    ''' Integer IDs and codes for the event. Recur_Type picks the step Check_For_Event uses to move
    ''' a recurring event forward, and Pre_Alert picks how far ahead of the call time it fires.
    ''' </summary>
    Private _Schedule_ID, _Call_Source, _Call_Type, _Priority, _Location, _Active_Group, _Recur_Type, _Pre_Alert As Integer
    ''' <summary>
    ''' When the call is due; Open_Event falls back to the current time when the column is null.
    ''' </summary>
    Private _Date_Time As Date
    ''' <summary>
    ''' Date_Created is kept as text: Open_Event stores the column's ToString or "Unknown", and
    ''' Save_Event turns it back into a date with Date.Parse.
    ''' </summary>
    Private _Specific_Location, _Notes, _Date_Created As String
    ''' <summary>
    ''' True sends a fired event through Reset_Event instead of Delete_Event.
    ''' </summary>
    Private _Recurring As Boolean
#End Region
#Region "Properties"
    'Note that _Schedule_Id can only be set when the schedule is opened, it can not be set external (it is, after all, auto incremented from the database) 
    Public ReadOnly Property Schedule_ID As Integer
        Get
            Return _Schedule_ID
        End Get
    End Property
    Public Property Date_Time As DateTime
        Get
            Return _Date_Time
        End Get
        Set(ByVal value As DateTime)
            _Date_Time = value
        End Set
    End Property
    Public Property Call_Source As Integer
        Get
            Return _Call_Source
        End Get
        Set(ByVal value As Integer)
            _Call_Source = value
        End Set
    End Property
    Public Property Call_Type As Integer
        Get
            Return _Call_Type
        End Get
        Set(ByVal value As Integer)
            _Call_Type = value
        End Set
    End Property
    Public Property Priority As Integer
        Get
            Return _Priority
        End Get
        Set(ByVal value As Integer)
            _Priority = value
        End Set
    End Property
    Public Property Location As Integer
        Get
            Return _Location
        End Get
        Set(ByVal value As Integer)
            _Location = value
        End Set
    End Property
    Public Property Specific_Location As String
        Get
            Return _Specific_Location
        End Get
        Set(ByVal value As String)
            _Specific_Location = value
        End Set
    End Property
    Public Property Active_Group As Integer
        Get
            Return _Active_Group
        End Get
        Set(ByVal value As Integer)
            _Active_Group = value
        End Set
    End Property
    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(ByVal value As String)
            _Notes = value
        End Set
    End Property
    Public Property Recurring As Boolean
        Get
            Return _Recurring
        End Get
        Set(ByVal value As Boolean)
            _Recurring = value
        End Set
    End Property
    ''' <summary>
    ''' Check_For_Event moves an event forward only for 0 (a day), 1 (a week) or 2 (a month), and
    ''' Open_Event can leave -1 here.
    ''' </summary>
    Public Property Recur_Type As Integer
        Get
            Return _Recur_Type
        End Get
        Set(ByVal value As Integer)
            _Recur_Type = value
        End Set
    End Property
    Public Property Pre_Alert As Integer
        Get
            Return _Pre_Alert
        End Get
        Set(ByVal value As Integer)
            _Pre_Alert = value
        End Set
    End Property
    Public Property Date_Created As String
        Get
            Return _Date_Created
        End Get
        Set(ByVal value As String)
            _Date_Created = value
        End Set
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Inserts a new schedule row from the current property values. No ID is sent and none is read
    ''' back, so Schedule_ID keeps its old value until Open_Event loads the row.
    ''' </summary>
    Public Sub Save_Event()
        'Add parameters
        Dim paramList As New ArrayList
        ' Each parameter is a four-item array of name, SqlDbType, size and value; the int, bit and
        ' datetime entries all give 4 as the size.
        Dim rclParam As Object() = New Object(3) {"@Recurring", SqlDbType.Bit, 4, Recurring}
        Dim rtParam As Object() = New Object(3) {"@RecurType", SqlDbType.Int, 4, Recur_Type}
        ' @IsActive is always sent as 1, so every saved event goes in active.
        Dim readParam As Object() = New Object(3) {"@IsActive", SqlDbType.Bit, 4, 1}
        Dim readParam2 As Object() = New Object(3) {"@Alert", SqlDbType.Int, 4, Pre_Alert}
        Dim dateParam As Object() = New Object(3) {"@CallDateTime", SqlDbType.DateTime, 4, Date_Time}
        Dim sourceParam As Object() = New Object(3) {"@CallSource", SqlDbType.Int, 4, Call_Source}
        Dim typeParam As Object() = New Object(3) {"@CallType", SqlDbType.Int, 4, Call_Type}
        Dim priorityParam As Object() = New Object(3) {"@Priority", SqlDbType.Int, 4, Priority}
        Dim locationParam As Object() = New Object(3) {"@Location", SqlDbType.Int, 4, Location}
        Dim specificLocationParam As Object() = New Object(3) {"@SpecificLocation", SqlDbType.NVarChar, 250, Specific_Location}
        Dim activeGroupParam As Object() = New Object(3) {"@ActiveGroup", SqlDbType.Int, 4, Active_Group}
        ' Notes go as NVarChar with size 4000, and Specific_Location above goes with size 250.
        Dim notesParam As Object() = New Object(3) {"@Notes", SqlDbType.NVarChar, 4000, Notes}
        ' Date.Parse reads Date_Created using the current culture, so the string must already hold
        ' a date in a form it accepts, such as one made by a date's ToString on the same machine.
        Dim NowParam As Object() = New Object(3) {"@Today", SqlDbType.DateTime, 4, Date.Parse(Date_Created)}
        paramList.Add(rclParam)
        paramList.Add(rtParam)
        paramList.Add(readParam)
        paramList.Add(readParam2)
        paramList.Add(dateParam)
        paramList.Add(sourceParam)
        paramList.Add(typeParam)
        paramList.Add(priorityParam)
        paramList.Add(locationParam)
        paramList.Add(specificLocationParam)
        paramList.Add(activeGroupParam)
        paramList.Add(notesParam)
        ' @Today is filled from Date_Created and not from the clock, so the caller sets the
        ' creation date.
        paramList.Add(NowParam)
        'Execute query
        Data_Fetcher.Execute("Dispatch_V2_Scheduling_SaveEvent", paramList)
    End Sub
    ''' <summary>
    ''' Rewrites the loaded event with the current property values through the update procedure.
    ''' </summary>
    Public Sub Update_Event(ByVal ID As Integer)
        'Add Parameters
        Dim paramList As New ArrayList
        Dim rclParam As Object() = New Object(3) {"@Recurring", SqlDbType.Bit, 4, Recurring}
        Dim rtParam As Object() = New Object(3) {"@RecurType", SqlDbType.Int, 4, Recur_Type}
        ' @IsActive is sent as 1 again, so an update also marks the event active.
        Dim readParam As Object() = New Object(3) {"@IsActive", SqlDbType.Bit, 4, 1}
        Dim readParam2 As Object() = New Object(3) {"@Alert", SqlDbType.Int, 4, Pre_Alert}
        Dim dateParam As Object() = New Object(3) {"@CallDateTime", SqlDbType.DateTime, 4, Date_Time}
        Dim sourceParam As Object() = New Object(3) {"@CallSource", SqlDbType.Int, 4, Call_Source}
        Dim typeParam As Object() = New Object(3) {"@CallType", SqlDbType.Int, 4, Call_Type}
        Dim priorityParam As Object() = New Object(3) {"@Priority", SqlDbType.Int, 4, Priority}
        Dim locationParam As Object() = New Object(3) {"@Location", SqlDbType.Int, 4, Location}
        Dim specificLocationParam As Object() = New Object(3) {"@SpecificLocation", SqlDbType.NVarChar, 250, Specific_Location}
        Dim activeGroupParam As Object() = New Object(3) {"@ActiveGroup", SqlDbType.Int, 4, Active_Group}
        Dim notesParam As Object() = New Object(3) {"@Notes", SqlDbType.NVarChar, 4000, Notes}
        ' @ID comes from Schedule_ID, which only Open_Event sets, so the event must be opened
        ' first; otherwise the field is still 0.
        Dim IDParam As Object() = New Object(3) {"@ID", SqlDbType.Int, 4, Schedule_ID}
        paramList.Add(rclParam)
        paramList.Add(rtParam)
        paramList.Add(readParam)
        paramList.Add(readParam2)
        paramList.Add(dateParam)
        paramList.Add(sourceParam)
        paramList.Add(typeParam)
        paramList.Add(priorityParam)
        paramList.Add(locationParam)
        paramList.Add(specificLocationParam)
        paramList.Add(activeGroupParam)
        paramList.Add(notesParam)
        paramList.Add(IDParam)
        'Execute query
        Data_Fetcher.Execute("Dispatch_V2_Scheduling_UpdateEvent", paramList)
    End Sub
    ''' <summary>
    ''' Removes the schedule row with the given ID; Check_For_Event uses it for events that fired
    ''' and do not recur.
    ''' </summary>
    Public Sub Delete_Event(ByVal ID As Integer)
        'Add parameter
        Dim paramList As New ArrayList
        Dim idParam As Object() = New Object(3) {"@ID", SqlDbType.Int, 4, ID}
        paramList.Add(idParam)
        'Execute query
        Data_Fetcher.Execute("Dispatch_V2_Scheduling_DeleteEvent", paramList)
    End Sub
    ''' <summary>
    ''' Loads one event by ID into every field, including the read-only Schedule_ID, so later
    ''' Update_Event and Create_Call_From_Scheduled_Event calls act on this row.
    ''' </summary>
    Public Sub Open_Event(ByVal ID As Integer)
        'Add parameter
        Dim paramList As New ArrayList
        Dim idParam As Object() = New Object(3) {"@ID", SqlDbType.Int, 4, ID}
        paramList.Add(idParam)
        'Get data
        Dim _dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_Scheduling_GetEvent", paramList)
        ' When no row matches, nothing is assigned, and the fields keep whatever an earlier open
        ' or the setters left there.
        If _dt.Rows.Count > 0 Then
            ' Only here is _Schedule_ID written, since the property has no setter.
            _Schedule_ID = _dt.Rows(0)("pk_Schedule")
            If Not _dt.Rows(0)("CallDateTime") Is DBNull.Value Then
                _Date_Time = _dt.Rows(0)("CallDateTime")
            Else
                ' A null CallDateTime becomes the moment of loading, so a later Update_Event would
                ' save that time.
                _Date_Time = Now
            End If
            ' In this check and the similar ones below, both branches leave the field equal to the
            ' column: a column that is 0, empty or False reaches the same value through the Else
            ' branch.
            If Not _dt.Rows(0)("CallSource") = 0 Then
                _Call_Source = _dt.Rows(0)("CallSource")
            Else
                _Call_Source = 0
            End If
            If Not _dt.Rows(0)("CallType") = 0 Then
                _Call_Type = _dt.Rows(0)("CallType")
            Else
                _Call_Type = 0
            End If
            If Not _dt.Rows(0)("Priority") = 0 Then
                _Priority = _dt.Rows(0)("Priority")
            Else
                _Priority = 0
            End If
            If Not _dt.Rows(0)("Location") = 0 Then
                _Location = _dt.Rows(0)("Location")
            Else
                _Location = 0
            End If
            If Not _dt.Rows(0)("SpecificLocation") = "" Then
                _Specific_Location = _dt.Rows(0)("SpecificLocation")
            Else
                _Specific_Location = ""
            End If
            If Not _dt.Rows(0)("ActiveGroup") = 0 Then
                _Active_Group = _dt.Rows(0)("ActiveGroup")
            Else
                _Active_Group = 0
            End If
            If Not _dt.Rows(0)("Notes") = "" Then
                _Notes = _dt.Rows(0)("Notes")
            Else
                _Notes = ""
            End If
            If Not _dt.Rows(0)("Recurring") = False Then
                _Recurring = _dt.Rows(0)("Recurring")
            Else
                _Recurring = False
            End If
            ' -1 is kept as it is, and it matches none of the 0, 1 or 2 steps in Check_For_Event.
            If Not _dt.Rows(0)("RecurType") = -1 Then
                _Recur_Type = _dt.Rows(0)("RecurType")
            Else
                _Recur_Type = -1
            End If
            If Not _dt.Rows(0)("PreAlert") = 0 Then
                _Pre_Alert = _dt.Rows(0)("PreAlert")
            Else
                _Pre_Alert = 0
            End If
            If Not _dt.Rows(0)("DateCreated") Is DBNull.Value Then
                ' Stored as the date's text in the current culture's format, which is the text
                ' Save_Event later parses.
                _Date_Created = _dt.Rows(0)("DateCreated").ToString
            Else
                ' With a null DateCreated the field holds "Unknown" instead of a date.
                _Date_Created = "Unknown"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs one pass over the whole schedule. Each due event is opened, reset or deleted, and
    ''' turned into a pending call, and the result is True when at least one call was created.
    ''' </summary>
    Public Function Check_For_Event() As Boolean
        'Check for events
        Dim i As Boolean = False
        ' The list procedure takes no parameters, so the list stays empty.
        Dim _List As New ArrayList
        Dim _dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_Scheduling_GetList", _List)
        For Each dr As DataRow In _dt.Rows
            'Does Date need to be evaluated?
            Dim _DONE As Date = dr("CallDateTime")
            ' Events on a later calendar day are skipped entirely; the time of day is checked only
            ' for today.
            If _DONE.Date <= Date.Now.Date Then
                'Does time need to be evaluated
                Select Case dr("PreAlert")
                    Case Recurence_Type.One_Minute
                        ' Fires when the event's day is already past, or when today's date joined
                        ' to the event's time of day is at most one minute from now. For example,
                        ' now 09:59:30 and an event at 10:00 give 10:00 <= 10:00:30, so it fires,
                        ' while an event at 10:01 waits. ToShortTimeString drops the seconds, and
                        ' CDate parses the rebuilt string in the current culture.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Minute, 1, Date.Now) Then
                            ' The event is loaded into this instance before its row changes.
                            Open_Event(dr("pk_Schedule"))
                            ' Recurring rows are moved forward in place and others are deleted.
                            ' The call is created afterwards from the fields Open_Event loaded, so
                            ' removing the row first does not lose its data.
                            If dr("Recurring") Then
                                ' A recurring row whose RecurType is not 0, 1 or 2 reaches neither
                                ' Reset_Event nor Delete_Event, so the row stays as it is while a
                                ' call is still created.
                                Select Case dr("RecurType")
                                    ' Case 0 adds a day, 1 a week and 2 a month. The step starts
                                    ' from the stored CallDateTime, not from now. A daily event
                                    ' missed by three days is advanced one day per pass, so it
                                    ' fires again on each later pass until its date is no longer
                                    ' past.
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        ' DateAdd by month keeps the day where it can and
                                        ' otherwise uses the month's last day, so 31 January moves
                                        ' to the end of February.
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                ' One-off events are removed before the call is inserted.
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            ' Create_Call_From_Scheduled_Event uses the fields loaded into this
                            ' instance above.
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            ' Marks that at least one call was created on this pass.
                            i = True
                        End If
                    Case Recurence_Type.Five_Minutes
                        ' Same test with a five-minute window: now 09:56 and an event at 10:00
                        ' give 10:00 <= 10:01, so it fires.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Minute, 5, Date.Now) Then
                            ' Because the row is loaded before Reset_Event runs, Date_Time holds
                            ' the time that fired, for example 10:00 Monday rather than the 10:00
                            ' Tuesday written by a daily reset, and that time goes into the call
                            ' and the message.
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                    Case Recurence_Type.Fifteen_Minutes
                        ' Fifteen-minute window: now 09:44 and an event at 10:00 give 10:00 >
                        ' 09:59, so it waits for a pass at or after 09:45.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Minute, 15, Date.Now) Then
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                    Case Recurence_Type.Thirty_Minutes
                        ' Thirty-minute window: an event at 10:00 fires on any pass from 09:30 on.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Minute, 30, Date.Now) Then
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                    Case Recurence_Type.FourtyFive_Minutes
                        ' Forty-five-minute window: an event at 10:00 fires on any pass from 09:15
                        ' on.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Minute, 45, Date.Now) Then
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                    Case Recurence_Type.One_Hour
                        ' The hour-based windows use DateInterval.Hour, so with one hour an event
                        ' at 14:00 fires on any pass from 13:00 on.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Hour, 1, Date.Now) Then
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                    Case Recurence_Type.Two_Hours
                        ' Because of the day check above, the window never reaches past midnight:
                        ' at 23:30 an event at 00:30 the next day is skipped until the date
                        ' changes, even with two hours of look-ahead.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Hour, 2, Date.Now) Then
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                    Case Recurence_Type.Three_Hours
                        ' Three-hour window: an event at 18:00 fires on any pass from 15:00 on.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Hour, 3, Date.Now) Then
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                    Case Recurence_Type.Four_Hours
                        ' Four-hour window, the widest case here: an event at 18:00 fires on any
                        ' pass from 14:00 on.
                        If _DONE.Date < Date.Now.Date OrElse CDate(Date.Now.ToShortDateString & " " & CDate(dr("CallDateTime")).ToShortTimeString) <= DateAdd(DateInterval.Hour, 4, Date.Now) Then
                            Open_Event(dr("pk_Schedule"))
                            If dr("Recurring") Then
                                Select Case dr("RecurType")
                                    Case 0
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Day, 1, dr("CallDateTime")))
                                    Case 1
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.WeekOfYear, 1, dr("CallDateTime")))
                                    Case 2
                                        Reset_Event(dr("pk_Schedule"), DateAdd(DateInterval.Month, 1, dr("CallDateTime")))
                                End Select
                            Else
                                Delete_Event(dr("pk_Schedule"))
                            End If
                            Create_Call_From_Scheduled_Event(dr("pk_Schedule"))
                            i = True
                        End If
                End Select
            End If
        Next
        ' False means no row was due on this pass, including when the list is empty.
        Return i
    End Function
    ''' <summary>
    ''' Writes a new CallDateTime for the given schedule row; Check_For_Event uses it to move a
    ''' recurring event to its next run.
    ''' </summary>
    Private Sub Reset_Event(ByVal Schedule_ID As Integer, ByVal DateValue As DateTime)
        'Add Parameters
        Dim paramList As New ArrayList
        Dim idParam As Object() = New Object(3) {"@ID", SqlDbType.Int, 4, Schedule_ID}
        Dim dateParam As Object() = New Object(3) {"@Date", SqlDbType.DateTime, 4, DateValue}
        paramList.Add(idParam)
        paramList.Add(dateParam)
        'Execute query
        Data_Fetcher.Execute("Dispatch_V2_Scheduling_ResetEvent", paramList)
    End Sub
    ''' <summary>
    ''' Uses the event already loaded into this instance, inserts a pending call, then tells the
    ''' dispatcher with a modal box. Callers load the event with Open_Event first, which overwrites
    ''' every field of this object. Both lookups for the message read Rows(0), so a call type or
    ''' location ID with no row throws after the call has already been inserted.
    ''' </summary>
    Private Sub Create_Call_From_Scheduled_Event(ByVal Schedule_ID As Integer)
        'Add Parameters
        Dim paramList As New ArrayList
        ' The call is filed under the user signed in when the check runs.
        Dim userParam As Object() = New Object(3) {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Dim groupParam As Object() = New Object(3) {"@fk_DispatcherGroup", SqlDbType.Int, 4, Active_Group}
        ' @CallTime is the loaded Date_Time, which is the time before any reset.
        Dim timeParam As Object() = New Object(3) {"@CallTime", SqlDbType.DateTime, 4, Date_Time}
        Dim priorityParam As Object() = New Object(3) {"@Priority", SqlDbType.Int, 4, Priority}
        Dim typeParam As Object() = New Object(3) {"@CallType", SqlDbType.Int, 4, Call_Type}
        Dim locationParam As Object() = New Object(3) {"@Location", SqlDbType.Int, 4, Location}
        Dim sourceParam As Object() = New Object(3) {"@CallSource", SqlDbType.Int, 4, Call_Source}
        Dim notesParam As Object() = New Object(3) {"@Note", SqlDbType.NVarChar, 4000, Notes}
        Dim spParam As Object() = New Object(3) {"@SpecificLocation", SqlDbType.NVarChar, 250, Specific_Location}
        paramList.Add(userParam)
        paramList.Add(groupParam)
        paramList.Add(timeParam)
        paramList.Add(priorityParam)
        paramList.Add(typeParam)
        paramList.Add(locationParam)
        paramList.Add(sourceParam)
        paramList.Add(notesParam)
        ' The message box shown after the insert is modal, so the loop in Check_For_Event waits
        ' for the dispatcher to close it before handling the next due row.
        paramList.Add(spParam)
        'Execute Query
        Data_Fetcher.Execute("Dispatch_V2_SecurityCall_Insert_From_Scheduled_Event", paramList)
        'Got to let the person know SOMEHOW that this is going down....
        MessageBox.Show("A pending call has been added to the pending call list for an upcoming scheduled event" & System.Environment.NewLine & System.Environment.NewLine & "Event Details:" & System.Environment.NewLine & "Event Time: " & Date_Time & System.Environment.NewLine & "Call Type: " & Get_CallType_ByID(Call_Type).Rows(0)(0).ToString & System.Environment.NewLine & "Location: " & Get_Location_ByID(Location).Rows(0)(0).ToString, "Event Alert", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
    ''' <summary>
    ''' Returns the call type table for an ID; the caller reads only the first column of the first
    ''' row as the text shown in the alert.
    ''' </summary>
    Private Function Get_CallType_ByID(ByVal ID As Integer) As DataTable
        'Add Parameters
        Dim paramList As New ArrayList
        Dim IDParam As Object() = New Object(3) {"@ID", SqlDbType.Int, 4, ID}
        paramList.Add(IDParam)
        'Execute Query
        Return Data_Fetcher.Get_Data("Dispatch_V2_Get_CallType_From_ID", paramList)
    End Function
    ''' <summary>
    ''' Returns the location table for an ID; as with call types, only the first column of the first
    ''' row is read for the alert text.
    ''' </summary>
    Private Function Get_Location_ByID(ByVal ID As Integer) As DataTable
        'Add Parameters
        Dim paramList As New ArrayList
        Dim IDParam As Object() = New Object(3) {"@ID", SqlDbType.Int, 4, ID}
        paramList.Add(IDParam)
        'Execute Query
        Return Data_Fetcher.Get_Data("Dispatch_V2_Get_Location_From_ID", paramList)
    End Function
#End Region
End Class
