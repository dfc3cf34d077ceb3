' Edits one user's shift record: the start and end times, narrative, mileage and a group-specific
' set of extra questions. On first load it fills the past-shift list, works out which shift to
' show from the "id" request parameter ("latest", "new" or empty, or a number), loads the shift
' fields and the question list into a one-table DataSet, binds that table to a DataList, and
' writes an XML snapshot into a hidden field. The DataSet is stored in ViewState as XML with its
' schema, so that on postback ItemCreated can rebuild each question's input control before posted
' values are applied. Save inserts or updates the shift through stored procedures, then clears the
' answers and writes them again by reading the rebuilt controls in row order. The ViewState keys
' "groupid" and "fkShift" carry the group and shift id between requests, and the queries here read
' them.
Option Strict Off

Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Class ShiftInformationSingleOffline
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Typed reference to the master page, assigned at the start of Page_Load so its header, URL
    ''' and window settings can be set.
    ''' </summary>
    Private WithEvents MPM As MasterPageModuleOffline

    ''' <summary>
    ''' Holds one table with the columns pkQuestion, QuestionType, Question, IsRequired and Answer.
    ''' Row i matches DataList item i, and saveShiftanswers, ItemCreated and
    ''' AddAdditionalInformationsXml all depend on that match.
    ''' </summary>
    Private _ds As DataSet 'Data set to act as the data source for the datalist
    ''' <summary>
    ''' Only its ConnectionString is read in this class, by SetupPermissions. Each query method
    ''' builds its own connection from the same application setting.
    ''' </summary>
    Dim SqlConnection1 As New SqlClient.SqlConnection()

#End Region

    ''' <summary>
    ''' Order matters: the master settings and the connection string come first. The shift and
    ''' question data are then loaded (first request) or restored (postback). The XML snapshot is
    ''' built last, once the question controls exist.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MPM = Master
        MPM.HideHeader = True
        MPM.PageUrl = "/Modules/EventShift/ShiftInformationSingle.aspx"
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-PETERS-DATE-PACKAGE-LICENSE-KEY"
        ' SetupPermissions reads the connection string from this object, so it must be set on
        ' every request, not just the first.
        Me.SqlConnection1.ConnectionString = Application("SQLConnectionString")

        '*** SET THE WINDOW TITLE/ICON ******************************************
        CType(Me.Master, MasterPageModuleOffline).WindowTitle = "Edit Shift Information"
        ' The icon path is built from the skin name held in the session.
        CType(Me.Master, MasterPageModuleOffline).WindowImageUrl = "~/Skins/" & Session("skinname") & "/Form/Images/Shift_Edit.jpg"
        '************************************************************************

        'Disable the print and close buttons
        ModuleToolBar1.SetButtonVisibility("Print", False)
        ModuleToolBar1.SetButtonVisibility("Close", False)

        ' On the first request the database is the source; on postback the question table comes
        ' back from ViewState instead.
        If Not IsPostBack Then
            PageLoadShifts()
        Else
            'IsPostBack True
            If _ds Is Nothing Then
                ' ItemCreated may already have restored _ds while the DataList rebuilt its items
                ' from view state; the Nothing check avoids parsing the XML a second time.
                SmartDeSerialize()
            End If
        End If
        If Not IsPostBack Then
            ' Must follow PageLoadShifts. It needs the group id in ViewState, the filled _ds and
            ' the DataList items that DataBind created, whose ClientIDs go into the XML.
            MakeInitialXML()
        End If

        ' Runs on every request, after MakeInitialXML has already copied the label's earlier text
        ' into the XML. For an existing shift, the label therefore ends up showing the current
        ' client date rather than the record date that LoadShift wrote.
        lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(ZENMERELGlobals.GetClientDate(), False)

        'Prevent user from changing the shift selection
        ddlShiftSelection.Enabled = False

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' Runs at PreRender so that ViewState("groupid") has been set by the load path or restored
        ' on postback, and any Save handler has already run.
        SetupPermissions()
    End Sub

    ''' <summary>
    ''' Decides the toolbar's Print visibility from the role-module permission for the group in
    ''' ViewState.
    ''' </summary>
    Private Sub SetupPermissions()
        ' Print permission setup
        Dim canPrint As Boolean
        Dim canClose As Boolean
        ' The permission lookup uses the session user id and the connection string set in
        ' Page_Load.
        Dim P As New JalteNor.ZENMERELPermissions(Session("userguid") _
            , SqlConnection1.ConnectionString)
        Dim rmp As JalteNor.ZENMERELPermissions.ZENMERELRoleModulePermission
        rmp = P.GetRoleModulePermission(JalteNor.ModuleType.ShiftInformation _
            , Me.ViewState("groupid"))
        canPrint = rmp.CanPrint
        Dim isAdmin As Boolean = P.GetRolePermission(JalteNor.UserRoleType.Administrator, Me.ViewState("groupid"))
        Dim isSRU As Boolean = P.GetRolePermission(JalteNor.UserRoleType.SeniorResponseUser, Me.ViewState("groupid"))
        Dim isIT As Boolean = P.GetRolePermission(JalteNor.UserRoleType.InformationTechnology, Me.ViewState("groupid"))
        Dim isIC As Boolean = P.GetRolePermission(JalteNor.UserRoleType.InvestigationSupervisor, Me.ViewState("groupid"))
        If isAdmin Or isSRU Or isIT Or isIC Or P.GetRoleModulePermission(JalteNor.ModuleType.ShiftInformation, Me.ViewState("groupid")).CanWrite Then
            canClose = False
        Else
            canClose = True
        End If

        ' Only Print's visibility changes here. Close stays hidden as Page_Load left it.
        ModuleToolBar1.SetButtonVisibility("Print", canPrint)
    End Sub

    ''' <summary>
    ''' Runs only on the first request. It fills the past-shift list, resolves the shift id and
    ''' group, loads the fields and questions, and shows the group name.
    ''' </summary>
    Private Sub PageLoadShifts()
        Dim shiftid As Integer  ' id of shift in focus

        ' The list is filled with the user's shifts in the session group. Page_Load then disables
        ' it, so it only displays the history.
        GetPastShiftList(CInt(Session("userguid")), CInt(Session("groupid")))

        lblUserName.Text = Session("UserFirstName") & " " & Session("UserlastName")

        ' "latest" takes the group from the session, because the lookup procedure needs it before
        ' any record has been read.
        If Request.Params("id") = "latest" Then
            ViewState.Add("groupid", CInt(Session("groupid")))
            shiftid = GetLatestShiftId()
            ' -1 means no usable shift exists. Response.Redirect ends the response here by
            ' default, so nothing below runs for that request.
            If shiftid = -1 Then
                ' Since there's no shift information to edit, redirect and allow the user to create a new shift.
                Response.Redirect("NewReport.aspx?reportType=101&sm=sm_de_editshift")
            End If
        End If

        ' A missing "id" parameter comes back as Nothing, which VB's string = treats as equal to
        ' String.Empty, so it also takes the new-shift branch.
        If (Request.Params("id") = String.Empty OrElse Request.Params("id") = "new") Then
            ' A new shift gets its group from the "groupid" query parameter. Integer.Parse throws
            ' if that parameter is missing or not numeric.
            ViewState.Add("groupid", Integer.Parse(Request.Params("groupid").ToString))
            ' fkShift is left unset here. The question list is then fetched without a shift id,
            ' and MenuSave will insert rather than update.
            initializedataset()
            binddatasettodatalist()
            ' A new shift's narrative starts from the stored default text.
            GetDefaultShiftText()
            lblShiftDesc.Text = "NEW SHIFT"
        Else
            If Request.Params("id") <> "latest" Then
                ' For "latest", shiftid was already set by GetLatestShiftId, so only a numeric id
                ' is parsed here.
                shiftid = Integer.Parse(Request.Params("id").ToString)
            End If
            ' Must be set before LoadShift, which passes it to the procedure. Its presence also
            ' makes a later Save update this record.
            ViewState.Add("fkShift", shiftid)
            ' LoadShift comes before initializedataset because it replaces ViewState("groupid")
            ' with the record's own group, and the question query reads that value.
            LoadShift()
            initializedataset()
            binddatasettodatalist()
        End If
        GetGroupName(CInt(ViewState("groupid")))
    End Sub

#Region "Get table data"

    ''' <summary>
    ''' Returns the user's newest shift id in the ViewState group, or -1. Example: a scalar of 57
    ''' gives 57, while DBNull or 0 gives -1.
    ''' </summary>
    Private Function GetLatestShiftId() As Integer

        Dim sCmd As New SqlClient.SqlCommand
        Dim sConnection As New SqlConnection(Application("SQLConnectionString"))
        Dim sDrShiftList As SqlDataReader
        Dim latestid As Integer

        With sCmd
            .CommandText = "dbo.[UserShiftInformationLookup_Latest]"
            .CommandType = CommandType.StoredProcedure
            .Connection = sConnection

            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters(0).Value = Session("userguid")
            .Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
            .Parameters(1).Value = ViewState("groupid")
        End With

        Try
            sConnection.Open()
            Dim x As Object = sCmd.ExecuteScalar
            ' Option Strict Off lets x be compared to 0 late-bound. A value of zero or less is
            ' treated the same as no shift.
            If Not x Is DBNull.Value AndAlso Not x <= 0 Then
                latestid = DirectCast(x, Integer)
            Else
                latestid = -1
            End If
        Finally
            If Not sDrShiftList Is Nothing Then
                If Not sDrShiftList.IsClosed Then
                    sDrShiftList.Close()
                End If
            End If
            If sConnection.State = ConnectionState.Open Then sConnection.Close()
        End Try
        Return latestid

    End Function

    ''' <summary>
    ''' Shows the group's name from the Groupnameget procedure in lblGroupName.
    ''' </summary>
    Private Sub GetGroupName(ByVal groupId As Integer)

        Dim sCmd As New SqlClient.SqlCommand
        Dim sConnection As New SqlConnection(Application("SQLConnectionString"))
        Dim groupname As String

        With sCmd
            .Connection = sConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters(0).Value = groupId
        End With

        Try
            sConnection.Open()
            ' The scalar result is converted to String implicitly under Option Strict Off.
            groupname = sCmd.ExecuteScalar
            sConnection.Close()
        Finally
            If sConnection.State = ConnectionState.Open Then sConnection.Close()
        End Try
        lblGroupName.Text = groupname
    End Sub

    ''' <summary>
    ''' Column 0 of each row becomes the item value (the shift id) and column 1, a date, becomes the
    ''' text.
    ''' </summary>
    Private Sub GetPastShiftList(ByVal userId As Integer, ByVal groupId As Integer)

        Dim sCmd As New SqlClient.SqlCommand
        Dim sConnection As New SqlConnection(Application("SQLConnectionString"))
        Dim sDrShiftList As SqlDataReader
        Dim shiftdate As Date

        With sCmd
            .CommandText = "dbo.[UserShiftInformationList_ByDate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = sConnection

            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@groupId", SqlDbType.Int, 4))
            .Parameters(0).Value = userId
            .Parameters(1).Value = groupId
        End With

        Try
            sConnection.Open()

            sDrShiftList = sCmd.ExecuteReader
            ' A placeholder item with value "-1" always comes first, so the list is never empty.
            ddlShiftSelection.Items.Add(New ListItem("Select a previous shift...", "-1"))
            While sDrShiftList.Read
                shiftdate = DirectCast(sDrShiftList(1), Date)
                ' The text is the long date followed by the short time passed through the
                ' project's time formatter.
                ddlShiftSelection.Items.Add(New ListItem(shiftdate.ToLongDateString & " " & ZENMERELTimeFormat.formatZENMERELTime(shiftdate.ToShortTimeString, False), sDrShiftList(0)))
            End While
            sDrShiftList.Close()
        Finally
            If sConnection.State = ConnectionState.Open Then sConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills tbNarrative with the text stored under the "DefaultUserShiftInformation" data type.
    ''' </summary>
    Private Sub GetDefaultShiftText()

        Dim sCmd As New SqlClient.SqlCommand
        Dim sConnection As New SqlConnection(Application("SQLConnectionString"))

        With sCmd
            .CommandText = "dbo.[DataGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = sConnection

            .Parameters.Add(New SqlClient.SqlParameter("@dataType", SqlDbType.VarChar, 50))
            .Parameters(0).Value = "DefaultUserShiftInformation"
        End With

        Try ' attempt to open the connection and read the default narrative

            sConnection.Open()
            Dim narrative As String = sCmd.ExecuteScalar
            sConnection.Close()
            ' With no row the scalar is Nothing and the narrative box keeps whatever text it had.
            If Not narrative Is Nothing Then
                tbNarrative.Text = narrative
            End If

        Finally ' close the connection

            If sConnection.State = ConnectionState.Open Then sConnection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Reads one shift row by user, ViewState("fkShift") and ViewState("groupid"). Ordinals 4 and 5
    ''' are start and end, 6 the narrative, 7 the group and 8 and 9 the mileage. The fk_Group and
    ''' recorddate columns are read by name.
    ''' </summary>
    Private Sub LoadShift()

        Dim sCmd As New SqlClient.SqlCommand
        Dim sConnection As New SqlConnection(Application("SQLConnectionString"))
        Dim sDrShiftInfo As SqlDataReader


        With sCmd
            .CommandText = "dbo.[UserShiftInformationGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = sConnection
            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))

            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = ViewState("fkShift")
            .Parameters(2).Value = ViewState("groupid")
        End With

        sDrShiftInfo = Nothing

        Try ' attempt to open the connection and read the shift
            sConnection.Open()
            ' CloseConnection makes closing the reader also close the connection.
            sDrShiftInfo = sCmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The procedure must return a row for this shift, because the column reads below
            ' expect one.
            sDrShiftInfo.Read()

            If sDrShiftInfo(4) IsNot DBNull.Value Then
                tmShftSt.xDateTime = CDate(sDrShiftInfo(4))
            End If
            If sDrShiftInfo(5) IsNot DBNull.Value Then
                tmShftEnd.xDateTime = CDate(sDrShiftInfo(5))
            End If
            ' With both times present, a shift inside one calendar day shows "long date start -
            ' end". A shift from 22:00 to 06:00 the next day also shows the end's date. With only
            ' a start, just the start is shown.
            If Not sDrShiftInfo(4) Is DBNull.Value AndAlso Not sDrShiftInfo(5) Is DBNull.Value Then
                Dim shiftStart As DateTime = DirectCast(sDrShiftInfo(4), DateTime)
                Dim shiftEnd As DateTime = DirectCast(sDrShiftInfo(5), DateTime)
                If shiftStart.Date.Equals(shiftEnd.Date) Then
                    lblShiftDesc.Text = DirectCast(sDrShiftInfo(4), DateTime).ToLongDateString & " " & ZENMERELTimeFormat.formatZENMERELTime(DirectCast(sDrShiftInfo(4), DateTime).ToShortTimeString, False) & " - " & ZENMERELTimeFormat.formatZENMERELTime(DirectCast(sDrShiftInfo(5), DateTime).ToShortTimeString, False)
                Else
                    lblShiftDesc.Text = DirectCast(sDrShiftInfo(4), DateTime).ToLongDateString & " " & ZENMERELTimeFormat.formatZENMERELTime(DirectCast(sDrShiftInfo(4), DateTime).ToShortTimeString, False) & " - " & ZENMERELTimeFormat.formatZENMERELTime(DirectCast(sDrShiftInfo(5), DateTime).ToLongDateString, False) & " " & ZENMERELTimeFormat.formatZENMERELTime(DirectCast(sDrShiftInfo(5), DateTime).ToShortTimeString, False)
                End If
            ElseIf sDrShiftInfo(4) IsNot DBNull.Value Then
                lblShiftDesc.Text = DirectCast(sDrShiftInfo(4), DateTime).ToLongDateString & " " & ZENMERELTimeFormat.formatZENMERELTime(DirectCast(sDrShiftInfo(4), DateTime).ToShortTimeString, False)
            End If

            If sDrShiftInfo(6) IsNot DBNull.Value Then
                tbNarrative.Text = sDrShiftInfo(6)
            End If
            If sDrShiftInfo(7) IsNot DBNull.Value Then
                ViewState.Add("groupid", sDrShiftInfo(7))
            End If
            If sDrShiftInfo(8) IsNot DBNull.Value Then
                tbStartingMiles.Text = sDrShiftInfo(8)
            End If
            If sDrShiftInfo(9) IsNot DBNull.Value Then
                tbEndingMiles.Text = sDrShiftInfo(9)
            End If
            ' This value, read by name, is what stays in ViewState. The question list, the
            ' permissions and the XML snapshot all use it.
            ViewState.Add("groupid", DirectCast(sDrShiftInfo("fk_Group"), Integer))
            ' Shows the stored record date through the project's date-time formatter.
            lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(sDrShiftInfo("recorddate"), False)
            sDrShiftInfo.Close()


        Finally ' close the connection
            If sDrShiftInfo IsNot Nothing Then
                If Not sDrShiftInfo.IsClosed Then sDrShiftInfo.Close()
            End If
            If sConnection.State = ConnectionState.Open Then sConnection.Close()
        End Try

    End Sub

