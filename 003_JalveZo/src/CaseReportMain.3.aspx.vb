Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Telerik.WebControls
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Telerik.WebControls.RadAjax
Imports DKIImaging
Imports ZENMEREL.Extensibility.ComputerAssisted
Imports ZENMEREL.Extensibility.ComputerAssisted.BLL
Imports ZENMEREL.Extensibility.ComputerAssisted.VO
Imports Keyoti.RapidSpell
Imports log4net

Partial Public Class CaseReportMain
    Inherits BasePage


#Region "Set Control Values"

    ''' <summary>
    ''' Fills the fire section from the first row only. An empty table leaves every fire control as
    ''' it was.
    ''' </summary>
    Private Sub SetFireReportData(ByVal dtFire As DataTable)

        If dtFire.Rows.Count > 0 Then

            Dim estAmount = dtFire.Rows(0)("EstDamageAmount")

            If Not ((dtFire.Rows(0)("IgnitionLocation") Is DBNull.Value) Or (dtFire.Rows(0)("IgnitionLocation") Is String.Empty)) Then tbIgnitionLocation.Text = dtFire.Rows(0)("IgnitionLocation")

            If Not ((dtFire.Rows(0)("IgnitionSource") Is DBNull.Value) Or (dtFire.Rows(0)("IgnitionSource") Is String.Empty)) Then tbIgnitionSource.Text = dtFire.Rows(0)("IgnitionSource")
            ' Foreign keys go straight into dropdowns, so each key must match an item already
            ' loaded into that list.
            ddStructureType.SelectedValue = dtFire.Rows(0)("fk_StructureType")

            If Not ((dtFire.Rows(0)("timefirecontrolled") Is DBNull.Value) Or (dtFire.Rows(0)("timefirecontrolled") Is String.Empty)) Then
                ' The time control takes the raw column value, while the date picker takes it
                ' converted to DateTime. Both show the same moment.
                tmFDCont.xDateTime = dtFire.Rows(0)("timefirecontrolled")
                dpFireControlled.xDate = Convert.ToDateTime(dtFire.Rows(0)("timefirecontrolled"))
            End If

            If Not ((dtFire.Rows(0)("TimeFireDeptArrived") Is DBNull.Value) Or (dtFire.Rows(0)("TimeFireDeptArrived") Is String.Empty)) Then
                tmFDArr.xDateTime = dtFire.Rows(0)("TimeFireDeptArrived")
                dpDeptArrived.xDate = Convert.ToDateTime(dtFire.Rows(0)("TimeFireDeptArrived"))
            End If

            If Not ((dtFire.Rows(0)("TimeAllClear") Is DBNull.Value) Or (dtFire.Rows(0)("TimeAllClear") Is String.Empty)) Then
                tmAllC.xDateTime = dtFire.Rows(0)("TimeAllClear")
            End If

            ' Decimal.Round defaults to banker's rounding, so 1234.567 shows as 1234.57 and 2.345
            ' shows as 2.34.
            If Not ((dtFire.Rows(0)("EstDamageAmount") Is DBNull.Value) Or (dtFire.Rows(0)("EstDamageAmount") Is String.Empty)) Then tbEstDamageAmount.Text = decimal.Round(dtFire.Rows(0)("EstDamageAmount"), 2)

            If Not dtFire.Rows(0)("WasFireOutOnArrival") Is DBNull.Value Then cbFirewasOutUponArrival.Checked = dtFire.Rows(0)("WasFireOutOnArrival")

            If Not ((dtFire.Rows(0)("DamagedItems") Is DBNull.Value) Or (dtFire.Rows(0)("DamagedItems") Is String.Empty)) Then tbItemsthatwereDamaged.Text = dtFire.Rows(0)("DamagedItems")

            ddPersonWhoStartedFire.SelectedValue = dtFire.Rows(0)("fk_PersonStartedFire")

            ' Yes/no dropdowns are tri-state: DBNull selects -1, true selects 1 and false selects
            ' 0. Each such list needs items with all three values.
            If dtFire.Rows(0)("IsArsonSuspected") Is DBNull.Value Then
                ddArsonSuspected.SelectedValue = -1
            Else
                ddArsonSuspected.SelectedValue = IIf(dtFire.Rows(0)("IsArsonSuspected"), 1, 0)
            End If

            ddNatureofAlarm.SelectedValue = dtFire.Rows(0)("fk_AlarmNature")

            ddMethodofAlarm.SelectedValue = dtFire.Rows(0)("fk_AlarmMethod")

            ddFireReportedBy.SelectedValue = dtFire.Rows(0)("fk_PersonReported")

            If Not ((dtFire.Rows(0)("AlarmPoint") Is DBNull.Value) Or (dtFire.Rows(0)("AlarmPoint") Is String.Empty)) Then tbAlarmPoint.Text = dtFire.Rows(0)("AlarmPoint")

            If Not dtFire.Rows(0)("WasFireDeptNotified") Is DBNull.Value Then cbFireDepartmentNotified.Checked = dtFire.Rows(0)("WasFireDeptNotified")

            If Not dtFire.Rows(0)("WasSecurityDeptNotified") Is DBNull.Value Then cbSecurityDepartmentNotified.Checked = dtFire.Rows(0)("WasSecurityDeptNotified")

            If Not dtFire.Rows(0)("WasMaintenanceNotified") Is DBNull.Value Then cbMaintenanceNotified.Checked = dtFire.Rows(0)("WasMaintenanceNotified")

            If dtFire.Rows(0)("WasAnyoneInjured") Is DBNull.Value Then
                ddWasAnyoneInjured.SelectedValue = -1
            Else
                ddWasAnyoneInjured.SelectedValue = IIf(dtFire.Rows(0)("WasAnyoneInjured"), 1, 0)
            End If

            If Not ((dtFire.Rows(0)("DamagedPropertyDesc") Is DBNull.Value) Or (dtFire.Rows(0)("DamagedPropertyDesc") Is String.Empty)) Then tbWhatWasBurnedDamaged.Text = dtFire.Rows(0)("DamagedPropertyDesc")

            If Not dtFire.Rows(0)("ItemRepairRequestNeeded") Is DBNull.Value Then cbRepairRequestNeeded.Checked = dtFire.Rows(0)("ItemRepairRequestNeeded")

            If Not ((dtFire.Rows(0)("ItemRepairSubmitDate") Is DBNull.Value) Or (dtFire.Rows(0)("ItemRepairSubmitDate") Is String.Empty)) Then
                tmRS.xDateTime = dtFire.Rows(0)("ItemRepairSubmitDate")
            End If

            If Not ((dtFire.Rows(0)("SmokeSource") Is DBNull.Value) Or (dtFire.Rows(0)("SmokeSource") Is String.Empty)) Then tbSmokeSmellLocation.Text = dtFire.Rows(0)("SmokeSource")

            If Not ((dtFire.Rows(0)("FireExtinguishedBy") Is DBNull.Value) Or (dtFire.Rows(0)("FireExtinguishedBy") Is String.Empty)) Then tbWhoExtinguishedFire.Text = dtFire.Rows(0)("FireExtinguishedBy")

            Dim FD As System.Web.UI.HtmlControls.HtmlControl = FindControl("DivFireExtinguisher")

            If Not dtFire.Rows(0)("WasFireExtUsed") Is DBNull.Value Then cbFireExtinguisherUsed.Checked = dtFire.Rows(0)("WasFireExtUsed")

            ddExtinguisherType.SelectedValue = dtFire.Rows(0)("fk_FireExtType")

            If dtFire.Rows(0)("WasFireExtCorrectType") Is DBNull.Value Then
                ddWasittheCorrectExtinguisherType.SelectedValue = -1
            Else
                ddWasittheCorrectExtinguisherType.SelectedValue = IIf(dtFire.Rows(0)("WasFireExtCorrectType"), 1, 0)
            End If
            If dtFire.Rows(0)("WasFireExtReplaced") Is DBNull.Value Then
                ddWasitReplaced.SelectedValue = -1
            Else
                ddWasitReplaced.SelectedValue = IIf(dtFire.Rows(0)("WasFireExtReplaced"), 1, 0)
            End If


            If Not ((dtFire.Rows(0)("FireExtLocation") Is DBNull.Value) Or (dtFire.Rows(0)("FireExtLocation") Is String.Empty)) Then tbWherewasExtinguisherTakenFrom.Text = dtFire.Rows(0)("FireExtLocation")

            If Not dtFire.Rows(0)("WasFirePreventable") Is DBNull.Value Then cbFireCouldhavebeenPrevented.Checked = dtFire.Rows(0)("WasFirePreventable")

            If Not ((dtFire.Rows(0)("HowWasFirePreventable") Is DBNull.Value) Or (dtFire.Rows(0)("HowWasFirePreventable") Is String.Empty)) Then tbHow.Text = dtFire.Rows(0)("HowWasFirePreventable")

            If Not dtFire.Rows(0)("IsOnCampusStudentHousing") Is DBNull.Value Then cbIsOnCampus.Checked = dtFire.Rows(0)("IsOnCampusStudentHousing")

            If Not ((dtFire.Rows(0)("NumbersRequiringTreatment") Is DBNull.Value) Or (dtFire.Rows(0)("NumbersRequiringTreatment") Is String.Empty)) Then tbRequiresTreatment.Text = dtFire.Rows(0)("NumbersRequiringTreatment")

            If dtFire.Rows(0)("WereAnyDeaths") Is DBNull.Value Then
                ddDeathRelatedToFire.SelectedValue = -1
            Else
                ddDeathRelatedToFire.SelectedValue = IIf(dtFire.Rows(0)("WereAnyDeaths"), 1, 0)
            End If

            If Not ((dtFire.Rows(0)("NumberOfDeaths") Is DBNull.Value) Or (dtFire.Rows(0)("NumberOfDeaths") Is String.Empty)) Then tbnoOfDeaths.Text = dtFire.Rows(0)("NumberOfDeaths")

            ' This must run after cbIsOnCampus and ddWasAnyoneInjured are filled above, because it
            ' reads them back. The treatment row shows only for an on-campus fire with injuries.
            ' "visibility:hidden" still keeps the row's space in the layout.
            If cbIsOnCampus.Checked And ddWasAnyoneInjured.SelectedValue = 1 Then
                trRequiresTreatment.Attributes.Add("style", "visibility:visible")
            Else
                trRequiresTreatment.Attributes.Add("style", "visibility:hidden")
            End If

            ' Same rule as above. The death count row shows only when the fire is on campus and a
            ' death was recorded.
            If cbIsOnCampus.Checked And ddDeathRelatedToFire.SelectedValue = 1 Then

                trNoOfDeaths.Attributes.Add("style", "visibility:visible")
            Else
                trNoOfDeaths.Attributes.Add("style", "visibility:hidden")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the injury section from the first row. An empty table leaves the controls unchanged.
    ''' </summary>
    Private Sub SetInjuryReportData(ByVal dtInjury As DataTable)

        If dtInjury.Rows.Count > 0 Then
            If Not (dtInjury.Rows(0)("fk_SurfaceType") Is DBNull.Value) Then ddSurfaceType.SelectedValue = dtInjury.Rows(0)("fk_SurfaceType")
            If Not (dtInjury.Rows(0)("SurfaceCondition") Is DBNull.Value) Then tbSurfaceCondition.Text = dtInjury.Rows(0)("SurfaceCondition")
            If Not (dtInjury.Rows(0)("ForeignMaterial") Is DBNull.Value) Then tbForeignMaterials.Text = dtInjury.Rows(0)("ForeignMaterial")
            If Not (dtInjury.Rows(0)("fk_Lighting") Is DBNull.Value) Then ddLighting.SelectedValue = dtInjury.Rows(0)("fk_Lighting")
            If Not (dtInjury.Rows(0)("fk_Weather") Is DBNull.Value) Then ddWeather.SelectedValue = dtInjury.Rows(0)("fk_Weather")
            If Not (dtInjury.Rows(0)("Temperature") Is DBNull.Value) Then tbTemperature.Text = dtInjury.Rows(0)("Temperature")
            If Not (dtInjury.Rows(0)("ContributingFactors") Is DBNull.Value) Then tbContributingFactors.Text = dtInjury.Rows(0)("ContributingFactors")
            If Not (dtInjury.Rows(0)("fk_FirstAidOfficer") Is DBNull.Value) Then ddOfficerGivingFirstAid.SelectedValue = dtInjury.Rows(0)("fk_FirstAidOfficer")
            If Not (dtInjury.Rows(0)("fk_SceneOfficer") Is DBNull.Value) Then ddSceneofAccidentExaminedBy.SelectedValue = dtInjury.Rows(0)("fk_SceneOfficer")
            If Not (dtInjury.Rows(0)("WasWellLit") Is DBNull.Value) Then cbAccidentAreaWasWellLit.Checked = dtInjury.Rows(0)("WasWellLit")
            ' DBNull selects -1, otherwise true selects 1 and false selects 0, as in the fire
            ' section.
            If dtInjury.Rows(0)("WasOffenderInvolved") Is DBNull.Value Then
                ddOffenderInvolved.SelectedValue = -1
            Else
                ddOffenderInvolved.SelectedValue = IIf(dtInjury.Rows(0)("WasOffenderInvolved"), 1, 0)
            End If
            ddOffender.SelectedValue = dtInjury.Rows(0)("fk_Offender")
            tbSurfaceCondition.Text = dtInjury.Rows(0)("SurfaceCondition")
            tbLocationofInjury.Text = dtInjury.Rows(0)("LocationOfInjury")
            tbExplainWhyNotWellLit.Text = dtInjury.Rows(0)("WellLitExplanation")
            tbFirstAidRendered.Text = dtInjury.Rows(0)("FirstAidGiven")
            tbAccidentSceneWasNotExamined.Text = dtInjury.Rows(0)("SceneNotExaminedExplain")
            tbSurfaceDamage.Text = dtInjury.Rows(0)("SurfaceDamage")
            If Not (dtInjury.Rows(0)("OfficerDispatchedDate") Is DBNull.Value) Then

                timeDispatched.xDateTime = Convert.ToDateTime(dtInjury.Rows(0)("OfficerDispatchedDate"))
            End If
            If Not (dtInjury.Rows(0)("OfficerArrivedDate") Is DBNull.Value) Then
                timeArrived.xDateTime = Convert.ToDateTime(dtInjury.Rows(0)("OfficerArrivedDate"))
            End If
            If Not (dtInjury.Rows(0)("OtherOfficers") Is DBNull.Value) Then
                tbOtherOfficers.Text = dtInjury.Rows(0)("OtherOfficers").ToString
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills the theft section from the first row. Money fields are shown as currency text, and a
    ''' DBNull amount clears the box.
    ''' </summary>
    Private Sub SetTheftReportData(ByVal dtTheft As DataTable)

        If dtTheft.Rows.Count > 0 Then
            Dim stolenValue = dtTheft.Rows(0)("StolenItemValue")
            Dim moneyOnPerson = dtTheft.Rows(0)("MoneyOnPerson")

            ddApprehendedBy.SelectedValue = dtTheft.Rows(0)("fk_ApprehendedBy")

            If Not (dtTheft.Rows(0)("TimeSubjectEnteredOffice") Is DBNull.Value) Then tmOffIn.xDateTime = dtTheft.Rows(0)("TimeSubjectEnteredOffice")

            If Not (dtTheft.Rows(0)("TimeSubjectLeftOffice") Is DBNull.Value) Then tmOffOut.xDateTime = dtTheft.Rows(0)("TimeSubjectLeftOffice")

            If Not (dtTheft.Rows(0)("MoneyOnPerson") Is DBNull.Value) Then
                ' Format with "Currency" follows the current culture; for example, 12.5 shows as
                ' "$12.50" under en-US.
                tbAmountMoneyonPerson.Text = Format(moneyOnPerson, "Currency")
            Else
                tbAmountMoneyonPerson.Text = ""
            End If

            ddSubjectsName.SelectedValue = dtTheft.Rows(0)("fk_Subject")
            tbPoliceCaseNumber.Text = dtTheft.Rows(0)("PoliceCaseNumber")

            tbWhatwasStolen.Text = dtTheft.Rows(0)("StolenItemDescription")

            If Not (dtTheft.Rows(0)("StolenItemValue") Is DBNull.Value) Then
                tbStolenItemsValue.Text = Format(stolenValue, "Currency")
            Else
                tbStolenItemsValue.Text = ""
            End If

            tbConcealment.Text = dtTheft.Rows(0)("LocationOfConcealment")

            If Not (dtTheft.Rows(0)("TimeOfConcealment") Is DBNull.Value) Then tmConc.xDateTime = dtTheft.Rows(0)("TimeOfConcealment")

            If Not (dtTheft.Rows(0)("TimeOfApprehension") Is DBNull.Value) Then tmApp.xDateTime = dtTheft.Rows(0)("TimeOfApprehension")

            If Not (dtTheft.Rows(0)("TimeFirstObserved") Is DBNull.Value) Then tmFO.xDateTime = dtTheft.Rows(0)("TimeFirstObserved")

            tbApprehension.Text = dtTheft.Rows(0)("LocationOfApprehension")

            tbFirstObservedTime.Text = dtTheft.Rows(0)("LocationFirstObserved")

            If Not dtTheft.Rows(0)("IsRetailTheft") Is DBNull.Value Then cbRetailTheft.Checked = dtTheft.Rows(0)("IsRetailTheft")
        End If

    End Sub
    ''' <summary>
    ''' The repeater is bound only when rows exist, so an empty table does not rebind it and it
    ''' keeps whatever it held before.
    ''' </summary>
    Private Sub SetInjuredPersonData(ByVal dtIpersons As DataTable)
        If dtIpersons.Rows.Count > 0 Then
            InjuredRepeater.DataSource = dtIpersons
            InjuredRepeater.DataBind()
        End If
    End Sub
    Private Sub SetReportIncidentData(ByVal dtIncident As DataTable)
        If dtIncident.Rows.Count > 0 Then
            ' TextBox1 records whether any incident rows were found: "Having Rows" when there are
            ' some, empty otherwise.
            TextBox1.Text = "Having Rows"
            IncidentRepeater.DataSource = dtIncident
            IncidentRepeater.DataBind()
        Else
            TextBox1.Text = ""
        End If
    End Sub
    Private Sub SetReportIncidentCostData(ByVal dtIncidentCost As DataTable)
        If dtIncidentCost.Rows.Count > 0 Then
            IncidentCostRepeater.DataSource = dtIncidentCost
            IncidentCostRepeater.DataBind()
        End If
    End Sub
    Private Sub SetOfficerWitnessData(ByVal dtOfficerWitness As DataTable)
        If dtOfficerWitness.Rows.Count > 0 Then

            OfficerWitnessRepeater.DataSource = dtOfficerWitness
            OfficerWitnessRepeater.DataBind()
        End If
    End Sub


    ''' <summary>
    ''' Loads the digital media stored under parentid for the given item type. Each item is handed
    ''' to downloaddataNew together with both parent ids.
    ''' </summary>
    Private Sub loaddata(ByVal parentid As String, ByVal newparentid As String, ByVal itemtype As Integer)
        Dim myreader As SqlDataReader
        Dim mycommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
        mycommand.CommandText = "dbo.[DigitalMediaGet]"
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Connection = _sqlConn

        ' The parameters are filled by position below, so the order of these Add calls must match
        ' the indexes 0 to 3.
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@parentID", SqlDbType.VarChar, 50))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@fk_ItemType", SqlDbType.Int, 4))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@GetLastItem", SqlDbType.Bit, 1))

        ' The user comes from the session. If the session holds nothing, this parameter has no
        ' usable value.
        mycommand.Parameters(0).Value = Session("userguid")
        mycommand.Parameters(1).Value = parentid
        mycommand.Parameters(2).Value = itemtype
        ' Passes 0 for the GetLastItem bit.
        mycommand.Parameters(3).Value = 0

        Try
            ' The connection is opened here rather than by the adapter. Fill leaves an already
            ' open connection open, which is why the Finally block closes it.
            _sqlConn.Open()

            Dim dt As New DataTable
            Dim da As New SqlClient.SqlDataAdapter(mycommand)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                ' Rows are handed on in the reverse of the order the procedure returns them, from
                ' the last row back to the first.
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    downloaddataNew(dt.Rows(i)("pk_DigitalMedia").ToString(), dt.Rows(i)("ContentType"), dt.Rows(i)("Extension"), False, dt.Rows(i)("Title"), dt.Rows(i)("Detail"), parentid, newparentid, itemtype)
                Next
            End If
        Finally
            If Not myreader Is Nothing Then
                If Not myreader.IsClosed Then
                    myreader.Close()
                End If
            End If

            ' Closes the connection only if it is still open, so a failure before or during Open
            ' does not cause a second error here.
            If _sqlConn.State = System.Data.ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub

#End Region

End Class
