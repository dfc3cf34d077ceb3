' Moves the fire and injury details of one report between the page's form controls and SQL Server
' stored procedures. The two Create methods read the controls, fill a parameter list by position
' and run an update procedure. The two Load methods run a get procedure and copy the first
' returned row back into the same controls. All four share Sqlconnection1, the session value under
' userguid and ViewState("reportid"), so a report id must be in ViewState before any of them runs.
' Each method opens and closes the shared connection itself, so calls cannot overlap on it.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports log4net
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Telerik.WebControls
Imports CrystalDecisions.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Sends the fire fields of the current report to FireInfoReportUpdate in one call. Parameters
    ''' are added in a fixed order and later filled by index, so adding, removing or reordering an
    ''' Add line shifts every later index and sends values to the wrong procedure arguments. Text
    ''' boxes, time pickers and drop-downs fill their parameter only when they hold a value. Check
    ''' boxes and tbHow are always sent.
    ''' </summary>
    Private Sub CreateNewFireReport()
        'need a reportId
        Dim tempMoney As Object
        tempMoney = Format(tbEstDamageAmount.Text, "Currency")

        Dim oCmd As New SqlCommand
        With oCmd
            .CommandText = "dbo.[FireInfoReportUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1

            ' The 33 parameters get indices 0 to 32 in the order they are added here; the With
            ' .Parameters block below addresses them only by those indices.
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@IgnitionLocation", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@IgnitionSource", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@fk_StructureType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@TimeFireControlled", SqlDbType.DateTime))
            .Parameters.Add(New SqlParameter("@TimeFireDeptArrived", SqlDbType.DateTime))
            .Parameters.Add(New SqlParameter("@TimeAllClear", SqlDbType.DateTime))
            .Parameters.Add(New SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
            .Parameters.Add(New SqlParameter("@WasFireOutOnArrival", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@DamagedPropertyDesc", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@fk_PersonStartedFire", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@IsArsonSuspected", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@fk_AlarmNature", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_AlarmMethod", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_PersonReported", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@AlarmPoint", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@WasFireDeptNotified", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@WasSecurityDeptNotified", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@WasMaintenanceNotified", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@WasAnyoneInjured", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@ItemRepairRequestNeeded", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@ItemRepairSubmitDate", SqlDbType.DateTime))
            .Parameters.Add(New SqlParameter("@SmokeSource", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@FireExtinguishedBy", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@WasFireExtUsed", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@fk_FireExtType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@WasFireExtCorrectType", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@WasFireExtReplaced", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@FireExtLocation", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@WasFirePreventable", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@HowWasFirePreventable", SqlDbType.VarChar, 100))

            With .Parameters
                ' Both keys come from page state rather than the form. If ViewState has no
                ' reportid, ToString on Nothing throws before the command runs; a value that is
                ' not a GUID string makes New Guid throw.
                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(ViewState("reportid").ToString)

                ' An empty control leaves its parameter with no value at all, not DBNull, so the
                ' page supplies nothing for that argument. For example, an empty ignition location
                ' leaves index 2 unset.
                If tbIgnitionLocation.Text.Length > 0 Then
                    .Item(2).Value = tbIgnitionLocation.Text
                End If
                If tbIgnitionSource.Text.Length > 0 Then
                    .Item(3).Value = tbIgnitionSource.Text
                End If
                ' SelectedValue is a string compared with the number -1, so Visual Basic converts
                ' it to a number first. "-1" is the no-selection entry and is skipped, while "4"
                ' is passed on to the Int parameter.
                If ddStructureType.SelectedValue <> -1 Then
                    .Item(4).Value = ddStructureType.SelectedValue
                End If

                ' A time picker reports a blank value through xIsEmpty, and only a filled picker's
                ' xDateTime is sent. The same check guards each of the three times here and the
                ' repair submit date below.
                If Not tmFDCont.xIsEmpty Then
                    .Item(5).Value = tmFDCont.xDateTime
                End If
                If Not tmFDArr.xIsEmpty Then
                    .Item(6).Value = tmFDArr.xDateTime
                End If
                If Not tmAllC.xIsEmpty Then
                    .Item(7).Value = tmAllC.xDateTime
                End If
                ' Worked case: "1500" passes IsNumeric, becomes 1500D at index 8 and clears the
                ' error label. "12abc" fails, so the label shows Invalid Characters and index 8
                ' stays unset, but the save still runs with every other field. An empty box skips
                ' both branches and leaves the label unchanged.
                If tbEstDamageAmount.Text <> "" Then
                    If IsNumeric(tbEstDamageAmount.Text) Then
                        'preventing letters in the amount
                        .Item(8).Value = CDec(tbEstDamageAmount.Text)
                        firemoneylbl.Text = ""
                    Else
                        firemoneylbl.Text = "Invalid Characters"
                    End If
                End If


                ' Check boxes are always sent, so an unticked box stores False rather than leaving
                ' the argument unset.
                .Item(9).Value = cbFirewasOutUponArrival.Checked

                ' Index 21 is @DamagedItems. Index 10, set further down from
                ' tbWhatWasBurnedDamaged, is @DamagedPropertyDesc. LoadFireReport reads these two
                ' columns back into the same two boxes, so the pairing must be kept if either
                ' index changes.
                If tbItemsthatwereDamaged.Text.Length > 0 Then
                    .Item(21).Value = tbItemsthatwereDamaged.Text
                End If
                If ddPersonWhoStartedFire.SelectedValue <> -1 Then
                    .Item(11).Value = ddPersonWhoStartedFire.SelectedValue
                End If

                ' The yes/no drop-downs hold "1", "0" or "-1". "1" and "0" go to a Bit parameter.
                ' -1 means unanswered, and LoadFireReport produces it from a NULL column.
                If ddArsonSuspected.SelectedValue <> -1 Then
                    .Item(12).Value = ddArsonSuspected.SelectedValue
                End If
                If ddNatureofAlarm.SelectedValue <> -1 Then
                    .Item(13).Value = ddNatureofAlarm.SelectedValue
                End If
                If ddMethodofAlarm.SelectedValue <> -1 Then
                    .Item(14).Value = ddMethodofAlarm.SelectedValue
                End If
                If ddFireReportedBy.SelectedValue <> -1 Then
                    .Item(15).Value = ddFireReportedBy.SelectedValue
                End If
                If tbAlarmPoint.Text.Length > 0 Then
                    .Item(16).Value = tbAlarmPoint.Text
                End If
                ' The three notification flags are sent as they stand, so a save always overwrites
                ' them with True or False.
                .Item(17).Value = cbFireDepartmentNotified.Checked
                .Item(18).Value = cbSecurityDepartmentNotified.Checked
                .Item(19).Value = cbMaintenanceNotified.Checked
                If ddWasAnyoneInjured.SelectedValue <> -1 Then
                    .Item(20).Value = ddWasAnyoneInjured.SelectedValue
                End If
                If tbWhatWasBurnedDamaged.Text.Length > 0 Then
                    .Item(10).Value = tbWhatWasBurnedDamaged.Text
                End If

                'name changed: not DateTaken now but Repair Submit Date
                .Item(22).Value = cbRepairRequestNeeded.Checked
                If Not tmRS.xIsEmpty Then
                    .Item(23).Value = tmRS.xDateTime
                End If
                If tbSmokeSmellLocation.Text.Length > 0 Then
                    .Item(24).Value = tbSmokeSmellLocation.Text
                End If
                If tbWhoExtinguishedFire.Text.Length > 0 Then
                    .Item(25).Value = tbWhoExtinguishedFire.Text
                End If
                .Item(26).Value = cbFireExtinguisherUsed.Checked
                ' The extinguisher type and answers are each checked on their own. Nothing here
                ' clears them when cbFireExtinguisherUsed is unticked.
                If ddExtinguisherType.SelectedValue <> -1 Then
                    .Item(27).Value = ddExtinguisherType.SelectedValue
                End If
                If ddWasittheCorrectExtinguisherType.SelectedValue <> -1 Then
                    .Item(28).Value = ddWasittheCorrectExtinguisherType.SelectedValue
                End If
                If ddWasitReplaced.SelectedValue <> -1 Then
                    .Item(29).Value = ddWasitReplaced.SelectedValue
                End If
                If tbWherewasExtinguisherTakenFrom.Text.Length > 0 Then
                    .Item(30).Value = tbWherewasExtinguisherTakenFrom.Text
                End If
                .Item(31).Value = cbFireCouldhavebeenPrevented.Checked
                ' Unlike the other text boxes, tbHow is sent even when empty, so the procedure
                ' gets an empty string instead of no value.
                .Item(32).Value = tbHow.Text
            End With

            ' The Close in the Try covers the normal path. The Finally check closes the shared
            ' connection when Open or ExecuteNonQuery throws, so a later method that opens
            ' Sqlconnection1 does not find it still open.
            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Reads the current report's fire details from FireInfoReportGet and copies them into the
    ''' controls that CreateNewFireReport reads. Only the first row is used, and if no row comes
    ''' back every control keeps what it already held.
    ''' </summary>
    Private Sub LoadFireReport()

        Dim oCmd As New SqlCommand
        Dim oReader As SqlDataReader
        With oCmd
            .CommandText = "dbo.[FireInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1

            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            ' This is the same key pair as CreateNewFireReport, so the report id must already be
            ' in ViewState.
            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = New Guid(ViewState("reportid").ToString)


            Dim temp As Object
            Try
                Sqlconnection1.Open()
                oReader = .ExecuteReader()
                If oReader.Read() Then
                    ' The raw amount is kept in temp so it can be formatted as currency below. For
                    ' example, 1500 shows as "$1,500.00" under a US English culture, and that
                    ' formatted text is what CreateNewFireReport later passes to IsNumeric on
                    ' save.
                    temp = oReader.Item("EstDamageAmount")
                    tbIgnitionLocation.Text = oReader.Item("IgnitionLocation")
                    tbIgnitionSource.Text = oReader.Item("IgnitionSource")
                    ddStructureType.SelectedValue = oReader.Item("fk_StructureType")
                    ' Time, money and bit columns are checked for DBNull, and a NULL leaves the
                    ' control with whatever it already held. Text and key columns such as
                    ' IgnitionLocation and fk_StructureType are assigned without that check.
                    If Not oReader.Item("timefirecontrolled") Is DBNull.Value Then
                        tmFDCont.xDateTime = oReader.Item("timefirecontrolled")
                    End If
                    If Not oReader.Item("TimeFireDeptArrived") Is DBNull.Value Then
                        tmFDArr.xDateTime = oReader.Item("TimeFireDeptArrived")
                    End If
                    If Not oReader.Item("TimeAllClear") Is DBNull.Value Then
                        tmAllC.xDateTime = oReader.Item("TimeAllClear")
                    End If
                    If Not oReader.Item("EstDamageAmount") Is DBNull.Value Then
                        tbEstDamageAmount.Text = Format(temp, "Currency")
                    Else
                        tbEstDamageAmount.Text = ""
                    End If
                    If Not oReader.Item("WasFireOutOnArrival") Is DBNull.Value Then
                        cbFirewasOutUponArrival.Checked = oReader.Item("WasFireOutOnArrival")
                    End If
                    tbItemsthatwereDamaged.Text = oReader.Item("DamagedItems")
                    ddPersonWhoStartedFire.SelectedValue = oReader.Item("fk_PersonStartedFire")

                    ' The three-state drop-downs map NULL to -1, True to 1 and False to 0. These
                    ' are the same codes CreateNewFireReport tests before sending the value to a
                    ' Bit parameter.
                    If oReader.Item("IsArsonSuspected") Is DBNull.Value Then
                        ddArsonSuspected.SelectedValue = -1
                    Else
                        ddArsonSuspected.SelectedValue = IIf(CType(oReader.Item("IsArsonSuspected"), Boolean), 1, 0)
                    End If

                    ddNatureofAlarm.SelectedValue = oReader.Item("fk_AlarmNature")
                    ddMethodofAlarm.SelectedValue = oReader.Item("fk_AlarmMethod")
                    ddFireReportedBy.SelectedValue = oReader.Item("fk_PersonReported")
                    tbAlarmPoint.Text = oReader.Item("AlarmPoint")
                    If Not oReader.Item("WasFireDeptNotified") Is DBNull.Value Then
                        cbFireDepartmentNotified.Checked = _
                        oReader.Item("WasFireDeptNotified")
                    End If
                    If Not oReader.Item("WasSecurityDeptNotified") Is DBNull.Value Then
                        cbSecurityDepartmentNotified.Checked = _
                        oReader.Item("WasSecurityDeptNotified")
                    End If
                    If Not oReader.Item("WasMaintenanceNotified") Is DBNull.Value Then
                        cbMaintenanceNotified.Checked = _
                        oReader.Item("WasMaintenanceNotified")
                    End If

                    ' WasAnyoneInjured uses the same NULL/True/False to -1/1/0 mapping as
                    ' IsArsonSuspected above.
                    If oReader.Item("WasAnyoneInjured") Is DBNull.Value Then
                        ddWasAnyoneInjured.SelectedValue = -1
                    Else
                        ddWasAnyoneInjured.SelectedValue = IIf(CType(oReader.Item("WasAnyoneInjured"), Boolean), 1, 0)
                    End If

                    tbWhatWasBurnedDamaged.Text = oReader.Item("DamagedPropertyDesc")
                    If Not oReader.Item("ItemRepairRequestNeeded") Is DBNull.Value Then
                        cbRepairRequestNeeded.Checked = _
                        oReader.Item("ItemRepairRequestNeeded")
                    End If
                    If Not oReader.Item("ItemRepairSubmitDate") Is DBNull.Value Then
                        tmRS.xDateTime = oReader.Item("ItemRepairSubmitDate")
                    End If
                    tbSmokeSmellLocation.Text = oReader.Item("SmokeSource")
                    tbWhoExtinguishedFire.Text = oReader.Item("FireExtinguishedBy")
                    Dim htmlc As HtmlControl
                    htmlc = FindControl("DivFireExtinguisher")

                    If Not oReader.Item("WasFireExtUsed") Is DBNull.Value Then
                        cbFireExtinguisherUsed.Checked = _
                        oReader.Item("WasFireExtUsed")
                    End If
                    ddExtinguisherType.SelectedValue = oReader.Item("fk_FireExtType")

                    ' WasFireExtCorrectType and WasFireExtReplaced also use the -1/1/0 mapping,
                    ' matching the checks on indices 28 and 29 when saving.
                    If oReader.Item("WasFireExtCorrectType") Is DBNull.Value Then
                        ddWasittheCorrectExtinguisherType.SelectedValue = -1
                    Else
                        ddWasittheCorrectExtinguisherType.SelectedValue = IIf(CType(oReader.Item("WasFireExtCorrectType"), Boolean), 1, 0)
                    End If

                    If oReader.Item("WasFireExtReplaced") Is DBNull.Value Then
                        ddWasitReplaced.SelectedValue = -1
                    Else
                        ddWasitReplaced.SelectedValue = IIf(CType(oReader.Item("WasFireExtReplaced"), Boolean), 1, 0)
                    End If

                    tbWherewasExtinguisherTakenFrom.Text = oReader.Item("FireExtLocation")
                    If Not oReader.Item("WasFirePreventable") Is DBNull.Value Then
                        cbFireCouldhavebeenPrevented.Checked = _
                        oReader.Item("WasFirePreventable")
                    End If
                    tbHow.Text = oReader.Item("HowWasFirePreventable")
                End If
                ' The reader is closed here on success. The Finally repeats this only if the
                ' reader exists and is still open, and then closes the connection.
                oReader.Close()
            Finally
                ' oReader is still Nothing when Open or ExecuteReader threw before it was
                ' assigned, which is why Nothing is tested before IsClosed.
                If Not oReader Is Nothing Then
                    If Not oReader.IsClosed Then
                        oReader.Close()
                    End If
                End If
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Sends the injury fields to InjuryInfoReportUpdate using the same pattern as
    ''' CreateNewFireReport: parameters added in order, filled by index 0 to 18, empty controls
    ''' leave their parameter unset, and the connection is closed whether the call succeeds or
    ''' throws. Only the well-lit check box is sent every time.
    ''' </summary>
    Private Sub CreateNewInjuryReport()

        'need a reportId

        Dim oCmd As New SqlCommand
        With oCmd
            .CommandText = "dbo.[InjuryInfoReportUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1

            ' Here the indices follow the Add order exactly, from @fk_User at 0 to
            ' @SceneNotExaminedExplain at 18.
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@fk_SurfaceType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@SurfaceCondition", SqlDbType.VarChar, 250))
            .Parameters.Add(New SqlParameter("@ForeignMaterial", SqlDbType.VarChar, 250))
            .Parameters.Add(New SqlParameter("@fk_Lighting", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Weather", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Temperature", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@ContributingFactors", SqlDbType.Text))

            .Parameters.Add(New SqlParameter("@fk_FirstAidOfficer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_SceneOfficer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@WasWellLit", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@WasOffenderInvolved", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@fk_Offender", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@SurfaceDamage", SqlDbType.VarChar, 250))
            .Parameters.Add(New SqlParameter("@LocationOfInjury", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@WellLitExplanation", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@FirstAidGiven", SqlDbType.Text))
            .Parameters.Add(New SqlParameter("@SceneNotExaminedExplain", SqlDbType.VarChar, 250))


            With .Parameters
                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(ViewState("reportid").ToString)

                ' The drop-down values are compared numerically with -1 as in the fire report.
                ' "-1" is skipped and any other value goes to its Int or Bit parameter.
                If ddSurfaceType.SelectedValue <> -1 Then
                    .Item(2).Value = ddSurfaceType.SelectedValue
                End If

                If tbSurfaceCondition.Text.Length > 0 Then
                    .Item(3).Value = tbSurfaceCondition.Text
                End If

                If tbForeignMaterials.Text.Length > 0 Then
                    .Item(4).Value = tbForeignMaterials.Text
                End If

                If ddLighting.SelectedValue <> -1 Then
                    .Item(5).Value = ddLighting.SelectedValue
                End If

                If ddWeather.SelectedValue <> -1 Then
                    .Item(6).Value = ddWeather.SelectedValue
                End If

                ' The text reaches the Int parameter only when it parses as a whole number.
                ' Otherwise the parameter is left unset and the rest of the report is still
                ' saved.
                If tbTemperature.Text.Length > 0 Then
                    Dim temperatureValue As Integer
                    ' For example, "72" and "-5" parse and are sent, while "72.5" and "72F" do
                    ' not.
                    If Integer.TryParse(tbTemperature.Text, temperatureValue) Then
                        .Item(7).Value = temperatureValue
                    End If
                End If

                If tbContributingFactors.Text.Length > 0 Then
                    .Item(8).Value = tbContributingFactors.Text
                End If

                If ddOfficerGivingFirstAid.SelectedValue <> -1 Then
                    .Item(9).Value = ddOfficerGivingFirstAid.SelectedValue
                End If


                If ddSceneofAccidentExaminedBy.SelectedValue <> -1 Then
                    .Item(10).Value = ddSceneofAccidentExaminedBy.SelectedValue
                End If


                ' This is sent even when unticked, so the stored value becomes False rather than
                ' staying unset.
                .Item(11).Value = cbAccidentAreaWasWellLit.Checked

                ' ddOffenderInvolved gives "1" or "0" for the Bit parameter and "-1" when
                ' unanswered, the codes LoadInjuryReport writes from the WasOffenderInvolved
                ' column.
                If ddOffenderInvolved.SelectedValue <> -1 Then
                    .Item(12).Value = ddOffenderInvolved.SelectedValue
                End If

                ' The offender drop-down is checked on its own. Its value is sent whenever a row
                ' is chosen, whatever the involved answer is.
                If ddOffender.SelectedValue <> -1 Then
                    .Item(13).Value = ddOffender.SelectedValue

                End If
                If tbSurfaceDamage.Text.Length > 0 Then
                    .Item(14).Value = tbSurfaceDamage.Text
                End If
                If tbLocationofInjury.Text.Length > 0 Then
                    .Item(15).Value = tbLocationofInjury.Text

                End If

                ' The free-text explanations below are sent only when non-empty, so clearing a box
                ' leaves its parameter unset on save.
                If tbExplainWhyNotWellLit.Text.Length > 0 Then
                    .Item(16).Value = tbExplainWhyNotWellLit.Text

                End If
                If tbFirstAidRendered.Text.Length > 0 Then
                    .Item(17).Value = tbFirstAidRendered.Text

                End If
                If tbAccidentSceneWasNotExamined.Text.Length > 0 Then
                    .Item(18).Value = tbAccidentSceneWasNotExamined.Text

                End If

            End With

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Reads the current report's injury details from InjuryInfoReportGet and copies the first
    ''' returned row into the controls that CreateNewInjuryReport reads. If no row is returned, all
    ''' controls are left as they were. Only WasWellLit and WasOffenderInvolved are checked for
    ''' DBNull; the other columns are assigned directly.
    ''' </summary>
    Private Sub LoadInjuryReport()

        Dim oCmd As New SqlCommand
        Dim oReader As SqlDataReader

        With oCmd
            .CommandText = "dbo.[InjuryInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1

            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            ' This uses the same session value and ViewState report id as the other three methods.
            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = New Guid(ViewState("reportid").ToString)


            Try
                Sqlconnection1.Open()
                oReader = .ExecuteReader()
                If oReader.Read() Then
                    ddSurfaceType.SelectedValue = oReader.Item("fk_SurfaceType")

                    tbSurfaceCondition.Text = oReader.Item("SurfaceCondition")
                    tbForeignMaterials.Text = oReader.Item("ForeignMaterial")
                    ddLighting.SelectedValue = oReader.Item("fk_Lighting")


                    ddWeather.SelectedValue = oReader.Item("fk_Weather")


                    ' The Int column is shown as text, and CreateNewInjuryReport converts it back
                    ' with Integer.TryParse when the form is saved.
                    tbTemperature.Text = oReader.Item("Temperature")
                    tbContributingFactors.Text = oReader.Item("ContributingFactors")
                    ddOfficerGivingFirstAid.SelectedValue = oReader.Item("fk_FirstAidOfficer")
                    ddSceneofAccidentExaminedBy.SelectedValue = oReader.Item("fk_SceneOfficer")


                    If Not oReader.Item("WasWellLit") Is DBNull.Value Then
                        cbAccidentAreaWasWellLit.Checked = oReader.Item("WasWellLit")
                    End If

                    ' NULL becomes -1, True becomes 1 and False becomes 0, matching the -1 test in
                    ' CreateNewInjuryReport.
                    If oReader.Item("WasOffenderInvolved") Is DBNull.Value Then
                        ddOffenderInvolved.SelectedValue = -1
                    Else
                        ddOffenderInvolved.SelectedValue = IIf(CType(oReader.Item("WasOffenderInvolved"), Boolean), 1, 0)
                    End If

                    ddOffender.SelectedValue = oReader.Item("fk_Offender")
                    tbSurfaceCondition.Text = oReader.Item("SurfaceCondition")

                    tbLocationofInjury.Text = oReader.Item("LocationOfInjury")
                    tbExplainWhyNotWellLit.Text = oReader.Item("WellLitExplanation")
                    tbFirstAidRendered.Text = oReader.Item("FirstAidGiven")
                    tbAccidentSceneWasNotExamined.Text = oReader.Item("SceneNotExaminedExplain")
                    tbSurfaceDamage.Text = oReader.Item("SurfaceDamage")
                End If
                oReader.Close()
            Finally
                ' The same cleanup as LoadFireReport applies: the reader is closed only if it was
                ' created and is still open, then the shared connection is closed.
                If Not oReader Is Nothing Then
                    If Not oReader.IsClosed Then
                        oReader.Close()
                    End If
                End If

                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With

    End Sub

End Class
