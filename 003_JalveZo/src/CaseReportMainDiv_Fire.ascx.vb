' Saves and loads the fire section of a case report through the stored procedures
' FireInfoReportUpdate and FireInfoReportGet, keyed by Session("userguid") and the report GUID
' held in ViewState("reportid"). CreateNewFireReport copies each form control into a positional
' SqlParameter only when the control holds an answer, then runs the update. LoadFireReport reads
' the first returned row back into the same controls and sets the visibility of the treatment and
' death-count rows. Both methods share the page's _sqlConn, open it for a single call and close it
' in a Finally block. Both need ViewState("reportid") set to a GUID string before they run.
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls

Partial Public Class CaseReportMain
    Inherits BasePage

    ''' <summary>
    ''' Tri-state answer: -1 means not answered, 1 and 0 are yes and no, mapped from and to the
    ''' WereAnyDeaths bit.
    ''' </summary>
    Protected WithEvents ddDeathRelatedToFire As Global.JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' Shown or hidden through a style attribute rather than Visible, so the row is still rendered
    ''' and its text box still posts back.
    ''' </summary>
    Protected WithEvents trNoOfDeaths As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents tbnoOfDeaths As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents cbRepairRequestNeeded As Global.JalteNor.ZENMERELCheckbox
    ''' <summary>
    ''' Date-only fallback for the repair submit date; the save uses it only when tmRS is empty, and
    ''' the load fills both from one column.
    ''' </summary>
    Protected WithEvents dtRS As Global.JalteNor.ZENMERELDatePicker
    Protected WithEvents tmRS As Global.JalteNor.ZENMERELNewTimePicker
    Protected WithEvents tbSmokeSmellLocation As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents cbFirewasOutUponArrival As Global.JalteNor.ZENMERELCheckbox
    Protected WithEvents tbWhoExtinguishedFire As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents cbFireExtinguisherUsed As Global.JalteNor.ZENMERELCheckbox
    Protected WithEvents DivFireExtinguisher As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ddExtinguisherType As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents ddWasittheCorrectExtinguisherType As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents tbWherewasExtinguisherTakenFrom As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents ddWasitReplaced As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents cbFireCouldhavebeenPrevented As Global.JalteNor.ZENMERELCheckbox
    Protected WithEvents tbHow As Global.JalteNor.ZENMERELTextBox

    ''' <summary>
    ''' Builds the full parameter list, fills it from the form and runs FireInfoReportUpdate once. A
    ''' control that is blank or set to -1 leaves its parameter's Value unset, so the procedure
    ''' receives no value for it; checkboxes always send True or False.
    ''' </summary>
    Private Sub CreateNewFireReport()

        Dim fir As SqlCommand = New SqlCommand
        fir.CommandText = "dbo.[FireInfoReportUpdate]"
        fir.CommandType = CommandType.StoredProcedure
        fir.Connection = _sqlConn

        ' Parameters are added in this exact order because most are later assigned by index
        ' (Item(0) to Item(32)). Inserting or reordering an Add here silently shifts which control
        ' feeds which parameter.
        fir.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        fir.Parameters.Add(New SqlParameter("@IgnitionLocation", SqlDbType.VarChar, 200))
        fir.Parameters.Add(New SqlParameter("@IgnitionSource", SqlDbType.VarChar, 200))
        fir.Parameters.Add(New SqlParameter("@fk_StructureType", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@TimeFireControlled", SqlDbType.DateTime))
        fir.Parameters.Add(New SqlParameter("@TimeFireDeptArrived", SqlDbType.DateTime))
        fir.Parameters.Add(New SqlParameter("@TimeAllClear", SqlDbType.DateTime))
        fir.Parameters.Add(New SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        fir.Parameters.Add(New SqlParameter("@WasFireOutOnArrival", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@DamagedPropertyDesc", SqlDbType.VarChar, 100))
        fir.Parameters.Add(New SqlParameter("@fk_PersonStartedFire", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@IsArsonSuspected", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@fk_AlarmNature", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@fk_AlarmMethod", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@fk_PersonReported", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@AlarmPoint", SqlDbType.VarChar, 100))
        fir.Parameters.Add(New SqlParameter("@WasFireDeptNotified", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@WasSecurityDeptNotified", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@WasMaintenanceNotified", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@WasAnyoneInjured", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        fir.Parameters.Add(New SqlParameter("@ItemRepairRequestNeeded", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@ItemRepairSubmitDate", SqlDbType.DateTime))
        fir.Parameters.Add(New SqlParameter("@SmokeSource", SqlDbType.VarChar, 100))
        fir.Parameters.Add(New SqlParameter("@FireExtinguishedBy", SqlDbType.VarChar, 100))
        fir.Parameters.Add(New SqlParameter("@WasFireExtUsed", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@fk_FireExtType", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@WasFireExtCorrectType", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@WasFireExtReplaced", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@FireExtLocation", SqlDbType.VarChar, 100))
        fir.Parameters.Add(New SqlParameter("@WasFirePreventable", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@HowWasFirePreventable", SqlDbType.VarChar, 100))
        fir.Parameters.Add(New SqlParameter("@IsOnCampus", SqlDbType.Bit))
        ' These last three are assigned by name, so their position does not matter. The 33 earlier
        ' Adds must still keep their indexes.
        fir.Parameters.Add(New SqlParameter("@RequiresTreatment", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@WereDeathsRelatedToFire", SqlDbType.Bit))
        fir.Parameters.Add(New SqlParameter("@NoOfDeaths", SqlDbType.Int, 4))

        ' Assignments below are not in index order. For example, Item(10) is @DamagedPropertyDesc
        ' and Item(21) is @DamagedItems, so check the Add list before changing any index.
        With fir.Parameters
            .Item(0).Value = Session("userguid")
            ' ToString throws NullReferenceException if reportid is missing from view state, and
            ' New Guid throws FormatException if it is not a GUID string; either stops the save
            ' before the connection opens.
            .Item(1).Value = New Guid(ViewState("reportid").ToString)

            'Fire Information
            If tbIgnitionLocation.Text.Length > 0 Then .Item(2).Value = tbIgnitionLocation.Text
            If tbIgnitionSource.Text.Length > 0 Then .Item(3).Value = tbIgnitionSource.Text
            ' SelectedValue is a string compared with the number -1 through implicit conversion;
            ' -1 is the list's not-chosen entry, and any other value is sent as the foreign key.
            If ddStructureType.SelectedValue <> -1 Then .Item(4).Value = ddStructureType.SelectedValue
            ' A filled time picker gives the full date and time and takes precedence. Only when it
            ' is empty does the date picker's value go to the same parameter, so a date with no
            ' time still saves.
            If Not tmFDCont.xIsEmpty Then
                .Item(5).Value = tmFDCont.xDateTime
            Else
                If Not dpFireControlled.xIsEmpty Then
                    .Item(5).Value = dpFireControlled.xDate
                End If
            End If
            If Not tmFDArr.xIsEmpty Then
                .Item(6).Value = tmFDArr.xDateTime
            Else
                If Not dpDeptArrived.xIsEmpty Then
                    .Item(6).Value = dpDeptArrived.xDate
                End If
            End If
            ' The all-clear time has no date-only fallback; an empty picker leaves @TimeAllClear
            ' unset.
            If Not tmAllC.xIsEmpty Then .Item(7).Value = tmAllC.xDateTime

            ' An empty box sends nothing. A numeric entry such as "1250.50" becomes CDec 1250.50
            ' and clears the label. An entry such as "12abc" sets the label and leaves
            ' @EstDamageAmount unset, but the command below still runs and saves the rest.
            If Not tbEstDamageAmount.Text = "" Then
                If IsNumeric(tbEstDamageAmount.Text) Then
                    .Item(8).Value = CDec(tbEstDamageAmount.Text)
                    firemoneylbl.Text = ""
                Else
                    firemoneylbl.Text = "Invalid Characters"
                End If
            End If

            ' Checkbox bits are always sent, so an unchecked box stores False rather than leaving
            ' the column unset.
            .Item(9).Value = cbFirewasOutUponArrival.Checked
            ' Item(21) is @DamagedItems; the similarly named @DamagedPropertyDesc (Item(10)) is
            ' filled later from tbWhatWasBurnedDamaged.
            If tbItemsthatwereDamaged.Text.Length > 0 Then .Item(21).Value = tbItemsthatwereDamaged.Text

            'Arson
            If ddPersonWhoStartedFire.SelectedValue <> -1 Then .Item(11).Value = ddPersonWhoStartedFire.SelectedValue
            ' The yes/no drop-down's "1" or "0" is sent to a Bit parameter; LoadFireReport maps
            ' the bit back to 1 or 0, so both sides depend on those list values.
            If ddArsonSuspected.SelectedValue <> -1 Then .Item(12).Value = ddArsonSuspected.SelectedValue

            If ddNatureofAlarm.SelectedValue <> -1 Then .Item(13).Value = ddNatureofAlarm.SelectedValue
            If ddMethodofAlarm.SelectedValue <> -1 Then .Item(14).Value = ddMethodofAlarm.SelectedValue
            If ddFireReportedBy.SelectedValue <> -1 Then .Item(15).Value = ddFireReportedBy.SelectedValue
            If tbAlarmPoint.Text.Length > 0 Then .Item(16).Value = tbAlarmPoint.Text
            .Item(17).Value = cbFireDepartmentNotified.Checked
            .Item(18).Value = cbSecurityDepartmentNotified.Checked
            .Item(19).Value = cbMaintenanceNotified.Checked

            If ddWasAnyoneInjured.SelectedValue <> -1 Then .Item(20).Value = ddWasAnyoneInjured.SelectedValue
            ' Item(10) is @DamagedPropertyDesc, filled out of index order after the alarm fields.
            If tbWhatWasBurnedDamaged.Text.Length > 0 Then .Item(10).Value = tbWhatWasBurnedDamaged.Text

            ' The repair request bit is always sent. The submit date below follows the same
            ' time-first, date-second fallback as the fire times.
            .Item(22).Value = cbRepairRequestNeeded.Checked
            If Not tmRS.xIsEmpty Then
                .Item(23).Value = tmRS.xDateTime
            Else
                If Not dtRS.xIsEmpty Then
                    .Item(23).Value = dtRS.xDate
                End If
            End If

            If tbSmokeSmellLocation.Text.Length > 0 Then .Item(24).Value = tbSmokeSmellLocation.Text
            If tbWhoExtinguishedFire.Text.Length > 0 Then .Item(25).Value = tbWhoExtinguishedFire.Text

            ' Always sent, independently of whether the extinguisher type and detail fields below
            ' are answered.
            .Item(26).Value = cbFireExtinguisherUsed.Checked

            If ddExtinguisherType.SelectedValue <> -1 Then .Item(27).Value = ddExtinguisherType.SelectedValue
            If ddWasittheCorrectExtinguisherType.SelectedValue <> -1 Then .Item(28).Value = ddWasittheCorrectExtinguisherType.SelectedValue
            If ddWasitReplaced.SelectedValue <> -1 Then .Item(29).Value = ddWasitReplaced.SelectedValue
            If tbWherewasExtinguisherTakenFrom.Text.Length > 0 Then .Item(30).Value = tbWherewasExtinguisherTakenFrom.Text

            .Item(31).Value = cbFireCouldhavebeenPrevented.Checked
            ' Unlike the other text boxes, tbHow is sent even when empty, so a blank box saves an
            ' empty string rather than leaving the value unset.
            .Item(32).Value = tbHow.Text

            'New Fields
            .Item("@IsOnCampus").Value = cbIsOnCampus.Checked
            ' Named lookup: "1" or "0" goes to the @WereDeathsRelatedToFire bit. -1 leaves it
            ' unset.
            If ddDeathRelatedToFire.SelectedValue <> -1 Then .Item("@WereDeathsRelatedToFire").Value = ddDeathRelatedToFire.SelectedValue
            ' Counts are sent only for on-campus reports, and each needs its drop-down answered
            ' plus non-blank numeric text. Example: on campus, injured set to 1,
            ' tbRequiresTreatment "3" sends "3" to the Int parameter. An injured answer of 0 with
            ' text "2" still sends 2, because only -1 is excluded.
            If cbIsOnCampus.Checked Then
                If (ddWasAnyoneInjured.SelectedValue <> -1) AndAlso (tbRequiresTreatment.Text.Trim <> "") AndAlso (IsNumeric(tbRequiresTreatment.Text)) Then .Item("@RequiresTreatment").Value = Me.tbRequiresTreatment.Text
                If (ddDeathRelatedToFire.SelectedValue <> -1) AndAlso (tbnoOfDeaths.Text.Trim <> "") AndAlso (IsNumeric(tbnoOfDeaths.Text)) Then .Item("@NoOfDeaths").Value = Me.tbnoOfDeaths.Text
            End If
        End With

        ' If Open or ExecuteNonQuery throws, the exception propagates to the caller after the
        ' Finally block closes the connection.
        Try
            ' Open connection and execute UPDATE command.
            _sqlConn.Open()
            fir.ExecuteNonQuery()
            ' The connection is closed here on success; the Finally check on State keeps it from
            ' being closed twice.
            _sqlConn.Close()

        Finally
            ' Close connection.
            If _sqlConn.State = System.Data.ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the report's fire row and pushes each column into its control. If the procedure
    ''' returns no row, the controls keep whatever they held. Several column names differ from the
    ''' update's parameter names (IsOnCampusStudentHousing, NumbersRequiringTreatment,
    ''' WereAnyDeaths, NumberOfDeaths), so both sides must be edited together.
    ''' </summary>
    Private Sub LoadFireReport()

        Dim fir As SqlCommand = New SqlCommand
        fir.CommandText = "dbo.[FireInfoReportGet]"
        fir.CommandType = CommandType.StoredProcedure
        fir.Connection = _sqlConn

        fir.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        fir.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        ' The same user and report keys as the save. A missing or malformed reportid throws before
        ' the connection is opened.
        fir.Parameters(0).Value = Session("userguid")
        fir.Parameters(1).Value = New Guid(ViewState("reportid").ToString)

        ' Left as Nothing until ExecuteReader returns, so if Open or ExecuteReader throws, the
        ' Finally block skips the reader.
        Dim fr As SqlDataReader
        Dim damt As Object

        Try
            _sqlConn.Open()
            fr = fir.ExecuteReader()

            'Retrieve Values
            If fr.Read Then

                damt = fr("EstDamageAmount")
                ' The DBNull test is what keeps CStr from throwing on a null column; a null leaves
                ' the text box unchanged.
                If Not (fr("IgnitionLocation") Is DBNull.Value Or fr("IgnitionLocation") Is String.Empty) Then tbIgnitionLocation.Text = CStr(fr("IgnitionLocation"))
                If Not (fr("IgnitionSource") Is DBNull.Value Or fr("IgnitionSource") Is String.Empty) Then tbIgnitionSource.Text = CStr(fr("IgnitionSource"))
                ' Foreign keys are converted with CInt and no DBNull check, so a NULL in
                ' fk_StructureType (and likewise the other fk_ columns below) throws
                ' InvalidCastException and aborts the rest of the load.
                ddStructureType.SelectedValue = CInt(fr("fk_StructureType"))

                ' Both the time picker and the date picker get the same value, so whichever one
                ' CreateNewFireReport reads on the next save, the value saves back as loaded.
                If Not (fr("timefirecontrolled") Is DBNull.Value Or fr("timefirecontrolled") Is String.Empty) Then
                    tmFDCont.xDateTime = CDate(fr("timefirecontrolled"))
                    dpFireControlled.xDate = Convert.ToDateTime(fr("timefirecontrolled"))
                End If

                If Not (fr("TimeFireDeptArrived") Is DBNull.Value Or fr("TimeFireDeptArrived") Is String.Empty) Then
                    tmFDArr.xDateTime = CDate(fr("TimeFireDeptArrived"))
                    dpDeptArrived.xDate = Convert.ToDateTime(fr("TimeFireDeptArrived"))
                End If

                If Not (fr("TimeAllClear") Is DBNull.Value Or fr("TimeAllClear") Is String.Empty) Then tmAllC.xDateTime = CDate(fr("TimeAllClear"))
                ' Decimal.Round uses banker's rounding to two places: 1234.5678 shows as
                ' "1234.57", and 2.345 shows as "2.34", not "2.35".
                If Not (fr("EstDamageAmount") Is DBNull.Value Or fr("EstDamageAmount") Is String.Empty) Then tbEstDamageAmount.Text = CStr(Decimal.Round(CDec(fr("EstDamageAmount")), 2))

                If Not fr("WasFireOutOnArrival") Is DBNull.Value Then cbFirewasOutUponArrival.Checked = CBool(fr("WasFireOutOnArrival"))
                If Not (fr("DamagedItems") Is DBNull.Value Or fr("DamagedItems") Is String.Empty) Then tbItemsthatwereDamaged.Text = CStr(fr("DamagedItems"))

                ddPersonWhoStartedFire.SelectedValue = CInt(fr("fk_PersonStartedFire"))
                ' Nullable bit to tri-state drop-down: NULL selects -1, True selects 1 and False
                ' selects 0. These are the values the save turns back into the bit or leaves
                ' unset.
                If fr("IsArsonSuspected") Is DBNull.Value Then
                    ddArsonSuspected.SelectedValue = -1
                Else
                    ddArsonSuspected.SelectedValue = CInt(IIf(CBool(fr("IsArsonSuspected")), 1, 0))
                End If

                ddNatureofAlarm.SelectedValue = CInt(fr("fk_AlarmNature"))
                ddMethodofAlarm.SelectedValue = CInt(fr("fk_AlarmMethod"))
                ddFireReportedBy.SelectedValue = CInt(fr("fk_PersonReported"))
                If Not (fr("AlarmPoint") Is DBNull.Value Or fr("AlarmPoint") Is String.Empty) Then tbAlarmPoint.Text = CStr(fr("AlarmPoint"))

                ' A NULL notification bit leaves the checkbox in its current state rather than
                ' clearing it.
                If Not fr("WasFireDeptNotified") Is DBNull.Value Then cbFireDepartmentNotified.Checked = CBool(fr("WasFireDeptNotified"))
                If Not fr("WasSecurityDeptNotified") Is DBNull.Value Then cbSecurityDepartmentNotified.Checked = CBool(fr("WasSecurityDeptNotified"))
                If Not fr("WasMaintenanceNotified") Is DBNull.Value Then cbMaintenanceNotified.Checked = CBool(fr("WasMaintenanceNotified"))
                If fr("WasAnyoneInjured") Is DBNull.Value Then
                    ddWasAnyoneInjured.SelectedValue = -1
                Else
                    ddWasAnyoneInjured.SelectedValue = CInt(IIf(CBool(fr("WasAnyoneInjured")), 1, 0))
                End If
                If Not (fr("DamagedPropertyDesc") Is DBNull.Value Or fr("DamagedPropertyDesc") Is String.Empty) Then tbWhatWasBurnedDamaged.Text = CStr(fr("DamagedPropertyDesc"))

                ' The repair date below fills both pickers, matching the fallback used when
                ' saving.
                If Not fr("ItemRepairRequestNeeded") Is DBNull.Value Then cbRepairRequestNeeded.Checked = CBool(fr("ItemRepairRequestNeeded"))
                If Not (fr("ItemRepairSubmitDate") Is DBNull.Value Or fr("ItemRepairSubmitDate") Is String.Empty) Then
                    tmRS.xDateTime = CDate(fr("ItemRepairSubmitDate"))
                    dtRS.xDate = Convert.ToDateTime(fr("ItemRepairSubmitDate"))
                End If

                If Not (fr("SmokeSource") Is DBNull.Value Or fr("SmokeSource") Is String.Empty) Then tbSmokeSmellLocation.Text = CStr(fr("SmokeSource"))
                If Not (fr("FireExtinguishedBy") Is DBNull.Value Or fr("FireExtinguishedBy") Is String.Empty) Then tbWhoExtinguishedFire.Text = CStr(fr("FireExtinguishedBy"))

                'Fire Extinguisher Div
                Dim ctl As HtmlControl = CType(FindControl("DivFireExtinguisher"), HtmlControl)

                If Not fr("WasFireExtUsed") Is DBNull.Value Then cbFireExtinguisherUsed.Checked = CBool(fr("WasFireExtUsed"))
                ' No DBNull guard, so a report with no extinguisher type stored throws here.
                ddExtinguisherType.SelectedValue = CInt(fr("fk_FireExtType"))
                If fr("WasFireExtCorrectType") Is DBNull.Value Then
                    ddWasittheCorrectExtinguisherType.SelectedValue = -1
                Else
                    ddWasittheCorrectExtinguisherType.SelectedValue = CInt(IIf(CBool(fr("WasFireExtCorrectType")), 1, 0))
                End If
                ' Same NULL to -1, True to 1, False to 0 mapping as the other yes/no drop-downs.
                If fr("WasFireExtReplaced") Is DBNull.Value Then
                    ddWasitReplaced.SelectedValue = -1
                Else
                    ddWasitReplaced.SelectedValue = CInt(IIf(CBool(fr("WasFireExtReplaced")), 1, 0))
                End If
                If Not (fr("FireExtLocation") Is DBNull.Value Or fr("FireExtLocation") Is String.Empty) Then tbWherewasExtinguisherTakenFrom.Text = CStr(fr("FireExtLocation"))

                ' The preventable explanation below is filled independently of this bit, so text
                ' can be shown even when the box is unchecked.
                If Not fr("WasFirePreventable") Is DBNull.Value Then cbFireCouldhavebeenPrevented.Checked = CBool(fr("WasFirePreventable"))
                If Not (fr("HowWasFirePreventable") Is DBNull.Value Or fr("HowWasFirePreventable") Is String.Empty) Then tbHow.Text = CStr(fr("HowWasFirePreventable"))

                'New Fields
                If Not fr("IsOnCampusStudentHousing") Is DBNull.Value Then cbIsOnCampus.Checked = CBool(fr("IsOnCampusStudentHousing"))

                ' The count is shown as stored; whether it saves again depends on the on-campus
                ' and injured conditions in CreateNewFireReport.
                If Not (fr("NumbersRequiringTreatment") Is DBNull.Value Or fr("NumbersRequiringTreatment") Is String.Empty) Then Me.tbRequiresTreatment.Text = CStr(fr("NumbersRequiringTreatment"))
                If fr("WereAnyDeaths") Is DBNull.Value Then
                    ddDeathRelatedToFire.SelectedValue = -1
                Else
                    ' WereAnyDeaths drives both this drop-down and, with the on-campus box, the
                    ' visibility of trNoOfDeaths below.
                    ddDeathRelatedToFire.SelectedValue = CInt(IIf(CBool(fr("WereAnyDeaths")), 1, 0))
                End If
                If Not (fr("NumberOfDeaths") Is DBNull.Value Or fr("NumberOfDeaths") Is String.Empty) Then Me.tbnoOfDeaths.Text = CStr(fr("NumberOfDeaths"))

                'Controls Visibility
                If Me.cbIsOnCampus.Checked And (Me.ddWasAnyoneInjured.SelectedValue = 1) Then
                    ' Visible only for on-campus reports with injured set to Yes (1).
                    ' visibility:hidden keeps the row's layout space, and its value still posts
                    ' back.
                    trRequiresTreatment.Attributes.Add("style", "visibility:visible")
                Else
                    trRequiresTreatment.Attributes.Add("style", "visibility:hidden")
                End If

                If Me.cbIsOnCampus.Checked And (Me.ddDeathRelatedToFire.SelectedValue = 1) Then
                    ' Visible only when on campus and deaths are set to Yes (1); otherwise hidden
                    ' under the same style rule as the treatment row.
                    trNoOfDeaths.Attributes.Add("style", "visibility:visible")
                Else
                    trNoOfDeaths.Attributes.Add("style", "visibility:hidden")
                End If

            End If

            ' Closing the reader here on success lets the Finally block's IsClosed check skip a
            ' second Close.
            fr.Close()

        Finally
            ' Close DataReader and connection.
            If fr IsNot Nothing Then
                ' Reached after an exception thrown while reading, where the reader may still be
                ' open.
                If Not fr.IsClosed Then
                    fr.Close()
                End If
            End If
            ' The connection is closed whether or not the read succeeded, so the shared _sqlConn
            ' is left closed for the next call.
            If _sqlConn.State = System.Data.ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub

End Class
