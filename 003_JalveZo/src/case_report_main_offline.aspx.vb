' Loads and saves one case report and its alarm and damage sub-records through stored procedures.
' Each routine builds its own SqlCommand on the shared sqlconnection1, fills parameters from page
' controls, and opens and closes that connection around a single call. The report key comes from
' ViewState("reportid") and the user value from Session("userguid"), so both must be set before
' any of these routines runs. A dropdown value of -1 or an empty time control is treated as "not
' entered": the matching parameter is left without a value rather than sent. UpdateCaseReport
' finishes by calling OfficerWitnessInsert once the report row is saved.
Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page

#Region " MasterPage Controls"
#End Region

    ''' <summary>
    ''' Saves the main report fields by calling CaseReportUpdate, then calls OfficerWitnessInsert.
    ''' </summary>
    Private Sub UpdateCaseReport()
        Dim UpdateCommand As New SqlClient.SqlCommand

        UpdateCommand.CommandText = "dbo.[CaseReportUpdate]"

        UpdateCommand.CommandType = CommandType.StoredProcedure
        UpdateCommand.Connection = sqlconnection1

        ' Parameters are added in a fixed order because much of the code below addresses them by
        ' position, so inserting or reordering an Add shifts every later index (for example,
        ' Item(16) is @ReferenceNumber only because it is the seventeenth Add).
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@TimeReported", SqlDbType.DateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@OccurredAfterTime", SqlDbType.DateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@OccurredBeforeTime", SqlDbType.DateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_disposition", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Status", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Direction", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@street", SqlDbType.VarChar, 50))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Apartment", SqlDbType.VarChar, 20))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsDomesticViolence", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsConfidential", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsJuvenile", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 20))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrDispositionCode", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrExceptionalClearCode", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrIncidentCode", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Synopsis", SqlDbType.VarChar, 500))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsAlarmRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsDamageRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsFireRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsInjuryRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsTheftRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_SupervisorOnDuty", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsSupervisorNotified", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsHateCrime", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Recorder", SqlDbType.Int, 4))

        With UpdateCommand.Parameters
            ' @Recorder is filled only when a user is picked in ddUserList; -1 means no selection,
            ' and the parameter then keeps no value.
            If ddUserList.SelectedValue <> -1 Then
                .Item("@Recorder").Value = CInt(ddUserList.DropDown.SelectedValue)
            End If
            .Item("@RecordDate").Value = ZENMERELGlobals.GetClientDate
            ' Index 0 is @fk_User and index 1 is @pk_Report; both come from per-user and per-page
            ' state rather than from controls.
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("reportid")

            ' Each time control fills its parameter only when it holds a value, so a blank time is
            ' never sent as a default date.
            If tmID.xIsEmpty = False Then
                .Item(2).Value = tmID.xDateTime
            End If

            ' For InTime of Occurance.
            If tmIOB.xIsEmpty = False Then
                .Item(3).Value = tmIOB.xDateTime
            End If

            ' For End Time of Occurance.
            If tmIOE.xIsEmpty = False Then
                .Item(4).Value = tmIOE.xDateTime
            End If

            ' For Disposition.
            If ddDisposition.SelectedValue <> -1 Then
                .Item(5).Value = ddDisposition.SelectedValue
            End If

            ' A stored status of 100 is replaced with WorkInProgress before saving, and the
            ' changed value stays on MPR for the rest of the request.
            If MPR.ReportStatus = 100 Then MPR.ReportStatus = JalteNor.ReportStatus.WorkInProgress
            ' For ReportStatus
            .Item(6).Value = MPR.ReportStatus

            ' Index 8 is @StreetNumber and index 9 is @fk_Direction. Both start as DBNull so that
            ' a blank street number or a "no direction" choice sends an explicit null; the named
            ' assignments below overwrite them when a value exists.
            .Item(8).Value = DBNull.Value
            .Item(9).Value = DBNull.Value

            ' Street name, street number and apartment are sent only when non-empty, so empty text
            ' boxes do not store empty strings.
            If tbStreetName.Text.Length > 0 Then .Item("@street").Value = tbStreetName.Text

            If tbStreetNumber.Text <> String.Empty Then
                .Item("@StreetNumber").Value = tbStreetNumber.Text
            End If

            ' For Street Direction.
            If ddStreetDirection.SelectedValue <> -1 Then
                .Item("@fk_Direction").Value = ddStreetDirection.SelectedValue
            End If

            ' For Street Type.
            If ddStreetType.SelectedValue <> -1 Then
                .Item("@fk_StreetType").Value = ddStreetType.SelectedValue
            End If

            If tbAptSuite.Text <> "" Then
                .Item("@Apartment").Value = tbAptSuite.Text
            End If

            ' Checkbox flags are always sent as True or False. Index 13 is @IsDomesticViolence.
            .Item(13).Value = cbDomesticViolence.Checked

            ' Is Confidential.
            .Item(14).Value = cbIsConfidential.Checked

            ' Is Juvenile Related.
            .Item(15).Value = cbIsJuvenileRelated.Checked

            ' The reference number is always sent, even when empty. The visible label is refreshed
            ' only when there is text, so clearing the box keeps the old label text on the page.
            .Item(16).Value = tbCaseNumber.Text

            If tbCaseNumber.Text.Length > 0 Then
                lblCaseNumber.Text = tbCaseNumber.Text
            End If

            ' For UCR Disposition.
            If ddUCRDisposition.SelectedValue <> -1 Then
                .Item(17).Value = ddUCRDisposition.SelectedValue
            End If

            ' For Exceptionally Cleared Type.
            If ddExceptionallyClearedType.SelectedValue <> -1 Then
                .Item(18).Value = ddExceptionallyClearedType.SelectedValue
            End If

            ' For UCR Related Code.
            If ddUCRRelatedCode.SelectedValue <> -1 Then
                .Item(19).Value = ddUCRRelatedCode.SelectedValue
            End If

            ' The synopsis goes to a 500-character VarChar parameter and is sent only when
            ' non-empty.
            If tbReportSynopsis.Text.Length > 0 Then
                .Item(20).Value = tbReportSynopsis.Text
            End If

            ' For Alarm Related.
            .Item(21).Value = cbAlarm.Checked

            ' For Damage Related.
            .Item(22).Value = cbDamage.Checked

            ' For Is Fire Related.
            .Item(23).Value = cbFire.Checked

            ' For Injury Related.
            .Item(24).Value = cbInjury.Checked

            ' For Theft Related.
            .Item(25).Value = cbTheft.Checked

            ' For Manger on Duty.
            If ddManagerOnDuty.SelectedValue <> -1 Then
                .Item(26).Value = ddManagerOnDuty.SelectedValue
            End If

            ' For Manager Notified.
            If ddManagerNotified.SelectedValue <> -1 Then
                .Item(27).Value = ddManagerNotified.SelectedValue
            End If

            ' For Is Hate Crime Related.
            .Item(28).Value = cbHateCrimeRelated.Checked
        End With

        ' The Close inside Try covers the normal path. The Finally closes the shared connection if
        ' ExecuteNonQuery throws, so later routines can open it again.
        Try
            sqlconnection1.Open()
            UpdateCommand.ExecuteNonQuery()
            sqlconnection1.Close()
        Finally
            If sqlconnection1.State = ConnectionState.Open Then
                sqlconnection1.Close()
            End If
        End Try

        ' Runs only after the report update succeeded, because an exception above skips this call.
        Call OfficerWitnessInsert()
    End Sub


    ''' <summary>
    ''' Saves the alarm sub-record for the current report through AlarmInfoReportUpdate, using the
    ''' same "-1 or empty means unset" convention as the main report.
    ''' </summary>
    Private Sub CreateNewAlarmReport()
        ' CREATE THE INSERT COMMAND OBJECT
        Dim UpdateCommand As New SqlClient.SqlCommand

        UpdateCommand.CommandText = "dbo.[AlarmInfoReportUpdate]"

        UpdateCommand.CommandType = CommandType.StoredProcedure
        UpdateCommand.Connection = sqlconnection1

        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@AlarmTrigger", SqlDbType.VarChar, 200))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@AlarmLocation", SqlDbType.VarChar, 200))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmType", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmStarter", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Keyholder", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@KeyholderArrivalTime", SqlDbType.SmallDateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@KeyholderLeftTime", SqlDbType.SmallDateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@OfficerArrivalTime", SqlDbType.SmallDateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_KeyholderIdType", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@KeyholderId", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@FalseAlarm", SqlDbType.Bit, 1))

        With UpdateCommand.Parameters
            .Item(0).Value = Session("userguid")
            ' The report id is parsed from its ViewState string into a Guid. A missing or
            ' malformed id throws here, before any database call is made.
            .Item(1).Value = New Guid(ViewState("reportid").ToString)

            ' Trigger text, alarm location and the ID number (index 11) are always sent, so empty
            ' boxes are stored as empty strings rather than nulls.
            .Item(2).Value = tbAlarmTrigger.Text
            .Item(3).Value = tbLocationofAlarm.Text
            .Item("@FalseAlarm").Value = cbFalseAlarm.Checked

            ' Indexes 4 to 6 are alarm type, who started it and keyholder, each sent only when its
            ' dropdown is not -1.
            If ddAlarmType.SelectedValue <> -1 Then
                .Item(4).Value = ddAlarmType.SelectedValue
            End If

            If ddAlarmStartedBy.SelectedValue <> -1 Then
                .Item(5).Value = ddAlarmStartedBy.SelectedValue
            End If

            If ddKeyholder.SelectedValue <> -1 Then
                .Item(6).Value = ddKeyholder.SelectedValue
            End If

            ' Keyholder arrival, keyholder departure and officer arrival go to SmallDateTime
            ' parameters, which hold minute precision. Each is sent only when its control is
            ' filled.
            If tmKeyAr.xIsEmpty = False Then
                .Item(7).Value = tmKeyAr.xDateTime
            End If

            If tmKeyDep.xIsEmpty = False Then
                .Item(8).Value = tmKeyDep.xDateTime
            End If

            If tmOffAr.xIsEmpty = False Then
                .Item(9).Value = tmOffAr.xDateTime
            End If

            If ddKeyHoldersIDType.SelectedValue <> -1 Then
                .Item(10).Value = ddKeyHoldersIDType.SelectedValue
            End If

            .Item(11).Value = tbIDNumber.Text
        End With

        ' Same open, execute and guaranteed-close pattern on the shared connection as the other
        ' save routines.
        Try
            sqlconnection1.Open()
            UpdateCommand.ExecuteNonQuery()
            sqlconnection1.Close()
        Finally
            If sqlconnection1.State = ConnectionState.Open Then
                sqlconnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the alarm controls from the first row returned by AlarmInfoReportGet for the current
    ''' report. When no row comes back, the controls are left unchanged.
    ''' </summary>
    Private Sub LoadAlarmReport()
        ' CREATE THE COMMAND AND SET ITS PROPERTIES
        Dim Command As New SqlClient.SqlCommand
        Command.CommandText = "dbo.[AlarmInfoReportGet]"

        Command.CommandType = CommandType.StoredProcedure
        Command.Connection = sqlconnection1

        ' ADD THE PARAMETERS
        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        ' ASSIGN VALUES TO PARAMETERS
        With Command.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With

        ' DECLARE AND EXECUTE THE READER
        Dim reader As SqlClient.SqlDataReader
        Try
            sqlconnection1.Open()
            reader = Command.ExecuteReader()

            ' Only one row is read. Dropdown SelectedValue is set directly from the key columns,
            ' so each stored key must exist among the dropdown's items.
            If reader.Read() Then
                tbAlarmTrigger.Text = reader("AlarmTrigger")
                tbLocationofAlarm.Text = reader("AlarmLocation")
                ddAlarmType.SelectedValue = reader("fk_AlarmType")
                ddAlarmStartedBy.SelectedValue = reader("fk_AlarmStarter")
                ddKeyholder.SelectedValue = reader("fk_Keyholder")
                cbFalseAlarm.Checked = reader("FalseAlarm")

                ' The three times are checked for DBNull, and their controls keep whatever they
                ' already showed when the column is null.
                If reader("OfficerArrivalTime") IsNot DBNull.Value Then
                    tmOffAr.xDateTime = reader("OfficerArrivalTime")
                End If

                If reader("KeyholderArrivalTime") IsNot DBNull.Value Then
                    tmKeyAr.xDateTime = reader("KeyholderArrivalTime")
                End If

                If reader("KeyholderLeftTime") IsNot DBNull.Value Then
                    tmKeyDep.xDateTime = reader("KeyholderLeftTime")
                End If

                ddKeyHoldersIDType.SelectedValue = reader("fk_KeyholderIdType")
                tbIDNumber.Text = reader("KeyholderId")
            End If

            ' Closing the reader here releases it before the Finally closes the connection.
            reader.Close()
        Finally
            ' reader is still Nothing if Open or ExecuteReader threw, so it is checked before
            ' IsClosed is read.
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If

            If sqlconnection1.State = ConnectionState.Open Then
                sqlconnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the damage sub-record through DamageInfoReportUpdate. Text fields are sent only when
    ''' non-empty, and the estimate is sent only when it parses as a number.
    ''' </summary>
    Private Sub CreateNewDamageReport()
        ' CREATE THE INSERT COMMAND OBJECT
        Dim UpdateCommand As New SqlClient.SqlCommand

        UpdateCommand.CommandText = "dbo.[DamageInfoReportUpdate]"

        UpdateCommand.CommandType = CommandType.StoredProcedure
        UpdateCommand.Connection = sqlconnection1

        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@DamageLocation", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@SourceOfDamage", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonResponsible", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@WasDamageOnPurpose", SqlDbType.Bit))

        With UpdateCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)

            If tbDamageLocation.Text.Length > 0 Then .Item(2).Value = tbDamageLocation.Text

            If tbWhatwasDamaged.Text.Length > 0 Then .Item(3).Value = tbWhatwasDamaged.Text

            ' For example, "1250.5" passes IsNumeric and is sent as the Decimal 1250.5, and the
            ' error label is cleared. For "abc", the label shows "Invalid Characters", the
            ' parameter keeps no value, and the update still runs for the other fields.
            If tbEstDamage.Text <> "" Then
                If IsNumeric(tbEstDamage.Text) Then
                    .Item(4).Value = CType(tbEstDamage.Text, Decimal)
                    moneylbl.Text = ""
                Else
                    moneylbl.Text = "Invalid Characters"
                End If
            End If

            If tbCauseofDamage.Text.Length > 0 Then .Item(5).Value = tbCauseofDamage.Text

            ' The person-responsible and on-purpose dropdowns are sent only when not -1. The
            ' on-purpose value goes to a Bit parameter, and LoadDamageReport sets that dropdown to
            ' 1 or 0 to match.
            If ddPersonCausingDamage.SelectedValue <> -1 Then
                .Item(6).Value = ddPersonCausingDamage.SelectedValue
            End If

            If ddDamageonPurpose.SelectedValue <> -1 Then
                .Item(7).Value = ddDamageonPurpose.SelectedValue
            End If
        End With

        ' Same guaranteed-close pattern; a failed call leaves the connection closed for the next
        ' routine.
        Try
            sqlconnection1.Open()
            UpdateCommand.ExecuteNonQuery()
            sqlconnection1.Close()
        Finally
            If sqlconnection1.State = ConnectionState.Open Then
                sqlconnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the damage controls from the first row of DamageInfoReportGet. It formats the stored
    ''' amount as currency and maps the on-purpose bit back to the dropdown's -1/1/0 values.
    ''' </summary>
    Private Sub LoadDamageReport()
        Dim EstDamage As Object = Format(tbEstDamage.Text, "Currency")
        ' CREATE THE COMMAND AND SET ITS PROPERTIES
        Dim Command As New SqlClient.SqlCommand
        Command.CommandText = "dbo.[DamageInfoReportGet]"
        Command.CommandType = CommandType.StoredProcedure
        Command.Connection = sqlconnection1

        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        ' Index 0 is @fk_User from the session and index 1 is @fk_Report parsed from ViewState,
        ' the same pair the save routine sends.
        Command.Parameters(0).Value = Session("userguid")
        Command.Parameters(1).Value = New Guid(ViewState("reportid").ToString)

        ' DECLARE AND EXECUTE THE READER
        Dim reader As SqlClient.SqlDataReader
        Try
            sqlconnection1.Open()
            reader = Command.ExecuteReader()

            If reader.Read Then
                ' The amount is kept as an Object so that DBNull can be tested before formatting.
                ' A stored 1250.5 shows as "$1,250.50" under an en-US culture, and a null amount
                ' clears the box.
                Dim tempamt As Object = reader("EstDamageAmount")
                tbDamageLocation.Text = reader("DamageLocation")
                tbWhatwasDamaged.Text = reader("DamagedItems")
                If reader("EstDamageAmount") IsNot DBNull.Value Then
                    tbEstDamage.Text = Format(tempamt, "Currency")
                Else
                    tbEstDamage.Text = ""
                End If
                tbCauseofDamage.Text = reader("SourceOfDamage")
                ddPersonCausingDamage.SelectedValue = reader("fk_PersonResponsible")

                ' A null bit selects -1 ("not entered"). Otherwise True selects 1 and False
                ' selects 0, mirroring what CreateNewDamageReport sends.
                If reader("WasDamageOnPurpose") Is DBNull.Value Then
                    ddDamageonPurpose.SelectedValue = -1
                Else
                    ddDamageonPurpose.SelectedValue = IIf(reader("WasDamageOnPurpose"), 1, 0)
                End If
            End If

            ' The reader is closed before the Finally closes the connection. The Finally also
            ' covers an exception raised while filling the controls.
            reader.Close()
        Finally
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If

            If sqlconnection1.State = ConnectionState.Open Then
                sqlconnection1.Close()
            End If
        End Try
    End Sub
End Class
