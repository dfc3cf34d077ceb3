''' <summary>
''' A user control that shows one dispatched officer's status times for a call and lets the user
''' stamp them by clicking the labels. On load it applies colors from the user settings, takes its
''' hosting form as the parent, and reads the times for the Call_Id and User_Id pair through a
''' stored procedure. Clicking the en-route, arrived or completed label sets that time to now,
''' rewrites the officer's DispatchedOfficer row, refreshes the master lists and notifies the parent
''' form. Call_Id and User_Id must be set before the control loads, and Group before Call_Number,
''' because the caption is built when Call_Number is assigned.
''' </summary>
Public Class ctlCallMenu
    ''' <summary>
    ''' Replaced on load by the hosting form, which Open_Call is then called on.
    ''' </summary>
    Private _Parent As New frmContextMenu

    Public Property Dispatched_Officer_Id() As Integer
        Get
            Return _Dispatched_Officer_Id
        End Get
        Set(ByVal value As Integer)
            _Dispatched_Officer_Id = value
        End Set
    End Property
    Public Property Call_Id() As Integer
        Get
            Return _Call_Id
        End Get
        Set(ByVal value As Integer)
            _Call_Id = value
        End Set
    End Property
    Public Property User_Id() As Integer
        Get
            Return _User_Id
        End Get
        Set(ByVal value As Integer)
            _User_Id = value
        End Set
    End Property
    Public Property Group_Id() As Integer
        Get
            Return _Group_Id
        End Get
        Set(ByVal value As Integer)
            _Group_Id = value
        End Set
    End Property
    Public Property Group() As String
        Get
            Return _Group
        End Get
        Set(ByVal value As String)
            _Group = value
        End Set
    End Property
    Public Property Call_Number() As String
        Set(ByVal value As String)
            _Call_Number = value
            ' The caption joins the number with the current _Group, so a Group of "North" and a
            ' number of "17" show "17 (North)"; a Group set afterwards is not reflected.
            lblCall.Text = _Call_Number & " (" & _Group & ")"
        End Set
        Get
            Return _Call_Number
        End Get
    End Property

    Private Sub ctlCallMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyClass.Load

        Refresh_Style()
        ' The hosting form is assigned as a frmContextMenu, which lblCall_LinkClicked relies on.
        _Parent = Me.ParentForm
        ' Styling runs first, then the times are loaded from the database for the ids already set.
        Get_Call_Times()

    End Sub

    Private Sub Refresh_Style()

        Me.BackColor = UserSettings.Call_Background_Color
        lblCall.BackColor = UserSettings.Call_Background_Color

        lblDispatched.BackColor = UserSettings.Call_Control_Background_Color
        lblDispatched.ForeColor = UserSettings.Call_Control_Font_Color
        lblArrived.BackColor = UserSettings.Call_Control_Background_Color
        lblArrived.ForeColor = UserSettings.Call_Control_Font_Color
        lblCompleted.BackColor = UserSettings.Call_Control_Background_Color
        lblCompleted.ForeColor = UserSettings.Call_Control_Font_Color
        lblEnRoute.BackColor = UserSettings.Call_Control_Background_Color
        lblEnRoute.ForeColor = UserSettings.Call_Control_Font_Color

    End Sub

    Private Sub Get_Call_Times()

        Dim dt As New Data.DataTable
        ' Each parameter is an array of name, SQL type, size and value, collected in an ArrayList
        ' for Data_Fetcher.
        Dim args(3) As Object
        Dim args2(3) As Object
        Dim al As New ArrayList
        Dim index As Integer

        args(0) = "@pk_DispatchCall"
        args(1) = SqlDbType.Int
        args(2) = 4
        args(3) = _Call_Id
        al.Add(args)

        args2(0) = "@pk_User"
        args2(1) = SqlDbType.Int
        args2(2) = 4
        args2(3) = _User_Id
        al.Add(args2)

        dt = Data_Fetcher.Get_Data("Dispatch_V2_Dispatched_Officer_Get_Times", al)

        ' With no rows the labels and all stored times stay as they were. With several rows the
        ' last one wins, so three rows use index 2.
        If dt.Rows.Count > 0 Then
            index = dt.Rows.Count - 1

            '// DISPATCH TIME
            If dt.Rows(index)("DispatchTime") IsNot DBNull.Value Then
                lblDispatched.Text = Dispatch.UserSettings.Format_Time(CDate(dt.Rows(index)("DispatchTime")).ToShortTimeString)
                _Dispatched_Time = CDate(dt.Rows(index)("DispatchTime"))
            Else
                lblDispatched.Text = "Click Here"
                ' Nothing for a DateTime is DateTime.MinValue, which Update_Call_Times writes back
                ' as NULL.
                _Dispatched_Time = Nothing
            End If

            '// EN ROUTE
            If dt.Rows(index)("EnRouteTime") IsNot DBNull.Value Then
                lblEnRoute.Text = Dispatch.UserSettings.Format_Time(CDate(dt.Rows(index)("EnRouteTime")).ToShortTimeString)
                _EnRoute_Time = CDate(dt.Rows(index)("EnRouteTime"))
            Else
                lblEnRoute.Text = "Click Here"
                _EnRoute_Time = Nothing
            End If

            '// ARRIVED
            If dt.Rows(index)("ArrivalTime") IsNot DBNull.Value Then
                lblArrived.Text = Dispatch.UserSettings.Format_Time(CDate(dt.Rows(index)("ArrivalTime")).ToShortTimeString)
                _Arrival_Time = CDate(dt.Rows(index)("ArrivalTime"))
            Else
                lblArrived.Text = "Click Here"
                _Arrival_Time = Nothing
            End If

            '// CLEARED
            If dt.Rows(index)("CompletedTime") IsNot DBNull.Value Then
                lblCompleted.Text = Dispatch.UserSettings.Format_Time(CDate(dt.Rows(index)("CompletedTime")).ToShortTimeString)
                _Cleared_Time = CDate(dt.Rows(index)("CompletedTime"))
            Else
                lblCompleted.Text = "Click Here"
                _Cleared_Time = Nothing
            End If

            _Is_Primary = dt.Rows(index)("IsPrimary")

            ' Overwrites any Dispatched_Officer_Id set from outside with the key from the fetched
            ' row, which is the key the later UPDATE targets.
            _Dispatched_Officer_Id = dt.Rows(index)("pk_DispatchedOfficer")

        End If

    End Sub

    Private Sub Update_Call_Times()

        Dim strSQL As String
        Dim Arrival_Time, EnRoute_Time, Cleared_Time As String
        Dim args(3) As Object
        Dim al As New ArrayList

        strSQL = ""
        EnRoute_Time = ""
        Arrival_Time = ""
        Cleared_Time = ""


        ' DateTime.MinValue means the time is unset and becomes SQL NULL. Any other value is
        ' written in the sortable "s" form, yyyy-MM-ddTHH:mm:ss, inside quotes.
        If _EnRoute_Time = DateTime.MinValue Then
            EnRoute_Time = "NULL"
        Else
            EnRoute_Time = _EnRoute_Time.ToString("s")
        End If
        If _Arrival_Time = DateTime.MinValue Then
            Arrival_Time = "NULL"
        Else
            Arrival_Time = _Arrival_Time.ToString("s")
        End If
        If _Cleared_Time = DateTime.MinValue Then
            Cleared_Time = "NULL"
        Else
            Cleared_Time = _Cleared_Time.ToString("s")
        End If

        strSQL &= "Update DispatchedOfficer"
        strSQL &= " SET "
        ' Every update writes all four times, so an unchanged time is written back with its
        ' current value.
        strSQL &= "DispatchTime = " & If(_Dispatched_Time = DateTime.MinValue, "NULL", "'" & _Dispatched_Time.ToString("s") & "'") & ","
        If EnRoute_Time = "NULL" Then
            strSQL &= "EnRouteTime = NULL,"
        Else
            strSQL &= "EnRouteTime = '" & EnRoute_Time & "',"
        End If

        If Arrival_Time = "NULL" Then
            strSQL &= "ArrivalTime = NULL,"
        Else
            strSQL &= "ArrivalTime = '" & Arrival_Time & "',"
        End If

        If Cleared_Time = "NULL" Then
            strSQL &= "CompletedTime = NULL,"
        Else
            strSQL &= "CompletedTime = '" & Cleared_Time & "',"
        End If

        ' The officer counts as actively dispatched until a completed time exists, and becomes
        ' inactive once one is set.
        If Cleared_Time = "NULL" Then
            strSQL &= "IsActivelyDispatched = 1"
        Else
            strSQL &= "IsActivelyDispatched = 0"
        End If

        ' The row is chosen only by _Dispatched_Officer_Id, which is 0 unless it was assigned or
        ' loaded.
        strSQL &= " WHERE pk_DispatchedOfficer = " & _Dispatched_Officer_Id

        args(0) = "@strSQL"
        args(1) = SqlDbType.Text
        args(2) = Integer.MaxValue
        args(3) = strSQL
        al.Add(args)

        ' The finished statement travels as a single text parameter to the SQL engine procedure,
        ' which carries it out.
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", al)
        al.Clear()

        ' The master lists refresh first, then the parent form is told that an officer time
        ' changed.
        GroupSettings.Master_Form.Force_Master_Lists_Refresh()

        Dim f2 As New Dispatch.frmContextMenu
        f2 = Me.ParentForm
        f2.Officer_Time_Updated()
    End Sub

    Private Sub lblCall_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCall.LinkClicked


        ' The global active call and group are set first, so the parent's Open_Call finds this
        ' call.
        GlobalSettings.Active_Call_ID = _Call_Id
        GlobalSettings.SetCurrentGroup(_Group_Id)
        _Parent.Open_Call()

    End Sub

    Private Sub lblEnRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEnRoute.Click
        ' Now is turned into "s" text and converted back to a DateTime, which drops fractions of a
        ' second. A repeat click replaces the earlier time.
        _EnRoute_Time = DateTime.Now.ToString("s")
        lblEnRoute.Text = Dispatch.UserSettings.Format_Time(_EnRoute_Time.ToShortTimeString())
        Update_Call_Times()

    End Sub

    Private Sub lblArrived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblArrived.Click
        ' The same stamping as en-route: the arrival time is set to the current second, shown, and
        ' then saved with all the other times.
        _Arrival_Time = DateTime.Now.ToString("s")
        lblArrived.Text = Dispatch.UserSettings.Format_Time(_Arrival_Time.ToShortTimeString)
        Update_Call_Times()

    End Sub
    Private Sub lblCompleted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCompleted.Click
        ' Setting the completed time also makes the saved row not actively dispatched.
        _Cleared_Time = DateTime.Now.ToString("s")
        lblCompleted.Text = Dispatch.UserSettings.Format_Time(_Cleared_Time.ToShortTimeString)
        Update_Call_Times()
    End Sub

    Private _Call_Id As Integer
    Private _User_Id As Integer
    Private _Group_Id As Integer
    Private _Group As String
    Private _Call_Number As String
    ''' <summary>
    ''' Holds the key of the row that Update_Call_Times writes.
    ''' </summary>
    Private _Dispatched_Officer_Id As Integer
    Private _Is_Primary As Boolean
    ''' <summary>
    ''' These four times use DateTime.MinValue to mean no time recorded.
    ''' </summary>
    Private _Dispatched_Time As DateTime
    Private _EnRoute_Time As DateTime
    Private _Arrival_Time As DateTime
    Private _Cleared_Time As DateTime

End Class
