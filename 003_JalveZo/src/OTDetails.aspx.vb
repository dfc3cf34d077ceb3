Imports JalveZo.JalteNor
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Shows one overtime event and lets the signed-in user request it. On first load, Page_Load looks
''' up the event by the OTEventID query value, fills the labels from three result tables, and
''' disables the request button once enough officers have requested. The button click runs
''' RequestOT, which reads the user's role permissions and inserts a request. If the user holds
''' either approve permission, it also inserts a daily row and calls SendMessage with the start and
''' end label text. RequestOT needs the OTEventID, SELECTEDDATE and groupid query values and the
''' userguid session value, and ends by registering script that refreshes the parent window and
''' closes the dialog.
''' </summary>
Public Class OTDetails : Inherits BasePage
    Dim T As New DataTable


    ''' <summary>
    ''' The empty body takes the place of BasePage's PreInit handling, because MyBase is not called
    ''' here.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Page.Title = "OT Details"
        ' The labels are filled only on the first request; on the button postback they keep their
        ' text through view state, and RequestOT reads it from there.
        If Not Page.IsPostBack() Then
            Dim conn As SqlConnection = New SqlConnection(CStr(Page.Application("SQLConnectionString")))
            Dim cmdSEdit As New SqlCommand
            cmdSEdit.CommandType = CommandType.StoredProcedure
            cmdSEdit.CommandText = "Sch_GetOTEventsByID"

            cmdSEdit.Connection = conn
            cmdSEdit.Parameters.Add(New SqlParameter("@pk_OTEventID", SqlDbType.Int))
            ' Convert.ToInt32 turns a missing OTEventID into 0 and throws FormatException on
            ' non-numeric text.
            cmdSEdit.Parameters("@pk_OTEventID").Value = Convert.ToInt32(Request.QueryString.Item("OTEventID"))

            Try
            conn.Open()

            ' The procedure runs here and then runs again inside Da.Fill, so it executes twice per
            ' load.
            cmdSEdit.ExecuteNonQuery()

            ' Fill names the tables by position: table 0 holds the event row, table 1 the OFFICER
            ' column, and table 2 CountofOfficers. Each Rows(0) access throws if its table comes
            ' back empty.
            Dim DS As New DataSet("T")
            Dim Da As New SqlDataAdapter(cmdSEdit)
            Da.Fill(DS)

            Me.lblStartTime.Text = formatZENMERELDateTime(Convert.ToDateTime(DS.Tables.Item(0).Rows(0)("StartTime")), False)
            ' The end-time label stays blank when the end time has no value.
            If Not (DS.Tables(0).Rows(0)("Endtime") Is Nothing Or DS.Tables(0).Rows(0)("Endtime") Is DBNull.Value Or DS.Tables(0).Rows(0)("Endtime") Is String.Empty) Then
                Me.lblEndTime.Text = formatZENMERELDateTime(Convert.ToDateTime(DS.Tables.Item(0).Rows(0)("Endtime")), False)
            End If
            If DS.Tables.Item(0).Rows(0)("OTEvent") IsNot DBNull.Value Then
                Me.lblOTType.Text = CStr(DS.Tables.Item(0).Rows(0)("OTEvent"))
            End If
            If DS.Tables.Item(0).Rows(0)("Notes") IsNot DBNull.Value Then
                Me.lblNotesValue.Text = CStr(DS.Tables.Item(0).Rows(0)("Notes"))
            End If
            If DS.Tables.Item(0).Rows(0)("Location") IsNot DBNull.Value Then
                Me.lblLocation.Text = CStr(DS.Tables.Item(0).Rows(0)("Location"))
            End If
            ' The capacity check runs only when a required number is present. For example, 3
            ' required and 3 counted disables the button, while 3 required and 2 counted enables
            ' it.
            If DS.Tables.Item(0).Rows(0)("NumberOfOfficers") IsNot DBNull.Value Then
                Me.lblOfficersRequired.Text = CStr(DS.Tables(0).Rows(0)("NumberOfOfficers"))
                If Not (DS.Tables(2).Rows(0)("CountofOfficers") Is DBNull.Value Or DS.Tables(2).Rows(0)("CountofOfficers") Is String.Empty) Then
                    If (CInt(DS.Tables(0).Rows(0)("NumberOfOfficers")) <= CInt(DS.Tables(2).Rows(0)("CountofOfficers"))) Then
                        Me.btnRequest.Enabled = False
                        ' The cursor style matches the enabled state, so a full event does not
                        ' look clickable.
                        Me.btnRequest.Attributes.Add("style", "cursor:default;")
                    Else
                        Me.btnRequest.Enabled = True
                        Me.btnRequest.Attributes.Add("style", "cursor:pointer;")
                    End If
                End If
            End If

            If Not (DS.Tables(1).Rows(0)("OFFICER") Is DBNull.Value Or DS.Tables(1).Rows(0)("OFFICER") Is String.Empty) Then
                ' TrimStart drops leading commas from the officer list, so ",A,B" is shown as
                ' "A,B".
                Me.lblRequestedBy.Text = DS.Tables(1).Rows(0)("OFFICER").ToString.TrimStart(","c)
            End If
            If DS.Tables.Item(0).Rows(0)("Scheduledby") IsNot DBNull.Value Then
                Me.lblScheduledByValue.Text = CStr(DS.Tables.Item(0).Rows(0)("Scheduledby"))
            End If
            Finally
                ' Finally closes the connection even when a missing row or a failed conversion
                ' throws above.
                conn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Inserts an overtime request for the current user through Sch_InsertOfficerRequest. When the
    ''' user has either approve permission, it also records the overtime as a daily entry and
    ''' messages the user. Every click ends by refreshing the calling page and closing the dialog.
    ''' </summary>
    Protected Sub RequestOT(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRequest.Click
        ''''''''''''''''''''''''''''''''''''''''''''''
        'craete user permissions
        Dim UserPermission As ZENMERELPermissions = New ZENMERELPermissions(CInt(Session.Item("userguid")), CStr(Application.Item("SQLConnectionString")))

        'Should approve without creating notes
        Dim boolapproveothers As Boolean = UserPermission.GetRolePermission(UserRoleType.OTApproveOthers)

        'Should approve (w/ notes)
        Dim boolApprovehigh As Boolean = UserPermission.GetRolePermission(UserRoleType.OThighApprove)

        'Should request (w/ notes)
        Dim boolApprovelow As Boolean = UserPermission.GetRolePermission(UserRoleType.OTlowApprove)
        ''''''''''''''''''''''''''''''''''''''''''''''

        'Request the OT 
        Dim conn As SqlConnection = New SqlConnection(CStr(Page.Application("SQLConnectionString")))
        Dim cmdSEdit As New SqlCommand
        cmdSEdit.CommandType = CommandType.StoredProcedure
        cmdSEdit.CommandText = "Sch_InsertOfficerRequest"

        cmdSEdit.Connection = conn
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_officer_id", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@rqst_on", SqlDbType.DateTime))
        cmdSEdit.Parameters.Add(New SqlParameter("@rqst_4_dt", SqlDbType.DateTime))
        cmdSEdit.Parameters.Add(New SqlParameter("@rqst_typ", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_swap_with", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_sft_rqstd", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@is_of2_rdy", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@is_ot", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@sup_apprvd", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_sup_id", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@admin_apprvd", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_approver", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@is_denied", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@notes", SqlDbType.NVarChar))
        cmdSEdit.Parameters.Add(New SqlParameter("@ofcr_infrm", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@swap_infrm", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@swap_aprvd", SqlDbType.Bit))
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_org_shift", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@swp_of2_dt", SqlDbType.DateTime))
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_groupid", SqlDbType.Int))
        cmdSEdit.Parameters.Add(New SqlParameter("@fk_OTEventID", SqlDbType.Int))

        cmdSEdit.Parameters("@fk_officer_id").Value = Session.Item("userguid")
        cmdSEdit.Parameters("@rqst_on").Value = System.DateTime.Now
        ' SELECTEDDATE is passed as query text and converted to DateTime when the command runs.
        cmdSEdit.Parameters("@rqst_4_dt").Value = Request.QueryString.Item("SELECTEDDATE")
        ' The request type is the integer value of RequestTypes.OverTime, sent as a string.
        cmdSEdit.Parameters("@rqst_typ").Value = Convert.ToInt32(RequestTypes.OverTime).ToString
        cmdSEdit.Parameters("@fk_swap_with").Value = DBNull.Value
        cmdSEdit.Parameters("@fk_sft_rqstd").Value = DBNull.Value
        cmdSEdit.Parameters("@is_of2_rdy").Value = DBNull.Value
        cmdSEdit.Parameters("@is_ot").Value = True
        ' With OTApproveOthers, the request is stored already approved and the user is recorded as
        ' supervisor. With OThighApprove, the user is recorded as approver. With neither, the
        ' approval and approver parameters get no value.
        If boolapproveothers = True Then
            cmdSEdit.Parameters("@sup_apprvd").Value = True
            cmdSEdit.Parameters("@admin_apprvd").Value = True
            cmdSEdit.Parameters("@fk_sup_id").Value = Session.Item("userguid")
        End If
        If boolApprovehigh = True Then
            cmdSEdit.Parameters("@admin_apprvd").Value = True
            cmdSEdit.Parameters("@sup_apprvd").Value = True
            cmdSEdit.Parameters("@fk_approver").Value = Session.Item("userguid")
        End If
        cmdSEdit.Parameters("@is_denied").Value = DBNull.Value
        cmdSEdit.Parameters("@notes").Value = DBNull.Value
        cmdSEdit.Parameters("@ofcr_infrm").Value = DBNull.Value
        cmdSEdit.Parameters("@swap_infrm").Value = DBNull.Value
        cmdSEdit.Parameters("@swap_aprvd").Value = DBNull.Value
        cmdSEdit.Parameters("@fk_org_shift").Value = DBNull.Value
        cmdSEdit.Parameters("@swp_of2_dt").Value = DBNull.Value
        ' ToString throws NullReferenceException when groupid is missing, so nothing is inserted.
        cmdSEdit.Parameters("@fk_groupid").Value = Request.QueryString.Item("groupid").ToString
        cmdSEdit.Parameters("@fk_OTEventID").Value = Request.QueryString.Item("OTEventID")
        Try
            conn.Open()
            cmdSEdit.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

        'Insert that OT as a shift to Officer table
        If boolapproveothers = True Or boolApprovehigh = True Then
            Dim conn2 As SqlConnection = New SqlConnection(CStr(Page.Application("SQLConnectionString")))
            Dim cmdSEdit2 As New SqlCommand
            cmdSEdit2.CommandType = CommandType.StoredProcedure
            cmdSEdit2.CommandText = "Sch_InsertOfficerDailyInfo"

            cmdSEdit2.Connection = conn2

            cmdSEdit2.Parameters.Add(New SqlParameter("@fk_officer_id", SqlDbType.Int))
            cmdSEdit2.Parameters.Add(New SqlParameter("@fk_day_type", SqlDbType.Int))
            cmdSEdit2.Parameters.Add(New SqlParameter("@date", SqlDbType.DateTime))
            cmdSEdit2.Parameters.Add(New SqlParameter("@notes", SqlDbType.Text))
            cmdSEdit2.Parameters.Add(New SqlParameter("@fk_groupid", SqlDbType.Int))
            cmdSEdit2.Parameters.Add(New SqlParameter("@fk_OTEventID", SqlDbType.Int))

            cmdSEdit2.Parameters("@fk_officer_id").Value = Session.Item("userguid")
            ' The day type reuses the same OverTime enum value as the request type.
            cmdSEdit2.Parameters("@fk_day_type").Value = Convert.ToInt32(RequestTypes.OverTime).ToString
            cmdSEdit2.Parameters("@date").Value = Request.QueryString.Item("SELECTEDDATE")
            cmdSEdit2.Parameters("@notes").Value = "OT Event for officer"
            cmdSEdit2.Parameters("@fk_groupid").Value = Request.QueryString.Item("groupid").ToString
            cmdSEdit2.Parameters("@fk_OTEventID").Value = Request.QueryString.Item("OTEventID")
            Try
                conn2.Open()
                cmdSEdit2.ExecuteNonQuery()
            Finally
                conn2.Close()
            End Try

            'Send a message to the user notifying him of his OT application's status
            SendMessage(Me.lblStartTime.Text, Me.lblEndTime.Text, "approved")

        End If
        ' This is registered on every click, whether or not the request was approved. It calls the
        ' parent window's GetClientSelectedDateValueOT with 'refresh' and then closes the dialog.
        Page.ClientScript.RegisterClientScriptBlock(GetType(String), "Refresh", "<script type='text/javascript' src='../../Javascript/RadWindow.js'></script><script language=""javascript"">window.parent.GetClientSelectedDateValueOT('refresh');CloseDialog('');</script>")
    End Sub

    ''' <summary>
    ''' Stores a message about the overtime status through UserMessageInsert. The current user is
    ''' both sender and recipient.
    ''' </summary>
    Protected Sub SendMessage(ByVal fromdate As String, ByVal todate As String, ByVal status As String)
        'create the connection
        Dim conn As SqlConnection = New SqlConnection(CStr(Application.Item("SQLConnectionString")))

        'create the command to send message
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "dbo.[UserMessageInsert]" 'Note: Square brackets denote a database object

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Connection = conn

        Try
        ' The connection opens before the parameters are built, so the Finally block also covers
        ' failures while building them.
        conn.Open()
        ' Values are set below by index, so the order of these Add calls fixes which value goes to
        ' which parameter.
        cmd.Parameters.Add(New SqlParameter("@fk_UserSender", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 4))
        cmd.Parameters.Add(New SqlParameter("@MessageReason", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@humanMessage", SqlDbType.VarChar, 8000))

        cmd.Parameters.Add(New SqlParameter("@fk_ToUser", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@isPriority", SqlDbType.Bit))
        cmd.Parameters.Add(New SqlParameter("@MessageDateSent", SqlDbType.DateTime))

        cmd.Parameters(1).Value = DBNull.Value
        ' The message reason is always the fixed code 4.
        cmd.Parameters(2).Value = 4

        Dim message As String = ""
        Dim fromname As String = ""
        ' The sender name is written last-name-second as "first, last". A missing session name
        ' throws NullReferenceException.
        fromname = Session("userfirstName").ToString() & ", " & Session("userlastName").ToString
        ' For example, with status "approved" the last line reads "Your OT request from <start> to
        ' <end> has been approved", using the label texts.
        message = "From: " & fromname & vbCrLf & "When: " & CStr(Date.Now) & vbCrLf & "Subject: Applied OT Status" & vbCrLf & "Message: Your OT request from " & fromdate & " to " & todate & " has been " & status
        cmd.Parameters(3).Value = message

        cmd.Parameters(5).Value = False
        cmd.Parameters(6).Value = Date.Now

        cmd.Parameters(0).Value = Session.Item("userguid")
        cmd.Parameters(4).Value = Session.Item("userguid")


        cmd.ExecuteNonQuery()

            ' Closing here and checking the state again in Finally means the connection is closed
            ' only once on success, and is still closed when ExecuteNonQuery throws.
            If conn.State = ConnectionState.Open Then conn.Close()
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

End Class
