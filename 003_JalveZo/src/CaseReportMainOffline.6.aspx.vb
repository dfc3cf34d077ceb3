Imports System
Imports System.IO
Imports System.Configuration
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.Mail
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.DirectoryServices


Imports DataDynamics.ActiveReports.Export.Pdf



Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page

#Region ""

    ' ####################################################################################################################

    Private Sub CreateNewTheftReport()

        'prevent "The parameterized query '(@fk_User int,@fk_Report uniqueidentifier' expects the parameter " - on error
        Dim tmpMoneyonPerson = Format(tbAmountMoneyonPerson.Text, "Currency")
        Dim tmpStoleM = Format(tbStolenItemsValue.Text, "Currency")


        ' Writes the theft fields of the current report through TheftInfoReportUpdate. It uses the
        ' user in Session("userguid") and the report id in ViewState("reportid"). A report id that
        ' is not a GUID throws before any SQL runs.
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        SqlCmd.CommandText = "dbo.[TheftInfoReportUpdate]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        ' The parameters are filled by position below, so this Add order and the Item indexes must
        ' change together.
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        'added 7/3/2006
        SqlCmd.Parameters.Add(New SqlParameter("@fk_ApprehendedBy", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeSubjectEnteredOffice", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeSubjectLeftOffice", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@MoneyOnPerson", SqlDbType.Money, 4))
        'end 7/3/2006
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Subject", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@PoliceCaseNumber", SqlDbType.VarChar, 30))
        SqlCmd.Parameters.Add(New SqlParameter("@StolenItemDescription", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@StolenItemValue", SqlDbType.Money, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@LocationOfConcealment", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeOfConcealment", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@LocationOfApprehension", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeOfApprehension", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@LocationFirstObserved", SqlDbType.VarChar, 100))
        SqlCmd.Parameters.Add(New SqlParameter("@TimeFirstObserved", SqlDbType.DateTime))
        SqlCmd.Parameters.Add(New SqlParameter("@IsRetailTheft", SqlDbType.Bit))

        ' A parameter whose Value is never set is not sent, so the stored procedure's default
        ' applies to every field left empty here.
        With SqlCmd.Parameters()
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)

            'begin 7/7/2006
            If ddApprehendedBy.SelectedValue <> -1 Then
                ' -1 is the no-selection entry of the list, and the parameter then stays unset.
                .Item(2).Value = ddApprehendedBy.SelectedValue
            End If

            If tmOffIn.xIsEmpty Then
            Else
                .Item(3).Value = tmOffIn.xDateTime
            End If

            If tmOffOut.xIsEmpty Then
            Else
                .Item(4).Value = tmOffOut.xDateTime
            End If

            ' Text that fails IsNumeric only sets the warning label. The save still runs with this
            ' amount left unset.
            If tbAmountMoneyonPerson.Text = "" Then

            Else
                If IsNumeric(tbAmountMoneyonPerson.Text) Then

                    .Item(5).Value = CDec(tbAmountMoneyonPerson.Text)
                    personmoneylbl.Text = ""
                Else
                    personmoneylbl.Text = "Invalid Characters"
                End If
            End If
            'end 7/7/2006

            If ddSubjectsName.SelectedValue <> -1 Then
                .Item(6).Value = ddSubjectsName.SelectedValue
            End If
            If (tbPoliceCaseNumber.Text.Length > 0) Then
                .Item(7).Value = tbPoliceCaseNumber.Text
            End If
            If (tbWhatwasStolen.Text.Length > 0) Then
                .Item(8).Value = tbWhatwasStolen.Text
            End If

            If tbStolenItemsValue.Text = "" Then

            Else
                If IsNumeric(tbStolenItemsValue.Text) Then

                    .Item(9).Value = CDec(tbStolenItemsValue.Text)
                    stolenmoneylbl.Text = ""
                Else
                    stolenmoneylbl.Text = "Invalid Characters"
                End If
            End If


            If (tbConcealment.Text.Length > 0) Then
                .Item(10).Value = tbConcealment.Text
            End If
            If tmConc.xIsEmpty Then
            Else
                .Item(11).Value = tmConc.xDateTime
            End If
            If (tbApprehension.Text.Length > 0) Then
                .Item(12).Value = tbApprehension.Text
            End If
            If tmApp.xIsEmpty Then
            Else
                .Item(13).Value = tmApp.xDateTime
            End If
            If (tbFirstObservedTime.Text.Length > 0) Then
                ' tbFirstObservedTime holds the location text, and LoadTheftReport fills it from
                ' LocationFirstObserved.
                .Item(14).Value = tbFirstObservedTime.Text
            End If
            If tmFO.xIsEmpty Then
            Else
                .Item(15).Value = tmFO.xDateTime
            End If
            ' This is always sent, so an unchecked box stores False.
            .Item(16).Value = CType(cbRetailTheft, CheckBox).Checked
        End With
        Try
            Sqlconnection1.Open()
            SqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            ' The connection is still open here only when Open or ExecuteNonQuery threw.
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ' ####################################################################################################################

    Private Sub LoadTheftReport()

        'prevent "The parameterized query '(@fk_User int,@fk_Report uniqueidentifier' expects the parameter " - on error
        Dim dbltmpApp
        Dim dbltmpStoleM

        Dim tmpMoneyonPerson = Format(tbAmountMoneyonPerson.Text, "Currency")
        Dim tmpStoleM = Format(tbStolenItemsValue.Text, "Currency")

        Dim SqlRecordset As SqlDataReader
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        ' Fills the theft controls from TheftInfoReportGet. Only the first row is read, and with
        ' no row every control keeps its current value.
        SqlCmd.CommandText = "dbo.[TheftInfoReportGet]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SqlCmd.Parameters()(0).Value = Session("userguid")
        SqlCmd.Parameters()(1).Value = New Guid(ViewState("reportid").ToString)

        Try
            Sqlconnection1.Open()
            SqlRecordset = SqlCmd.ExecuteReader()
            If SqlRecordset.Read() Then
                ' dbltmpApp holds the stolen item value and dbltmpStoleM the money on person. Each
                ' is formatted into its matching box below.
                dbltmpApp = SqlRecordset("StolenItemValue")
                dbltmpStoleM = SqlRecordset("MoneyOnPerson")

                ddApprehendedBy.SelectedValue = SqlRecordset("fk_ApprehendedBy")
                If SqlRecordset("TimeSubjectEnteredOffice") Is System.DBNull.Value Then

                Else
                    tmOffIn.xDateTime = SqlRecordset("TimeSubjectEnteredOffice")
                End If
                If SqlRecordset("TimeSubjectLeftOffice") Is System.DBNull.Value Then

                Else
                    tmOffOut.xDateTime = SqlRecordset("TimeSubjectLeftOffice")
                End If
                If SqlRecordset("MoneyOnPerson") Is System.DBNull.Value Then
                    tbAmountMoneyonPerson.Text = ""
                Else
                    ' Currency format follows the server culture, e.g. 1234.5 shows as $1,234.50
                    ' under en-US.
                    tbAmountMoneyonPerson.Text = Format(dbltmpStoleM, "Currency")
                End If

                ddSubjectsName.SelectedValue = SqlRecordset("fk_Subject")
                ' These text columns are assigned without a DBNull check, so each must come back
                ' non-NULL or the assignment throws InvalidCastException.
                tbPoliceCaseNumber.Text = SqlRecordset("PoliceCaseNumber")
                tbWhatwasStolen.Text = SqlRecordset("StolenItemDescription")

                If SqlRecordset("StolenItemValue") Is System.DBNull.Value Then
                    tbStolenItemsValue.Text = ""
                Else
                    tbStolenItemsValue.Text = Format(dbltmpApp, "Currency")
                End If
                tbConcealment.Text = SqlRecordset("LocationOfConcealment")
                If SqlRecordset("TimeOfConcealment") Is System.DBNull.Value Then
                Else
                    tmConc.xDateTime = SqlRecordset("TimeOfConcealment")
                End If

                If SqlRecordset("TimeOfApprehension") Is System.DBNull.Value Then
                Else
                    tmApp.xDateTime = SqlRecordset("TimeOfApprehension")
                End If

                If SqlRecordset("TimeFirstObserved") Is System.DBNull.Value Then
                Else
                    tmFO.xDateTime = SqlRecordset("TimeFirstObserved")
                End If

                tbApprehension.Text = SqlRecordset("LocationOfApprehension")
                tbFirstObservedTime.Text = SqlRecordset("LocationFirstObserved")
                If SqlRecordset("IsRetailTheft") Is System.DBNull.Value Then
                Else
                    CType(cbRetailTheft, CheckBox).Checked = SqlRecordset("IsRetailTheft")
                End If
                If CType(cbRetailTheft, CheckBox).Checked = True Then
                End If
            End If
            SqlRecordset.Close()

        Finally
            ' The reader is still open here only if something above threw. It is closed before the
            ' connection.
            If Not SqlRecordset Is Nothing Then
                If Not SqlRecordset.IsClosed Then SqlRecordset.Close()
            End If
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ' ####################################################################################################################

    Private Sub InsertHateCrime()
        ' Adds the hate-crime type chosen in ddHateCrimeIncidents to the current report.
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        SqlCmd.CommandText = "dbo.[ReportHateCrimeInsert]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))

        SqlCmd.Parameters()(0).Value = Session("userguid")
        SqlCmd.Parameters()(1).Value = New Guid(ViewState("reportid").ToString)
        SqlCmd.Parameters()(2).Value = ddHateCrimeIncidents.SelectedValue

        Try
            Sqlconnection1.Open()

            SqlCmd.ExecuteNonQuery()
        Finally
            Sqlconnection1.Close()
        End Try
        ' An exception above skips this reset and leaves the choice selected.
        ddHateCrimeIncidents.SelectedValue = -1

    End Sub


    ' ##########################################################################################################################################################################

    Private Function IncludeUCR() As Boolean
        ' Reads the UseUCRCodes setting as a Boolean.
        Dim SqlCommand As System.Data.SqlClient.SqlCommand
        Dim blUCRCodes As Object
        '' Set a command object for the query
        SqlCommand = New SqlCommand
        SqlCommand.CommandText = "dbo.[DataGet]"  '' The stored procedure to execute
        SqlCommand.CommandType = CommandType.StoredProcedure '' the command object performs a stored procedure
        SqlCommand.Connection = Sqlconnection1
        Try
            SqlCommand.Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            SqlCommand.Parameters(0).Value = "UseUCRCodes"

            Sqlconnection1.Open()
            blUCRCodes = SqlCommand.ExecuteScalar()
            ' NULL counts as off. No row gives Nothing, which Convert.ToBoolean also turns into
            ' False. A string other than True or False throws FormatException.
            If blUCRCodes Is System.DBNull.Value Then
                IncludeUCR = False
            Else
                IncludeUCR = Convert.ToBoolean(blUCRCodes)
            End If

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Function


    ' ####################################################################################################################

    Sub BuildDropdownLists()
        ' Because of CLng and the Guid round trip, only digits and a canonical GUID reach the SQL
        ' text below. A value that does not convert throws here.
        Dim strGroupID As String = CLng(ViewState("groupid")).ToString()
        Dim strReportID As String = New Guid(ViewState("reportid").ToString).ToString()

        ' Each TableName must be set before the LoadData calls at the end, which run these
        ' statements.
        ddApprehendedBy.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & strGroupID
        ddOfficerGivingFirstAid.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & strGroupID
        ddSceneofAccidentExaminedBy.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & strGroupID
        ddDisposition.TableName = "SQL:Exec dispositionlist 103"
        ddSubjectsName.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddAlarmStartedBy.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddKeyholder.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddPersonCausingDamage.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddPersonWhoStartedFire.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddOffender.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"
        ddWhoWasInjured.TableName = "SQL:Exec ReportUnInjuredPersonsList " & Session("userguid") & ", '" & strReportID & "'"

        Dim SqlRecordset As SqlDataReader


        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        SqlCmd.CommandText = "dbo.[ReportUnInjuredPersonsList]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With SqlCmd.Parameters()
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With


        Try
            Sqlconnection1.Open()
            SqlRecordset = SqlCmd.ExecuteReader()

            SqlRecordset.Close()
        Finally

            If Not SqlRecordset Is Nothing Then
                If Not SqlRecordset.IsClosed Then SqlRecordset.Close()
            End If
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
        ddFireReportedBy.TableName = "SQL:Exec ReportContact '" & strReportID & "', @fk_ContactType=''"

        ddAlarmType.LoadData()
        ddAlarmStartedBy.LoadData()
        ddApprehendedBy.LoadData()
        ddApprehendedBy.LoadData()
        ddArsonSuspected.LoadData()
        ddDamageonPurpose.LoadData()
        ddDisposition.LoadData()
        ddExceptionallyClearedType.LoadData()
        ddExtinguisherType.LoadData()
        ddFireReportedBy.LoadData()
        ddHateCrimeIncidents.LoadData()
        ddKeyholder.LoadData()
        ddKeyHoldersIDType.LoadData()
        ddLighting.LoadData()
        ddManagerNotified.LoadData()
        ddMethodofAlarm.LoadData()
        ddNatureofAlarm.LoadData()
        ddOffender.LoadData()
        ddOffenderInvolved.LoadData()
        ddOfficerGivingFirstAid.LoadData()
        ddPersonCausingDamage.LoadData()
        ddPersonWhoStartedFire.LoadData()
        ddSceneofAccidentExaminedBy.LoadData()
        ddStreetDirection.LoadData()
        ddStreetType.LoadData()
        ddStructureType.LoadData()
        ddSubjectsName.LoadData()
        ddSurfaceType.LoadData()
        ddUCRDisposition.LoadData()
        ddUCRRelatedCode.LoadData()
        ddWasAnyoneInjured.LoadData()
        ddWasitReplaced.LoadData()
        ddWasittheCorrectExtinguisherType.LoadData()
        ddWeather.LoadData()
        ddWhoWasInjured.LoadData()


    End Sub

    Private Function LoadSystemSetting(ByVal FieldText As String) As String

        Dim SqlCmd As System.Data.SqlClient.SqlCommand
        Dim SqlConn As System.Data.SqlClient.SqlConnection

        SqlCmd = New System.Data.SqlClient.SqlCommand
        ' Returns the named DataGet setting upper-cased, so callers compare against "TRUE". A
        ' missing or NULL setting throws at ToUpper.
        SqlConn = New SqlConnection(Application("SQLConnectionString"))
        With SqlCmd
            .Connection = SqlConn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            .Parameters.Add("@dataType", SqlDbType.VarChar, 50)

            SqlConn.Open()

            .Parameters(0).Value = FieldText

            LoadSystemSetting = .ExecuteScalar().ToUpper()

            SqlConn.Close()
        End With

    End Function

    ' ##########################################################################################################################################################################

    Private Function GetIncidentEmailAddresses(ByVal FinishAddresses As Boolean) As String
        ' Returns the report's incident recipient list, and FinishAddresses picks the other list
        ' through @GetFinish.
        Dim SqlConn As New SqlConnection(Application("SQLConnectionString"))
        Dim SqlCmd As New SqlCommand
        Dim SqlRa As SqlDataReader

        With SqlCmd
            .CommandText = "dbo.[ReportIncidentEmailAddressesGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConn

            .Parameters.Add("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@GetFinish", SqlDbType.Bit, 1)

            .Parameters(0).Value = New Guid(ViewState("reportid").ToString)
            .Parameters(1).Value = IIf(FinishAddresses, 1, 0)
        End With

        Try
            SqlConn.Open()
            ' With CloseConnection, closing the reader also closes SqlConn.
            SqlRa = SqlCmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first column of the first row is used. With no row, reading it throws
            ' InvalidOperationException, which the SqlException handler does not catch.
            SqlRa.Read()
            If Not SqlRa(0) Is DBNull.Value Then
                GetIncidentEmailAddresses = SqlRa(0)
            Else
                GetIncidentEmailAddresses = ""
            End If
            SqlRa.Close()
            SqlConn.Close()

        Catch ex As SqlException
        Finally
            ' After a swallowed SqlException the function returns Nothing, not an empty string.
            If Not (SqlConn.State = ConnectionState.Closed) Then
                SqlConn.Close()
            End If
        End Try

    End Function

    ' ####################################################################################################################

    Private Sub GenerateReportPDFFile()

        ' Renders the full report for the current user and saves it as the report id plus .pdf
        ' under Data\Reports. MPR_ReportMarkComplete builds the same path, so both must change
        ' together.
        Dim R As New UberReport
        Dim PdfExport As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
        R.CONNECTIONSTRING = Application("SQLConnectionString")
        R.SESSIONID = Session.SessionID
        R.FK_USER = Session("userguid")
        R.IncludeDigitalMedia = True
        R.HideJuvenileContacts = True
        R.IncludeSupplementalReports = True
        R.pkReport = New Guid(ViewState("reportid").ToString)
        R.ServerMappedPath = Server.MapPath("~")

        ' All R properties must be set before Run, which builds R.Document.
        R.Run()

        ' Server.MapPath("") maps the folder of the current page, not the site root passed as
        ' ServerMappedPath.
        Dim ReportDataDirectory As String = Server.MapPath("") & "\Data\Reports"
        If Not System.IO.Directory.Exists(ReportDataDirectory) Then
            System.IO.Directory.CreateDirectory(ReportDataDirectory)
        End If

        Dim ReportFileName As String = ReportDataDirectory & "\" & ViewState("reportid").ToString & ".pdf"

        PdfExport.Export(R.Document, ReportFileName)

    End Sub


    ' ##########################################################################################################################################################################

    Private Sub ResetBackColors()

        pnlMain.BackColor = Color.Transparent
        pnlAlarm.BackColor = Color.Transparent
        pnlDamage.BackColor = Color.Transparent
        pnlFire.BackColor = Color.Transparent
        pnlFireMain.BackColor = Color.Transparent
        pnlFireAction.BackColor = Color.Transparent
        pnlFireAutomation.BackColor = Color.Transparent
        pnlInjury.BackColor = Color.Transparent
        pnlInjuryScene.BackColor = Color.Transparent
        pnlInjuredPerson.BackColor = Color.Transparent
        pnlTheft.BackColor = Color.Transparent
    End Sub

    ' ####################################################################################################################

    Private Sub ShowUCRCodes()
        Dim SqlCommand As System.Data.SqlClient.SqlCommand
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim blUCRCodes As Object

        SqlCommand = New SqlCommand
        SqlConnection = New SqlConnection(Application("SQLConnectionString"))
        With SqlCommand
            .Connection = SqlConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                SqlConnection.Open()

                .Parameters(0).Value = "UseUCRCodes"
                ' Any value other than TRUE or FALSE leaves both controls as they are. A missing
                ' setting throws at ToUpper.
                blUCRCodes = .ExecuteScalar().ToUpper()
                If blUCRCodes = "TRUE" Then
                    lblUCR.Visible = True
                    pnlUCR.Visible = True
                ElseIf blUCRCodes = "FALSE" Then
                    lblUCR.Visible = False
                    pnlUCR.Visible = False
                End If

            Finally
                SqlConnection.Close()
            End Try
        End With

    End Sub

#End Region ' a good place to fold out
    ' ##########################################################################################################################################################################
    Public Sub AddIncident(ByVal SelectedValue As Integer)
        ' Adds one incident type to the report. An empty report id or -1 (nothing selected) does
        ' nothing.
        Dim strReportID As String = ViewState("reportid").ToString()
        If strReportID <> "" Then
            ' This replaces the page's shared Sqlconnection1, so later calls in this request use
            ' the new connection.
            Sqlconnection1 = New System.Data.SqlClient.SqlConnection(Application("SQLConnectionString"))
            Dim SqlCmd As New System.Data.SqlClient.SqlCommand

            If SelectedValue <> -1 Then
                SqlCmd.CommandText = "dbo.[ReportIncidentInsert]"
                SqlCmd.CommandType = CommandType.StoredProcedure
                SqlCmd.Connection = Sqlconnection1


                Dim UserID As Integer
                Dim ReportID As Guid
                SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
                SqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
                SqlCmd.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))
                SqlCmd.Parameters.Add(New SqlParameter("@IsAttempted", SqlDbType.Bit))

                UserID = Session("userguid")
                ' The id sent comes from Request.Params, not from ViewState. Both must name the
                ' same report.
                ReportID = New Guid(Request.Params("reportid"))

                SqlCmd.Parameters()(0).Value = Session("userguid")
                SqlCmd.Parameters()(1).Value = New Guid(Request.Params("reportid"))
                SqlCmd.Parameters()(2).Value = SelectedValue
                SqlCmd.Parameters()(3).Value = CType(cbAttempted, CheckBox).Checked
                Try
                    Sqlconnection1.Open()

                    SqlCmd.ExecuteNonQuery()
                    Sqlconnection1.Close()
                Finally
                    If Sqlconnection1.State = ConnectionState.Open Then
                        Sqlconnection1.Close()
                    End If
                End Try
            End If
        End If
    End Sub
    Private Sub MPR_NavigateSave() Handles MPR.NavigateSave
        MPR_ReportSave()
    End Sub

    ' ####################################################################################################################

    Private Sub MPR_ReportMarkComplete() Handles MPR.ReportMarkComplete

        ' Review removal and completion run before any mail, and a later mail failure does not
        ' undo them.
        RemoveReportFromReview()
        ReportMarkCompleted(ViewState("reportid").ToString())

        Dim strEnableEmailPDFReport, strMailServer, strMailUserName, strMailPassword, strMailFrom As String

        ' Each call opens its own connection. All five settings must exist, since
        ' LoadSystemSetting throws on a missing one.
        strEnableEmailPDFReport = LoadSystemSetting("EmailReportsAfterWrittenEnable")
        strMailServer = LoadSystemSetting("MailServer")
        strMailUserName = LoadSystemSetting("MailUserName")
        strMailPassword = LoadSystemSetting("MailPassword")
        strMailFrom = LoadSystemSetting("MailFrom")

        If strEnableEmailPDFReport = "TRUE" Then

            GenerateReportPDFFile()

            ' This must match the file name built in GenerateReportPDFFile.
            Dim ReportFileName As String = Server.MapPath("") & "\Data\Reports\" & ViewState("reportid").ToString & ".pdf"

            Dim MailMsg As New System.Web.Mail.MailMessage

            ' Recipients are the non-finish list. After a swallowed SqlException this is Nothing.
            MailMsg.To = GetIncidentEmailAddresses(False)
            MailMsg.From = strMailFrom
            MailMsg.Subject = "Enterprise Email PDF Report " & Date.Now
            MailMsg.BodyFormat = MailFormat.Text
            MailMsg.Body = ""
            MailMsg.Attachments.Add(New MailAttachment(ReportFileName))
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusername") = strMailUserName
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/sendpassword") = strMailPassword
            ' CDO sendusing 2 sends through the SMTP server over the network, and smtpauthenticate
            ' 1 selects basic authentication with the user name and password above.
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusing") = 2
            MailMsg.Fields("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate") = 1
            SmtpMail.SmtpServer = strMailServer

            Try
                SmtpMail.Send(MailMsg)

                ' The PDF is deleted only after a successful send. A failed send is swallowed and
                ' the file stays in Data\Reports.
                System.IO.File.Delete(ReportFileName)

            Catch ex As Exception
                Err.Clear()
            End Try

        End If
    End Sub

    ' ####################################################################################################################

    Private Sub RemoveReportFromReview()
        ' Deletes the report's review entry on its own connection.
        Dim SqlConn As New SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim SqlCmd As New SqlCommand

        With SqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReviewReportDelete"
            .Connection = SqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier))

            .Parameters("@fk_Report").Value = New Guid(ViewState("reportid").ToString)
        End With

        SqlConn.Open()

        SqlCmd.ExecuteNonQuery()

        SqlConn.Close()

    End Sub


End Class