#End Region

#Region "Update Shift; Update data"

    ''' <summary>
    ''' Empty time pickers and blank mileage boxes leave the parameter Value unset. ADO.NET does not
    ''' send a null-valued parameter, so the procedure's default applies.
    ''' </summary>
    ''' <summary>
    ''' The toolbar's Save: a shift without an id yet is inserted, an existing one updated.
    ''' </summary>
    Private Sub ModuleToolBar1_MenuSave() Handles ModuleToolBar1.MenuSave
        ' fkShift is set by PageLoadShifts for an existing shift and by InsertShiftInfo after a
        ' first save, so a second Save on the same page updates instead of inserting again.
        If Me.ViewState("fkShift") Is Nothing Then
            InsertShiftInfo()
        Else
            UpdateShiftInfo()
        End If
    End Sub

    ''' <summary>
    ''' Inserts the shift with the session user, the ViewState group and the client's current date.
    ''' It keeps the returned id in fkShift, then replaces the answers under that id.
    ''' </summary>
    Private Sub InsertShiftInfo()

        Dim insertShiftInfoCmd As New SqlClient.SqlCommand
        Dim insertShiftInfoCon As New SqlConnection(Application("SQLConnectionString"))
        Dim params As SqlParameterCollection
        Dim recordid As Integer

        ' define the command object to execute against the SQL db

        With insertShiftInfoCmd

            .CommandText = "dbo.[UserShiftInformationInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = insertShiftInfoCon
            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlClient.SqlParameter("@ShiftEnd", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlClient.SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_group", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@StartMiles", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@EndMiles", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.DateTime, 8))

            params = .Parameters

            params(0).Value = Session("userguid")
            If tmShftSt.xIsEmpty Then
            Else
                params(1).Value = tmShftSt.xDateTime
            End If
            If tmShftEnd.xIsEmpty Then
            Else
                params(2).Value = tmShftEnd.xDateTime
            End If
            params(3).Value = tbNarrative.Text
            params(4).Value = ViewState("groupid")
            If tbStartingMiles.Text.Length = 0 Then
            Else
                ' CInt on the text throws for non-numeric input and rounds decimals to even. For
                ' example, "12.6" gives 13 and "12.5" gives 12.
                params(5).Value = CInt(tbStartingMiles.Text)
            End If
            If tbEndingMiles.Text.Length = 0 Then
            Else
                params(6).Value = CInt(tbEndingMiles.Text)
            End If
            params(7).Value = ZENMERELGlobals.GetClientDate
        End With

        Try ' attempt to open the connection and insert the shift

            insertShiftInfoCon.Open()
            recordid = -1
            ' The first column of the first returned row is taken as the new shift id. If no row
            ' comes back, the scalar is Nothing, which converts to 0.
            recordid = insertShiftInfoCmd.ExecuteScalar
            ' Must be stored before clearshiftanswers and saveShiftanswers run, since both read
            ' fkShift from ViewState.
            ViewState.Add("fkShift", recordid)

            insertShiftInfoCon.Close()
        Finally ' close the connection

            If insertShiftInfoCon.State = ConnectionState.Open Then insertShiftInfoCon.Close()

        End Try

        ' Finally update shift answers
        clearshiftanswers()
        saveShiftanswers()

    End Sub

    ''' <summary>
    ''' Walks _ds rows and DataList items by the same index. For each row it reads the control that
    ''' ItemCreated placed at Controls(3).Controls(0) and turns it into a string answer by question
    ''' type. One command is reused, with only the question and answer parameters changing per row.
    ''' </summary>
    Private Sub saveShiftanswers()
        Dim answer As String, questiontype As Integer, QuestionId As Integer


        ' Question answers
        Dim saveShiftanswersCmd As New SqlClient.SqlCommand
        Dim saveShiftanswersCon As New SqlConnection(Application("SQLConnectionString"))
        Dim params As SqlParameterCollection
        With saveShiftanswersCmd

            .CommandText = "dbo.[ShiftQuestionsAndAnswersInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = saveShiftanswersCon

            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_Question", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@Answer", SqlDbType.VarChar, 100))

            params = .Parameters

            params(0).Value = Session("userguid")
            params(1).Value = ViewState("fkShift")

        End With

        Dim i As Integer
        Try ' attempt to open the connection, save the answers, close the connection

            saveShiftanswersCon.Open()

            For i = 0 To _ds.Tables(0).Rows.Count - 1 ' Rows
                QuestionId = CInt(_ds.Tables(0).Rows(i).Item(0))
                questiontype = CInt(_ds.Tables(0).Rows(i).Item(1))
                answer = String.Empty
                Select Case questiontype 'Get the answer based on type
                    ' A checkbox always yields "Yes" or "No", so checkbox questions are always
                    ' saved.
                    Case 100
                        Dim x As CheckBox
                        Dim answertf As String
                        x = DirectCast(dlQuestions.Items(i).Controls(3).Controls(0), JalteNor.ZENMERELCheckbox)
                        If x.Checked Then
                            answertf = "Yes"
                        Else
                            answertf = "No"
                        End If
                        answer = answertf
                    Case 101
                        Dim x As JalteNor.ZENMERELTextBox
                        x = DirectCast(dlQuestions.Items(i).Controls(3).Controls(0), JalteNor.ZENMERELTextBox)
                        If x.Text.Length > 0 Then
                            answer = x.Text
                        End If
                    Case 102
                        Dim x As JalteNor.ZENMERELDropDown
                        x = DirectCast(dlQuestions.Items(i).Controls(3).Controls(0), JalteNor.ZENMERELDropDown)
                        ' A selected value of -1 is treated as no choice and saves nothing.
                        If x.SelectedValue <> -1 Then
                            answer = x.SelectedValue.ToString
                        End If
                    Case 103
                        Dim x As JalteNor.ZENMERELTextBox
                        x = DirectCast(dlQuestions.Items(i).Controls(3).Controls(0), JalteNor.ZENMERELTextBox)
                        If x.Text.Length > 0 Then
                            answer = x.Text
                        End If
                    Case 104, 105
                        Dim x As JalteNor.ZENMERELDateTimePicker
                        x = DirectCast(dlQuestions.Items(i).Controls(3).Controls(0), JalteNor.ZENMERELDateTimePicker)
                        ' #12:00:00 AM# is the default Date value, midnight on 1 January of year
                        ' 1. A picker holding that value saves nothing.
                        If x.DateTimeValue <> #12:00:00 AM# Then
                            answer = x.DateTimeValue.ToString
                        End If
                End Select
                ' Rows with an empty answer, and rows of any type not listed above, are skipped,
                ' so no insert is made for them.
                If answer <> String.Empty Then
                    With params
                        .Item(2).Value = QuestionId
                        .Item(3).Value = answer
                    End With
                    saveShiftanswersCmd.ExecuteNonQuery()

                End If
            Next i
            saveShiftanswersCon.Close()
        Finally ' close the connection

            If saveShiftanswersCon.State = ConnectionState.Open Then saveShiftanswersCon.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Runs the clear procedure for the session user and ViewState("fkShift"). Both save paths call
    ''' it just before saveShiftanswers.
    ''' </summary>
    Private Sub clearshiftanswers()

        Dim clearShiftanswersCmd As New SqlClient.SqlCommand
        Dim clearShiftanswersCon As New SqlConnection(Application("SQLConnectionString"))
        Dim params As SqlParameterCollection
        With clearShiftanswersCmd
            .CommandText = "dbo.[ShiftQuestionsAndAnswersClear]"
            .CommandType = CommandType.StoredProcedure
            .Connection = clearShiftanswersCon

            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))

            params = .Parameters

            params(0).Value = Session("userguid")
            params(1).Value = ViewState("fkShift")
        End With


        Try ' attempt to open the connection, clear the answers, close the connection

            clearShiftanswersCon.Open()
            clearShiftanswersCmd.ExecuteNonQuery()
            clearShiftanswersCon.Close()

        Finally ' close the connection

            If clearShiftanswersCon.State = ConnectionState.Open Then clearShiftanswersCon.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Updates the shift identified by ViewState("fkShift"). Unlike the insert, it sends no user,
    ''' group or record date.
    ''' </summary>
    Private Sub UpdateShiftInfo()

        Dim updateShiftInfoCmd As New SqlClient.SqlCommand
        Dim updateShiftInfoCon As New SqlConnection(Application("SQLConnectionString"))
        Dim params As SqlParameterCollection
        ' define the command object to execute against the SQL db

        With updateShiftInfoCmd

            .CommandText = "dbo.[UserShiftInformationUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = updateShiftInfoCon

            .Parameters.Add(New SqlClient.SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlClient.SqlParameter("@ShiftEnd", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlClient.SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
            .Parameters.Add(New SqlClient.SqlParameter("@StartMiles", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@EndMiles", SqlDbType.Int, 4))
            params = .Parameters
            params(0).Value = ViewState("fkShift")

            If tmShftSt.xIsEmpty Then
            Else
                params(1).Value = tmShftSt.xDateTime
            End If
            If tmShftEnd.xIsEmpty Then
            Else
                params(2).Value = tmShftEnd.xDateTime
            End If
            params(3).Value = tbNarrative.Text
            If tbStartingMiles.Text.Length = 0 Then
            Else
                params(4).Value = CInt(tbStartingMiles.Text)
            End If
            If tbEndingMiles.Text.Length = 0 Then
            Else
                params(5).Value = CInt(tbEndingMiles.Text)
            End If
        End With

        Try ' attempt to open the connection and update the shift

            updateShiftInfoCon.Open()
            updateShiftInfoCmd.ExecuteNonQuery()
            updateShiftInfoCon.Close()

        Finally ' close the connection

            If updateShiftInfoCon.State = ConnectionState.Open Then updateShiftInfoCon.Close()

        End Try
        ' Finally update shift answers
        clearshiftanswers()
        saveShiftanswers()

    End Sub

#End Region

    ''' <summary>
    ''' Builds the question table from UserShiftQuestionList for the user, group and optional shift.
    ''' It shows or hides the extra-info label from the row count and saves the table into
    ''' ViewState. It is called only on the first request, so the question set stays fixed across
    ''' postbacks.
    ''' </summary>
    Private Sub initializedataset()

        _ds = New DataSet
        Dim dataRdr As SqlDataReader
        Dim _dt As DataTable = New DataTable()

        _dt.Columns.Add(New DataColumn("pkQuestion", GetType(Integer)))
        _dt.Columns.Add(New DataColumn("QuestionType", GetType(Integer)))
        _dt.Columns.Add(New DataColumn("Question", GetType(String)))
        _dt.Columns.Add(New DataColumn("IsRequired", GetType(Boolean)))
        _dt.Columns.Add(New DataColumn("Answer", GetType(String)))


        Dim sConnection As New SqlConnection(Application("SQLConnectionString"))
        Dim sCmd = New SqlClient.SqlCommand

        With sCmd
            .CommandText = "dbo.[UserShiftQuestionList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = sConnection

            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = ViewState("groupid")
            ' For a new shift the shift-id parameter keeps no value, so the procedure is called
            ' without it.
            If ViewState("fkShift") IsNot Nothing Then
                .Parameters(2).Value = ViewState("fkShift")
            End If
        End With

        Try
            sConnection.Open()

            dataRdr = sCmd.ExecuteReader(CommandBehavior.CloseConnection)
            While dataRdr.Read
                Dim dataRow As DataRow
                dataRow = _dt.NewRow
                ' Columns are copied by position, so the procedure's column order must match the
                ' five columns declared above.
                dataRow.Item(0) = dataRdr(0)
                dataRow.Item(1) = dataRdr(1)
                dataRow.Item(2) = dataRdr(2)
                dataRow.Item(3) = dataRdr(3)
                dataRow.Item(4) = dataRdr(4)
                _dt.Rows.Add(dataRow)
            End While
            dataRdr.Close()
        Finally
            If Not dataRdr Is Nothing Then
                If Not dataRdr.IsClosed Then
                    dataRdr.Close()
                End If
            End If
            If sConnection.State = ConnectionState.Open Then
                sConnection.Close()
            End If
        End Try
        _dt.AcceptChanges()
        _ds.Tables.Add(_dt)

        ' The "additional info" label appears only when the group has at least one question.
        If _dt.Rows.Count = 0 Then
            lblAdditionalInfo.Visible = False
        Else
            lblAdditionalInfo.Visible = True
        End If

        ' Without this, ItemCreated on postback would have no table from which to rebuild the
        ' question controls.
        SmartSerialize()

    End Sub

    Private Sub binddatasettodatalist()

        ' DataBind raises ItemCreated and then ItemDataBound for each row, which create the inputs
        ' and set the question text.
        dlQuestions.DataSource = _ds.Tables(0)
        dlQuestions.DataBind()
    End Sub


    Private Sub dlQuestions_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlQuestions.ItemDataBound

        ' Only data rows carry a DataItem; header, footer and separator items are skipped.
        If e.Item.ItemType = ListItemType.AlternatingItem OrElse e.Item.ItemType = ListItemType.Item Then
            Dim datalistdiv As HtmlGenericControl
            datalistdiv = e.Item.Controls(1)
            ' Controls(1) of the item template must be an HtmlGenericControl; it gets the Question
            ' column as plain text.
            datalistdiv.InnerText = DirectCast(e.Item.DataItem, System.Data.DataRowView)(2) ' control for desc
        End If

    End Sub

    ''' <summary>
    ''' Runs both during DataBind and when the DataList recreates its items from view state on
    ''' postback. Each data item gets one input added to the PlaceHolder at Controls(3), chosen by
    ''' QuestionType: 101 and 103 a textbox (103 with the e-mail pattern), 100 a checkbox, 102 a
    ''' dropdown, 104 a date-time picker and 105 a date-only picker. Other types add nothing.
    ''' </summary>
    Private Sub dlQuestions_ItemCreated(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlQuestions.ItemCreated
        If e.Item.ItemType = ListItemType.Item OrElse e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim questiontype As Object
            ' During postback item recreation this can run before Page_Load, so the table is
            ' restored on demand.
            If _ds Is Nothing Then SmartDeSerialize()
            ' ItemIndex is the row index, relying on the DataList and table having the same order.
            questiontype = _ds.Tables(0).Rows(e.Item.ItemIndex).Item(1)
            If questiontype = 101 OrElse questiontype = 103 Then
                Dim _tb As New JalteNor.ZENMERELTextBox
                _tb.Visible = True
                _tb.Width = New Unit(200)
                _tb.Attributes.Add("runat", "server")
                If _ds.Tables(0).Rows(e.Item.ItemIndex).Item(1) = 103 Then
                    _tb.RegExPredefined = JalteNor.ZENMERELTextBox.PredefinedRegEx.Emails
                    _tb.IsRegexChecked = True
                End If

                ' IsRequired is compared to 0 under Option Strict Off: False equals 0 and leaves
                ' the field optional, while True makes it required.
                If _ds.Tables(0).Rows(e.Item.ItemIndex).Item(3) = 0 Then
                Else
                    _tb.IsRequired = True
                End If
                If _ds.Tables(0).Rows(e.Item.ItemIndex).Item(4) IsNot DBNull.Value Then
                    ' The stored answer is the initial text. On postback the posted value then
                    ' replaces it.
                    _tb.Text = _ds.Tables(0).Rows(e.Item.ItemIndex).Item(4)
                End If
                CType(e.Item.Controls(3), PlaceHolder).Controls.Add(_tb)
            ElseIf questiontype = 100 Then
                Dim _cb As New JalteNor.ZENMERELCheckbox
                _cb.Visible = True
                _cb.Width = New Unit(200)
                _cb.Attributes.Add("runat", "server")
                ' String.Equals(Object) is false for DBNull, so an unanswered checkbox starts
                ' unchecked.
                If "Yes".Equals(_ds.Tables(0).Rows(e.Item.ItemIndex).Item(4)) Then
                    _cb.Checked = True
                Else
                    _cb.Checked = False
                End If
                CType(e.Item.Controls(3), PlaceHolder).Controls.Add(_cb)
            ElseIf questiontype = 102 Then
                Dim _cd As New JalteNor.ZENMERELDropDown
                _cd.Visible = True
                ' The dropdown's choices come from a QuestionAnswerList call for this question's
                ' id.
                _cd.TableName = "SQL: exec QuestionAnswerList " + _ds.Tables(0).Rows(e.Item.ItemIndex).Item(0).ToString
                _cd.Width = New Unit(200)
                _cd.ToolTip = "Select One Choice"
                If _ds.Tables(0).Rows(e.Item.ItemIndex).Item(3) = 0 Then
                Else
                    _cd.IsRequired = True
                End If
                If _ds.Tables(0).Rows(e.Item.ItemIndex).Item(4) IsNot DBNull.Value Then
                    ' The stored answer for a dropdown is the SelectedValue string written by
                    ' saveShiftanswers, parsed back to an integer.
                    _cd.SelectedValue = Integer.Parse(_ds.Tables(0).Rows(e.Item.ItemIndex).Item(4))
                End If


                CType(e.Item.Controls(3), PlaceHolder).Controls.Add(_cd)
            ElseIf questiontype = 104 Then
                Dim _dt As New JalteNor.ZENMERELDateTimePicker
                _dt.Visible = True
                _dt.Width = New Unit(200)
                _dt.Attributes.Add("runat", "server")
                If _ds.Tables(0).Rows(e.Item.ItemIndex).Item(4) IsNot DBNull.Value Then
                    ' The stored text comes from DateTimeValue.ToString in saveShiftanswers, and
                    ' both it and Date.Parse use the current culture.
                    _dt.DateTimeValue = Date.Parse(_ds.Tables(0).Rows(e.Item.ItemIndex).Item(4))
                End If
                CType(e.Item.Controls(3), PlaceHolder).Controls.Add(_dt)
            ElseIf questiontype = 105 Then
                Dim _dt As New JalteNor.ZENMERELDateTimePicker
                _dt.Visible = True
                _dt.DateOnly = True
                _dt.Width = New Unit(200)
                _dt.Attributes.Add("runat", "server")
                If _ds.Tables(0).Rows(e.Item.ItemIndex).Item(4) IsNot DBNull.Value Then
                    _dt.DateTimeValue = Date.Parse(_ds.Tables(0).Rows(e.Item.ItemIndex).Item(4))
                End If
                CType(e.Item.Controls(3), PlaceHolder).Controls.Add(_dt)

            End If
        End If


    End Sub

    'serializes the DataSet into a STRING to POST/GET back from clien to server.
    Sub SmartSerialize()
        ' WriteSchema keeps the column types. Without it, reading back would give string columns,
        ' and the numeric type and IsRequired comparisons in ItemCreated would compare text.
        Dim SW As System.IO.StringWriter = New System.IO.StringWriter
        _ds.WriteXml(SW, XmlWriteMode.WriteSchema)
        Me.ViewState.Add("mydata", SW.ToString)
        SW.Close()
    End Sub

    'deserializes and returns a DataSet object from a string.
    Sub SmartDeSerialize()
        ' Reads the XML that SmartSerialize stored under "mydata" into a new DataSet, restoring
        ' the column types through ReadSchema.
        Dim SR As New System.IO.StringReader(CStr(Me.ViewState("mydata")))
        _ds = New DataSet
        _ds.ReadXml(SR, XmlReadMode.ReadSchema)
        SR.Close()
    End Sub

    Private Sub MakeInitialXML()

        ' Builds the skeleton with an id of -1, group attributes, the recorder and empty shift
        ' fields. The group name has "&" escaped so that LoadXml in the next method can parse it.
        hdnXML.Value = "<ModuleMainInfo Id=""-1""  GroupId=""" & ViewState("groupid").ToString & """ GroupName=""" & ZENMERELGlobals.GetGroupName(Convert.ToInt32(ViewState("groupid"))).Replace("&", "&amp;") & """ ModuleType=""Shift Information Single"" ModuleId=""101""  RecordDate= """ & lblRecordDate.Text & """ IsNew= ""True"" Recorder=""" _
            & Session("userfirstName") & Session("userlastName") & """ RecorderId=""" _
            & Session("userguid") & """ IsDeleted=""False"" ClientRecordDate="""">" _
            & vbTab + "<ShiftInformationSingle>" _
            & vbTab + vbTab + "<ShiftStart><Date></Date><Time></Time></ShiftStart>" _
            & "      <ShiftEnd><Date></Date><Time></Time></ShiftEnd>" _
            & vbTab + vbTab + "<Narrative></Narrative>" _
            & vbTab + vbTab + "<StartingMiles></StartingMiles>" _
            & vbTab + vbTab + "<EndingMiles></EndingMiles>" _
            & vbTab + vbTab + "<AdditionalInfo></AdditionalInfo>" _
            & vbTab + "</ShiftInformationSingle>" _
            & "  </ModuleMainInfo>"

        ' Fills the AdditionalInfo element from the current question table and the DataList
        ' controls.
        AddAdditionalInformationsXml(_ds.Tables(0))
    End Sub

    ''' <summary>
    ''' Parses the hidden field, empties AdditionalInfo and appends one "control" element per row.
    ''' Each element carries QuestionId, Name, Type, the input's ClientID and a Value derived as in
    ''' saveShiftanswers. A checked checkbox gives Value "Yes". A row of an unlisted type gets no Id
    ''' and an empty Value.
    ''' </summary>
    Private Sub AddAdditionalInformationsXml(ByVal dt As DataTable)


        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(hdnXML.Value)
        Dim docElement As System.Xml.XmlElement
        docElement = doc.DocumentElement

        Dim myNodes As System.Xml.XmlElement = docElement.SelectSingleNode("ShiftInformationSingle/AdditionalInfo")
        ' Emptying first means repeated calls replace the entries rather than appending
        ' duplicates.
        myNodes.RemoveAll()

        Dim x As System.Xml.XmlElement
        Dim j As Integer
        Dim questionId As Integer
        Dim questionType As Integer
        For j = 0 To dt.Rows.Count - 1  'loop through each question row
            x = doc.CreateElement("control")

            questionId = dt.Rows(j).Item(0)
            questionType = dt.Rows(j).Item(1)
            x.SetAttribute("QuestionId", questionId.ToString)
            ' Name comes from _ds at the same index; MakeInitialXML passes that same table as dt.
            x.SetAttribute("Name", _ds.Tables(0).Rows(j).Item(2))
            x.SetAttribute("Type", CStr(questionType))

            Dim answer As String = String.Empty
            Select Case questionType 'Get the answer based on type
                Case 100
                    x.SetAttribute("Id", DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELCheckbox).ClientID)
                    Dim bx As CheckBox = DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELCheckbox)
                    If bx.Checked = True Then
                        answer = "Yes"
                    Else
                        answer = "No"
                    End If
                Case 101
                    x.SetAttribute("Id", DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELTextBox).ClientID)

                    Dim bx As JalteNor.ZENMERELTextBox = DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELTextBox)

                    If bx.Text.Length > 0 Then
                        answer = bx.Text
                    End If
                Case 102
                    x.SetAttribute("Id", DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELDropDown).ClientID)

                    Dim bx As JalteNor.ZENMERELDropDown = DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELDropDown)
                    If bx.SelectedValue <> -1 Then
                        answer = bx.SelectedValue.ToString
                    End If
                Case 103
                    x.SetAttribute("Id", DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELTextBox).ClientID)
                    Dim bx As JalteNor.ZENMERELTextBox = DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELTextBox)
                    If bx.Text.Length > 0 Then
                        answer = bx.Text
                    End If
                Case 104, 105
                    x.SetAttribute("Id", DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELDateTimePicker).ClientID)
                    Dim bx As JalteNor.ZENMERELDateTimePicker = DirectCast(dlQuestions.Items(j).Controls(3).Controls(0), JalteNor.ZENMERELDateTimePicker)
                    If bx.DateTimeValue <> #12:00:00 AM# Then
                        answer = bx.DateTimeValue.ToString
                    End If
            End Select
            x.SetAttribute("Value", answer)
            myNodes.AppendChild(x)
        Next j
        ' The updated document element is written back to the hidden field as a string.
        hdnXML.Value = docElement.OuterXml
    End Sub


End Class
