' Runs the offline activity report page, a report of type 104, which creates, shows and saves one
' report row through stored procedures. A first request without a reportid inserts a new report,
' fetches its tracking number and stamps its record date. It then redirects back to itself with
' the new id in the query string. A request with a reportid loads that row's columns into the
' controls and into the master page's report number, status and recorder. The report id is shared
' between methods through ViewState, and the master page's save events all end in a single update
' that writes the controls back.
Imports System.Data.SqlClient
Imports System.Web.UI

Public Class ActivityReportMainOffline
    Inherits System.Web.UI.Page
    Dim _refNumberEditable As Boolean

    ''' <summary>
    ''' Master page typed once per request so its save events can be handled here and its report
    ''' properties set by the load and create methods.
    ''' </summary>
    Private WithEvents MPR As MasterPageReportOffline

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before anything touches MPR below, because the field is Nothing until the
        ' Master is cast.
        MPR = CType(Master, MasterPageReportOffline)
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        ' Location picker settings are applied on every request, postbacks included, before the
        ' report data is loaded into the controls.
        Location1.groupId = Request.Params("groupid")
        Location1.PopUpTitle = "Select Location"
        Location1.Title = "Type Abbreviation or Description for Location"
        Location1.XMLFile = "LocationXml.xml"
        MPR.PageUrl = "/Reporting/ActivityReportMain.aspx"
        Location1.Table = "LOCATION"

        If Not IsPostBack Then
            ' A missing reportid makes Params return Nothing, which VB compares as equal to
            ' String.Empty, so both an absent and an empty id take the create path.
            If Request.Params("reportid") = String.Empty Then
                Me.ViewState.Add("groupid", Request.Params("groupid"))
                ' CreateActivityReport stores the new GUID in ViewState("reportid"), and the
                ' redirect below reads it from there.
                CreateActivityReport()
                Dim conn As New SqlClient.SqlConnection(Application("SQLConnectionString"))
                _refNumberEditable = ZenmerelReportData.GetReportReferenceEditStatus(Request.Params("groupid"), conn, 0)
                ' Response.Redirect with one argument ends the response, so for a new report
                ' MakeInitialXML and the calls after it run only on the redirected request. The
                ' reportid, reporttype and groupid in the URL are what that request's Else branch
                ' reads.
                Response.Redirect("ActivityReportMainOffline.aspx?reportid=" & Me.ViewState("reportid").ToString() & "&reporttype=" & "104" & "&groupid=" & Request.Params("groupid"))
            Else
                ' New Guid throws a FormatException if the reportid is not a valid GUID string.
                Me.ViewState.Add("reportid", New Guid(Request.Params("reportid")))
                Me.ViewState.Add("groupid", Request.Params("groupid"))
                LoadExistingActivityReport()
            End If
        End If

        ' Runs on every request, including postbacks and loads of existing reports, so the hidden
        ' XML is rebuilt each time with the same blank values.
        MakeInitialXML()
        HideShowReportAddress()
        MPR.GetScreenPermission()

    End Sub
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        If Not IsPostBack Then
            ' The disposition list is bound by a stored procedure call that takes the fixed report
            ' type 104.
            ddDisposition.TableName = "SQL:Exec dispositionlist " & "104"
            ClientScript.RegisterStartupScript(GetType(String), "Startup", "<script Language='javascript'>setfocus('dtActivityReportTime:DateBox');</script>")

            If Request.Params("refreshp") IsNot Nothing Then
                ' The refreshp flag is case-insensitive, so both "y" and "Y" register the
                ' parent-refresh script, and the IsStartupScriptRegistered check keeps it from
                ' being added twice.
                If Request.Params("refreshp").ToString.ToUpper = "Y" Then
                    If Not ClientScript.IsStartupScriptRegistered("refresh") Then
                        ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>onLoad=refreshchildparent();</script>")
                    End If
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Runs after PreRender, so the toolbar button at index 2 is hidden after any other visibility
    ''' settings made earlier in the page cycle.
    ''' </summary>
    Private Sub Page_PreRenderComplete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
        'remove the save and save changes button
        'and dividers
        MPR.ReportToolBar.ButtonVisibility(2, False)
    End Sub

    Private Sub HideShowReportAddress()
        ' Page.Controls(0) is the master page's root, so the search goes through the content
        ' placeholder; if either control is absent, nothing changes.
        Dim addressTable As HtmlControls.HtmlTable = CType(Page.Controls(0).FindControl("ContentPlaceHolder1").FindControl("AddressTable"), HtmlControls.HtmlTable)
        If Not addressTable Is Nothing Then

            ' The setting is upper-cased, so "true" and "True" both match. Any value other than
            ' TRUE or FALSE leaves every row as the markup set it.
            Dim valid As String = UCase(ZENMERELGlobals.LoadSystemSetting("EnableReportAddress", True, Nothing))
            If valid = "TRUE" Then
                ' The TRUE branch shows the table and rows H1 to H4 but does not touch AH1 to AH5.
                addressTable.Visible = True
                addressTable.FindControl("H1").Visible = True
                addressTable.FindControl("H2").Visible = True
                addressTable.FindControl("H3").Visible = True
                addressTable.FindControl("H4").Visible = True
            ElseIf valid = "FALSE" Then
                ' The FALSE branch hides the rows but leaves the table's own Visible value alone.
                addressTable.FindControl("H1").Visible = False
                addressTable.FindControl("H2").Visible = False
                addressTable.FindControl("H3").Visible = False
                addressTable.FindControl("H4").Visible = False
                addressTable.FindControl("AH1").Visible = False
                addressTable.FindControl("AH2").Visible = False
                addressTable.FindControl("AH3").Visible = False
                addressTable.FindControl("AH4").Visible = False
                addressTable.FindControl("AH5").Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets one read-only flag on the master's report menu and on every editable field of this
    ''' page.
    ''' </summary>
    Private Sub ControlsReadOnly(ByVal IsreadOnly As Boolean)
        ' This local variable hides the MPR field for the rest of the method, but it points at the
        ' same master page.
        Dim MPR As MasterPageReportOffline = CType(Master, MasterPageReportOffline)
        MPR.ReportMenu.IsReadOnly = IsreadOnly


        tbAptSte.IsReadOnly = IsreadOnly

        ' Both branches amount to tbCaseNumber.IsReadOnly = IsreadOnly.
        If IsreadOnly = False Then
            tbCaseNumber.IsReadOnly = False
        Else
            tbCaseNumber.IsReadOnly = True
        End If

        tbStreetName.IsReadOnly = IsreadOnly
        tbStreetNumber.IsReadOnly = IsreadOnly
        ddActivityType.IsReadOnly = IsreadOnly
        ddStreetDirection.IsReadOnly = IsreadOnly
        ddStreetType.IsReadOnly = IsreadOnly
        Location1.IsReadOnly = IsreadOnly
        ddDisposition.IsReadOnly = IsreadOnly
        timeReport.IsReadOnly = IsreadOnly
        dateReport.IsReadOnly = IsreadOnly

    End Sub
    Private Sub ReportSave()
        UpdateActivityReport()
    End Sub
    ''' <summary>
    ''' Reads a single row from ActivityReportGet and maps its columns to controls by position. Any
    ''' change to the procedure's column order must be matched here.
    ''' </summary>
    Private Sub LoadExistingActivityReport()
        Dim conn As New SqlConnection(Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[ActivityReportGet]"
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Connection = conn

        cmd.Parameters.Add(New SqlParameter("@fk_User", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Report", Data.SqlDbType.UniqueIdentifier, 16))
        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(Me.ViewState("reportid").ToString())
        End With

        Dim reader As SqlDataReader = Nothing
        Try
            conn.Open()
            ' With CloseConnection, closing the reader also closes the connection, and the Finally
            ' block only closes what is still open.
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            reader.Read()

            '0 pk
            '1 fk_user
            '2 activitytime
            If Not reader.Item(2) Is DBNull.Value Then
                timeReport.xDateTime = CType(reader.Item(2), Date)
            End If

            '3 fk_location
            If Not reader.Item(3) Is DBNull.Value Then
                Location1.SelectedValue = reader.Item(3)
            End If

            '4 streetnumber
            If Not reader.Item(4) Is DBNull.Value Then
                tbStreetNumber.Text = CType(reader.Item(4), String)
            End If

            '5 fk_direction
            If Not reader.Item(5) Is DBNull.Value Then
                ddStreetDirection.SelectedValue = reader.Item(5)
            End If

            '6 street
            If Not reader.Item(6) Is DBNull.Value Then
                tbStreetName.Text = CType(reader.Item(6), String)
            End If

            '7 fk_streettype
            If Not reader.Item(7) Is DBNull.Value Then
                ddStreetType.SelectedValue = CType(reader.Item(7), Integer)
            End If

            '8 apartment
            If Not reader.Item(8) Is DBNull.Value Then
                tbAptSte.Text = CType(reader.Item(8), String)
            End If

            '9 fk_disposition
            If Not reader.Item(9) Is DBNull.Value Then
                ddDisposition.SelectedValue = reader.Item(9)
            End If

            '10 fk_status
            CType(Master, MasterPageReportOffline).ReportStatus = reader.Item(10)

            '11 fk_recorder
            If Not reader.Item(11) Is DBNull.Value Then
                CType(Master, MasterPageReportOffline).ReportRecorder = CType(reader.Item(11), String)
            End If

            '12 referencenumber
            If Not reader.Item(12) Is DBNull.Value Then
                tbCaseNumber.Text = CType(reader.Item(12), String)
            End If

            '13 fk_ActivityType
            If Not reader.Item(13) Is DBNull.Value Then
                ddActivityType.SelectedValue = CType(reader.Item(13), Integer)
            End If

            '14 reportnumber
            If Not reader.Item(14) Is DBNull.Value Then
                ' When the row has no report number, the reference number in column 12 is shown in
                ' its place.
                CType(Master, MasterPageReportOffline).ReportNumber = CType(reader.Item(14), String)
            Else
                CType(Master, MasterPageReportOffline).ReportNumber = CType(reader.Item(12), String)
            End If

            reader.Close()

        Finally
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a new report row for the current user and the groupid from the query, then reads
    ''' back its tracking number on the same open connection.
    ''' </summary>
    Private Sub CreateActivityReport()
        Dim cmd As New SqlClient.SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))
        cmd.CommandText = "dbo.[ReportNew]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = conn
        cmd.Parameters.Add(New SqlParameter("@fk_user", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Report", Data.SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@fk_ReportType", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@ReferenceNumber", Data.SqlDbType.VarChar, 50))
        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            ' The GUID is generated here rather than by the database and stored in ViewState
            ' before the insert runs, so the tracking lookup, the record date update and the
            ' redirect all use the same id.
            .Item(1).Value = System.Guid.NewGuid
            Me.ViewState.Add("reportid", cmd.Parameters.Item(1).Value)
            .Item(2).Value = 104
            .Item(3).Value = Request.Params("groupid")
            'Setting the .Item(4).value - Reference # with case #tb
            Dim RefNumber As String = ""
            .Item(4).Value = RefNumber
            tbCaseNumber.Text = RefNumber
        End With
        'added tracking
        Try
            conn.Open()
            cmd.ExecuteNonQuery()

            cmd.CommandText = "dbo.[ReportTrackingNumberGet]"
            ' The same command object is reused for the second procedure, so the insert's five
            ' parameters must be cleared before @fk_Report is added.
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@fk_Report", Data.SqlDbType.UniqueIdentifier, 16))
            cmd.Parameters(0).Value = Me.ViewState("reportid")
            'Set the reference bar to the auto generated tracking id
            If tbCaseNumber.Text.Length = 0 Then
                ' ExecuteScalar returns the first column of the first row from
                ' ReportTrackingNumberGet, which becomes the number shown on the master page.
                CType(Master, MasterPageReportOffline).ReportNumber = cmd.ExecuteScalar
                tbCaseNumber.Text = ""
            Else
                CType(Master, MasterPageReportOffline).ReportNumber = tbCaseNumber.Text
            End If

            CType(Master, MasterPageReportOffline).ReportId = Me.ViewState("reportid").ToString
            conn.Close()
        Finally
            'Conversion to SQLAzure. Do not call Close() when using CommandBehaviour.CloseConnection.
            'Sql Azure closes all connected connections automatically before committing to the database
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

        ' The recorder name is built from session values; String.Concat treats a missing name as
        ' empty, so the result is at least a single space.
        CType(Master, MasterPageReportOffline).ReportRecorder = String.Concat(Session("UserFirstName"), " ", Session("UserLastName"))
        ' Must follow the insert, because it updates the row whose id is now in ViewState.
        UpdateReportDateTime()
    End Sub
    ''' <summary>
    ''' Writes the report's record date as the server's current time shifted by the client's offset
    ''' in seconds.
    ''' </summary>
    Public Sub UpdateReportDateTime()
        Dim cmd As New SqlClient.SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))
        cmd.CommandText = "dbo.[ReportRecordDateUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = conn
        cmd.Parameters.Add(New SqlParameter("@pk_Report", Data.SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@RecordDate", Data.SqlDbType.SmallDateTime, 4))
        With cmd.Parameters
            .Item(0).Value = New Guid(Me.ViewState("reportid").ToString())
            'offset from client
            .Item(1).Value = Date.Now.AddSeconds(CType(Session("clientoffsetseconds"), Double))
        End With
        Try
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            'Conversion to SQLAzure. Do not call Close() when using CommandBehaviour.CloseConnection.
            'Sql Azure closes all connected connections automatically before committing to the database
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends every editable field plus the master's status to ActivityReportUpdate. Parameters are
    ''' filled by their index in the Add order above, so the two lists must stay aligned.
    ''' </summary>
    Private Sub UpdateActivityReport()
        Dim cmd As New SqlClient.SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))
        cmd.CommandText = "dbo.[ActivityReportUpdate]"
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Connection = conn
        cmd.Parameters.Add(New SqlParameter("@fk_User", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Report", Data.SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@ActivityTime", Data.SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@fk_Status", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Location", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@StreetNumber", Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlParameter("@fk_Direction", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Street", Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@fk_StreetType", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Apartment", Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlParameter("@ReferenceNumber", Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlParameter("@fk_ActivityType", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Disposition", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@RecordDate", Data.SqlDbType.DateTime, 8))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(Me.ViewState("reportid").ToString())
            ' An empty time control falls back to the client date from the globals helper rather
            ' than leaving the parameter unset.
            If Not timeReport.xIsEmpty Then
                Dim us As New System.Globalization.CultureInfo("EN-US")
                .Item(2).Value = timeReport.xDateTime
            Else
                .Item(2).Value = ZENMERELGlobals.GetClientDate
            End If
            ' Status 100 is promoted to WorkInProgress before being sent, so saving a report moves
            ' it out of that status.
            If CType(Master, MasterPageReportOffline).ReportStatus = 100 Then
                CType(Master, MasterPageReportOffline).ReportStatus = JalteNor.ReportStatus.WorkInProgress
            End If
            ' A typed case number replaces the master's report number shown on the page. An empty
            ' box keeps the tracking number.
            If tbCaseNumber.Text.Length > 0 Then
                CType(Master, MasterPageReportOffline).ReportNumber = tbCaseNumber.Text
            End If

            .Item(3).Value = CType(Master, MasterPageReportOffline).ReportStatus
            ' A value of -1 means nothing is chosen; the parameter's Value then stays unset
            ' instead of being sent as -1. The same rule applies to direction, street type,
            ' activity type and disposition.
            If Location1.SelectedValue <> -1 Then
                .Item(4).Value = Location1.SelectedValue
            End If

            .Item(5).Value = tbStreetNumber.Text

            If ddStreetDirection.SelectedValue <> -1 Then
                .Item(6).Value = ddStreetDirection.SelectedValue
            End If

            .Item(7).Value = tbStreetName.Text

            If ddStreetType.SelectedValue <> -1 Then
                .Item(8).Value = ddStreetType.SelectedValue
            End If

            .Item(9).Value = tbAptSte.Text
            .Item(10).Value = tbCaseNumber.Text

            If ddActivityType.SelectedValue <> -1 Then
                .Item(11).Value = ddActivityType.SelectedValue
            End If
            If ddDisposition.SelectedValue <> -1 Then
                .Item(12).Value = ddDisposition.SelectedValue
            End If
            ' The only parameter set by name rather than index; it stamps the save time as the
            ' client date.
            .Item("@RecordDate").Value = ZENMERELGlobals.GetClientDate

        End With
        Try
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            'Conversion to SQLAzure. Do not call Close() when using CommandBehaviour.CloseConnection.
            'Sql Azure closes all connected connections automatically before committing to the database
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' One handler serves the master's three save events, so each of them runs the same update.
    ''' </summary>
    Private Sub MPR_NavigateSave() Handles MPR.NavigateSave, MPR.ReportSave, MPR.SideButtonSaveClick
        Me.ReportSave()
    End Sub
    ''' <summary>
    ''' Fills the hidden field with a blank report description for the client script, with a fixed
    ''' new-report flag, status 102 and empty fields.
    ''' </summary>
    Private Sub MakeInitialXML()

        Dim intReportType As String
        ' The report type comes from the query string when present, otherwise it is 104. It must
        ' be numeric, because it is converted to an integer to look up the report name.
        If Not Request.QueryString("reporttype") Is Nothing Then
            intReportType = Request.QueryString("reporttype")
        Else
            intReportType = CStr(104)
        End If
        ' The XML is built by concatenation. Only GroupName has & escaped, e.g. "A&B" becomes
        ' "A&amp;B", and the other values go in as they are. Id="-1" marks an empty choice, the
        ' same value the save code treats as nothing selected.
        hdnXML.Value = "<ReportMainInfo IsNewReport= """ & "True" & """ ReportId=""" & "" & """ GroupId=""" & Me.ViewState.Item("groupid") & """ GroupName=""" & ZENMERELGlobals.GetGroupName(Convert.ToInt32(Me.ViewState.Item("groupid"))).Replace("&", "&amp;") & """ ReportName=""" & ZENMERELGlobals.GetReportName(Convert.ToInt32(intReportType.Trim)) & """ ReportType=""" & intReportType & """ IsFinished=""" & "False" & """ " & " ReportStatus=""" & "102" & """" & " IsDeleted=""" & "False" & """" & " RecorderId=""" & Session("userguid") & """" & " > " & vbTab & "<ActivityMainInfo >" & "      <CaseNumber></CaseNumber>" & vbTab & vbTab & "<ActivityOccurred><Date></Date><Time></Time></ActivityOccurred>" & vbTab & vbTab & "<ReportDisposition  Id=""-1""></ReportDisposition>" & vbTab & vbTab & "<ActivityType Id=""-1"" ></ActivityType>" & vbTab & vbTab & "<Location Id=""-1""></Location>" & vbTab & vbTab & "<SpecificLocation>" & vbTab & vbTab & vbTab & "<StreetNumber></StreetNumber>" & vbTab & vbTab & vbTab & "<Direction Id=""-1""></Direction>" & vbTab & vbTab & vbTab & "<StreetName></StreetName>" & vbTab & vbTab & vbTab & "<StreetType Id=""-1""></StreetType>" & vbTab & vbTab & vbTab & "<Appartment></Appartment>" & vbTab & vbTab & "</SpecificLocation>" & vbTab & "</ActivityMainInfo>" & "  </ReportMainInfo>"
    End Sub
End Class
