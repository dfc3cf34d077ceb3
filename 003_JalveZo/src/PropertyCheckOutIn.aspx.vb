Imports ZENMERELExtensibility
Imports System.Data.SqlClient

''' <summary>
''' Records one check-out or check-in event for a property. The "mode" query value picks the view
''' that is shown (0 is check-out, any other value is check-in). The "pid" and "groupid" values are
''' kept in view state across postbacks. Saving sends the fields of both views to one stored
''' procedure, with the mode as the status flag.
''' </summary>
Public Class PropertyCheckOutIn
    Inherits BasePage

    ''' <summary>
    ''' ActiveViewIndex is set straight from the numeric mode on every request that carries one, so
    ''' the mode value must be a valid view index.
    ''' </summary>
    Protected WithEvents MCheckOutView As System.Web.UI.WebControls.MultiView
    Protected WithEvents chkOutPanel As System.Web.UI.WebControls.View
    Protected WithEvents lblLastCheckInDate As System.Web.UI.WebControls.Label
    Protected WithEvents lblCheckOutDate As System.Web.UI.WebControls.Label
    Protected WithEvents dtChkOutDate As JalteNor.ZENMERELDatePicker
    Protected WithEvents hdClientDateTime As System.Web.UI.WebControls.HiddenField
    Protected WithEvents lblChkOutAt As System.Web.UI.WebControls.Label
    Protected WithEvents tmChkOutTime As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblWhereBeingBrought As System.Web.UI.WebControls.Label
    Protected WithEvents txtWhereBeingBrought As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblExpDateTimereturn As System.Web.UI.WebControls.Label
    Protected WithEvents dtChkOutExpDate As JalteNor.ZENMERELDatePicker
    Protected WithEvents LblChkOutExpAt As System.Web.UI.WebControls.Label
    Protected WithEvents tmChkOutExpDate As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblOfficerChkingOut As System.Web.UI.WebControls.Label
    Protected WithEvents ddlChkOutOfficers As JalteNor.ZENMERELDropDown
    Protected WithEvents lblOfficerReleasingLabel As System.Web.UI.WebControls.Label
    Protected WithEvents lblOfficerReleasing As System.Web.UI.WebControls.Label
    Protected WithEvents lblNotes As System.Web.UI.WebControls.Label
    Protected WithEvents txtChkOutNotes As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblChkoutPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents ddlChkOutPurpose As JalteNor.ZENMERELDropDown
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents chkinPanel As System.Web.UI.WebControls.View
    Protected WithEvents lblLastChkOutDate As System.Web.UI.WebControls.Label
    Protected WithEvents lblChkInDateTime As System.Web.UI.WebControls.Label
    Protected WithEvents dtChkInDate As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblChkInDateTimeAt As System.Web.UI.WebControls.Label
    Protected WithEvents tmChkInDate As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblPropLocation As System.Web.UI.WebControls.Label
    Protected WithEvents ddPropertyLocation As JalteNor.ZENMERELDropDown
    Protected WithEvents lblOfficerRetProp As System.Web.UI.WebControls.Label
    Protected WithEvents ddlRetPropOfficers As JalteNor.ZENMERELDropDown
    Protected WithEvents lblChkInNotes As System.Web.UI.WebControls.Label
    Protected WithEvents txtChkInNotes As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblOfficerChkInLabel As System.Web.UI.WebControls.Label
    Protected WithEvents lblOfficerChkIn As System.Web.UI.WebControls.Label
    Protected WithEvents btnSave As System.Web.UI.WebControls.Button
    Protected WithEvents btnCancel As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' iState holds the mode parsed in Page_Load. It is a plain field, so it is reset on each
    ''' request and stays 0 when no "mode" is given; that makes the first-load defaults follow the
    ''' check-out branch.
    ''' </summary>
    Dim iState, strPageTitle As Integer

    ''' <summary>
    ''' Savedata and GetMostRecentDates both assign a new connection here before use, so nothing
    ''' carries from one call to the next.
    ''' </summary>
    Protected WithEvents SqlConnection1 As SqlConnection

    ''' <summary>
    ''' Only a mode of exactly "0" yields "Check Out". A missing mode or any other value, such as
    ''' "1", yields "Check In".
    ''' </summary>
    Public ReadOnly Property PageTitle() As String
        Get
            If Not Request.Params("mode") Is Nothing And Request.Params("mode") = "0" Then
                Return "Check Out"
            End If
            Return "Check In"
        End Get
    End Property

    Protected Overrides Sub Page_PreInit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub

    ''' <summary>
    ''' Runs on every request. Mode is parsed first so that iState and the active view are set
    ''' before the first-load defaults below branch on iState.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-PDP-LICENSE-KEY"
        ' Mode is stored in view state as well, because Savedata reads it from there as the
        ' @Status value.
        If Not Request.Params("mode") Is Nothing Then
            iState = Convert.ToInt32(Request.Params("mode"))
            MCheckOutView.ActiveViewIndex = iState
            ViewState.Add("mode", iState)
        End If

        ' First load only. The ids and drop-down contents set here are expected to survive
        ' postbacks through view state.
        If Not IsPostBack Then

            ' The Else branch runs when any one of the three parameters is present, so pid and
            ' groupid are expected whenever mode is given. Int32.Parse throws if either one is
            ' absent or not numeric.
            If Request.Params("mode") Is Nothing And Request.Params("pid") Is Nothing And Request.Params("groupid") Is Nothing Then
            Else
                ViewState.Add("groupid", Int32.Parse(Request.Params("groupid")))
                ViewState.Add("propertyid", Int32.Parse(Request.Params("pid")))
            End If

            ' Both officer lists use the same "SQL:Exec" string, built from the session user id
            ' and the stored group id. The selection is set to -1 before DataBind.
            ddlChkOutOfficers.TableName = "SQL:Exec GroupUserListAll " & Session("userguid") & ", " & ViewState("groupid") 'Get the select officer from phase 2 
            ddlChkOutOfficers.DropDown.SelectedValue = -1
            ddlChkOutOfficers.DataBind()


            ddlRetPropOfficers.TableName = "SQL:Exec GroupUserListAll " & Session("userguid") & ", " & ViewState("groupid") 'Get the select officer from phase 2 
            ddlRetPropOfficers.DropDown.SelectedValue = -1
            ddlRetPropOfficers.DataBind()

            ' The purpose list takes no arguments; its selected value becomes @CheckOutPurpose in
            ' Savedata.
            ddlChkOutPurpose.TableName = "SQL:Exec GetCheckOutPurpose"
            ddlChkOutPurpose.DropDown.SelectedValue = -1
            ddlChkOutPurpose.DataBind()

            ' The time picker of the active mode is prefilled with
            ' ZENMERELGlobals.GetClientDate(), and the other view's time is blanked. In mode 0,
            ' for example, tmChkInDate is empty, so Savedata takes @CheckinDate from dtChkInDate
            ' if that is filled and otherwise leaves it unset.
            If iState = 0 Then
                tmChkOutTime.xDateTime = ZENMERELGlobals.GetClientDate()
                tmChkInDate.Text = ""
            Else
                tmChkInDate.xDateTime = ZENMERELGlobals.GetClientDate()
                tmChkOutTime.Text = ""
            End If
        End If

        ' Runs on postbacks too, so the title and the officer labels are refreshed each request.
        Page.Title = PageTitle
        ' Both officer labels show the current session user, matching the session id that Savedata
        ' sends as releasing officer, checking-in officer and recorder.
        If Not (Session("UserFirstName") Is Nothing And Session("UserLastName") Is Nothing) Then
            lblOfficerReleasing.Text = Session("UserFirstName").ToString & " " & Session("UserLastName").ToString
            lblOfficerChkIn.Text = Session("UserFirstName").ToString & " " & Session("UserLastName").ToString
        End If
        ' Convert.ToInt32 turns a missing property id into 0, so the last-dates lookup still runs
        ' on a request without pid.
        GetMostRecentDates(Convert.ToInt32(ViewState("propertyid")))
        ' The location list is scoped to the property. Savedata treats any selected value below 0
        ' as no location.
        ddPropertyLocation.TableName = "SQL:Exec PropertyLocationBYPropertyID '" & ViewState("propertyid").ToString & "'"

    End Sub

    ''' <summary>
    ''' Saving happens only when all validators pass. After the insert, a startup script calls
    ''' CloseDialogRefreshParent on the client. If Savedata throws, the script is never registered.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Page.Validate()
        If Page.IsValid Then
            Savedata()
            Page.ClientScript.RegisterStartupScript(GetType(String), "", "<script>CloseDialogRefreshParent('ggg');</script>")

        End If

    End Sub
    Private Sub Savedata()
        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[PropertyCheckInOutInsert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1

        cmd.Parameters.Add(New SqlParameter("@fk_PropertyId", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@CheckOutDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@ExpReturnDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@CheckOutOfficer", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@ReleasingOfficer", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@CheckOutPurpose", SqlDbType.Int)) 'use  integer Instead Of varchar(1000)
        cmd.Parameters.Add(New SqlParameter("@WhereBeingBrought", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@CheckoutNotes", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@CheckinDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@ReturningOfficer", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@OfficerCheckingIn", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@CheckInNotes", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@recorder", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@Status", SqlDbType.Bit))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyLocation", SqlDbType.Int))

        With cmd.Parameters
            .Item("@fk_PropertyId").Value = Convert.ToInt32(ViewState("propertyid"))

            ' The time picker is preferred because its xDateTime carries a time of day; the date
            ' picker's xDate is used only when the time is empty. For example, an empty time with
            ' a date of the 5th sends the 5th, and if both are empty @CheckOutDate keeps no value.
            If Not tmChkOutTime.xIsEmpty Then
                .Item("@CheckOutDate").Value = tmChkOutTime.xDateTime
            Else
                If Not dtChkOutDate.xIsEmpty Then
                    .Item("@CheckOutDate").Value = dtChkOutDate.xDate
                End If
            End If

            ' The expected return date follows the same time-then-date fallback.
            If Not tmChkOutExpDate.xIsEmpty Then
                .Item("@ExpReturnDate").Value = tmChkOutExpDate.xDateTime
            Else
                If Not dtChkOutExpDate.xIsEmpty Then
                    .Item("@ExpReturnDate").Value = dtChkOutExpDate.xDate
                End If
            End If

            .Item("@CheckOutOfficer").Value = ddlChkOutOfficers.SelectedValue
            ' Releasing officer, checking-in officer and recorder all come from Convert.ToInt32 of
            ' the session user id, the same id used to load the officer lists.
            .Item("@ReleasingOfficer").Value = Convert.ToInt32(Session("userguid"))
            .Item("@CheckOutPurpose").Value = ddlChkOutPurpose.SelectedValue
            .Item("@WhereBeingBrought").Value = txtWhereBeingBrought.Text.Trim
            .Item("@CheckoutNotes").Value = txtChkOutNotes.Text.Trim
            ' The check-in date uses the same fallback. On check-out, Page_Load blanked
            ' tmChkInDate, so only dtChkInDate can fill it.
            If Not tmChkInDate.xIsEmpty Then
                .Item("@CheckinDate").Value = tmChkInDate.xDateTime
            Else
                If Not dtChkInDate.xIsEmpty Then
                    .Item("@CheckinDate").Value = dtChkInDate.xDate
                End If
            End If
            ' The returning officer comes from the officer list selected by the user, while the
            ' checking-in officer is always the session user.
            .Item("@ReturningOfficer").Value = ddlRetPropOfficers.SelectedValue
            .Item("@OfficerCheckingIn").Value = Convert.ToInt32(Session("userguid"))
            .Item("@CheckInNotes").Value = txtChkInNotes.Text.Trim
            .Item("@recorder").Value = Convert.ToInt32(Session("userguid"))
            ' Mode 0 maps to bit 0 (check out) and mode 1 to bit 1 (check in).
            .Item("@Status").Value = Convert.ToInt32(ViewState("mode")) '0: Check Out 1: Check IN
            ' The no-location entry is sent as database null. For example, a selected value of -1
            ' fails the > -1 test and gives DBNull, while 3 is passed through.
            If Convert.ToInt32(ddPropertyLocation.SelectedValue) > -1 Then
                .Item("@fk_PropertyLocation").Value = ddPropertyLocation.SelectedValue
            Else
                .Item("@fk_PropertyLocation").Value = DBNull.Value
            End If
        End With

        ' The Finally block closes the connection if Open or ExecuteNonQuery throws, and the
        ' exception still propagates to btnSave_Click.
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the property's last check-in and check-out dates, or hides both labels when the
    ''' procedure returns no rows.
    ''' </summary>
    Private Sub GetMostRecentDates(ByVal pid As Integer)
        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))
        Dim sdr As SqlDataReader
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[PropertyCheckOutGetMostRecentDate]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        sdr = Nothing

        cmd.Parameters.Add(New SqlParameter("@pk_PropertyId", SqlDbType.Int, 4))
        With cmd.Parameters
            .Item("@pk_PropertyId").Value = pid
        End With

        Try
            SqlConnection1.Open()
            ' CloseConnection ties the connection's lifetime to the reader; the Finally block also
            ' closes the connection directly while it is still open.
            sdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first row is read; its FCheckinDate and FCheckOutDate columns are appended
            ' to fixed prefixes.
            If sdr.HasRows Then
                sdr.Read()
                lblLastCheckInDate.Visible = True
                lblLastChkOutDate.Visible = True
                lblLastCheckInDate.Text = "Last Check In Date : " + sdr.Item("FCheckinDate")
                lblLastChkOutDate.Text = "Last Check Out Date : " + sdr.Item("FCheckOutDate")
            Else
                ' Without any history both labels are hidden, so a new property shows no last-date
                ' text in either view.
                lblLastCheckInDate.Visible = False
                lblLastChkOutDate.Visible = False

            End If
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try
    End Sub


End Class
