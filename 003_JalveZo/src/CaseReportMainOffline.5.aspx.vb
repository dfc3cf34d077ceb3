Imports RadWindow.Net2
Imports JalteNor
Imports RadMenu.Net2
Imports Keyoti.RapidSpellWeb
Imports System.Data.SqlClient
Imports Telerik.WebControls
Imports ZENMERELExtensibility

Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page

#Region " Code to make controls read / write only "

    ''' <summary>
    ''' Locks or unlocks every input on the page in one place. Text boxes and drop-downs take
    ''' IsReadOnly = value, while check boxes and buttons take Enabled = Not value, so True means
    ''' locked for both kinds. A control added to the page stays editable in read-only mode unless
    ''' it is also listed here.
    ''' </summary>
    Private Sub controlsreadonly(ByVal value As Boolean)

        'CONTROL ITEMS THAT CAN BE SET TO READ ONLY

        Me.ddUserList.IsReadOnly = value
        If Not (value) Then
            ' When unlocking, the case number does not simply follow value. Whether it may be
            ' edited is a per-group rule looked up in the database. This relies on
            ' ViewState("groupid") already being set, which LoadExistingCaseReport does from
            ' fk_Group. If the key is missing, CType turns Nothing into group 0.
            Me.tbCaseNumber.IsReadOnly = ZenmerelReportData.GetReportReferenceEditStatus(CType(ViewState("groupid"), Integer), Sqlconnection1, 0)
        Else
            Me.tbCaseNumber.IsReadOnly = value
        End If
        Me.tbStreetName.IsReadOnly = value
        Me.tbStreetNumber.IsReadOnly = value
        Me.tbAptSuite.IsReadOnly = value
        Me.ddStreetDirection.IsReadOnly = value
        Me.ddStreetType.IsReadOnly = value
        Me.cbAttempted.IsReadOnly = value
        Me.cbAlarm.Enabled = Not value
        Me.cbDamage.Enabled = Not value
        Me.cbFire.Enabled = Not value
        Me.cbInjury.Enabled = Not value
        Me.cbTheft.Enabled = Not value
        Me.ddDisposition.IsReadOnly = value
        Me.tbReportSynopsis.IsReadOnly = value
        Me.cbDomesticViolence.Enabled = Not value
        Me.ddManagerOnDuty.IsReadOnly = value
        Me.ddManagerNotified.IsReadOnly = value
        Me.ddUCRRelatedCode.IsReadOnly = value
        Me.ddUCRDisposition.IsReadOnly = value
        Me.ddExceptionallyClearedType.IsReadOnly = value
        Me.cbHateCrimeRelated.Enabled = Not value
        Me.ddHateCrimeIncidents.IsReadOnly = value
        Me.cbIsJuvenileRelated.Enabled = Not value
        Me.cbIsConfidential.Enabled = Not value

        ' ALARM input controls

        Me.tmID.IsReadOnly = value
        Me.dtID.IsReadOnly = value
        Me.tmIOB.IsReadOnly = value
        Me.dtIOB.IsReadOnly = value
        Me.tmIOE.IsReadOnly = value
        Me.dtIOE.IsReadOnly = value
        Me.cbFalseAlarm.Enabled = Not value
        Me.tbAlarmTrigger.IsReadOnly = value
        Me.tbLocationofAlarm.IsReadOnly = value
        Me.ddAlarmType.IsReadOnly = value
        Me.ddAlarmStartedBy.IsReadOnly = value
        Me.ddKeyholder.IsReadOnly = value
        Me.tmKeyAr.IsReadOnly = value
        Me.tmKeyDep.IsReadOnly = value
        Me.tmOffAr.IsReadOnly = value
        Me.ddKeyHoldersIDType.IsReadOnly = value
        Me.tbIDNumber.IsReadOnly = value

        ' FIRE input controls

        Me.dpArrived.IsReadOnly = value
        Me.dpDeptArrived.IsReadOnly = value
        Me.dpFireControlled.IsReadOnly = value
        Me.tbDamageLocation.IsReadOnly = value
        Me.tbWhatwasDamaged.IsReadOnly = value
        Me.tbEstDamage.IsReadOnly = value
        Me.tbCauseofDamage.IsReadOnly = value
        Me.ddPersonCausingDamage.IsReadOnly = value
        Me.ddDamageonPurpose.IsReadOnly = value
        Me.tbIgnitionLocation.IsReadOnly = value
        Me.tbIgnitionSource.IsReadOnly = value
        Me.ddStructureType.IsReadOnly = value
        Me.tmFDCont.IsReadOnly = value
        Me.tmFDArr.IsReadOnly = value
        Me.tmAllC.IsReadOnly = value
        Me.tbEstDamageAmount.IsReadOnly = value
        Me.cbFirewasOutUponArrival.Enabled = Not value
        Me.tbItemsthatwereDamaged.IsReadOnly = value
        Me.ddPersonWhoStartedFire.IsReadOnly = value
        Me.ddArsonSuspected.IsReadOnly = value
        Me.ddNatureofAlarm.IsReadOnly = value
        Me.ddMethodofAlarm.IsReadOnly = value
        Me.ddFireReportedBy.IsReadOnly = value
        Me.tbAlarmPoint.IsReadOnly = value
        Me.cbFireDepartmentNotified.Enabled = Not value
        Me.cbSecurityDepartmentNotified.Enabled = Not value
        Me.cbMaintenanceNotified.Enabled = Not value

        ' Damage input controls
        Me.ddWasAnyoneInjured.IsReadOnly = value
        Me.tbWhatWasBurnedDamaged.IsReadOnly = value
        Me.cbRepairRequestNeeded.Enabled = Not value
        Me.tmRS.IsReadOnly = value
        Me.dtRS.IsReadOnly = value
        Me.tbSmokeSmellLocation.IsReadOnly = value
        Me.tbWhoExtinguishedFire.IsReadOnly = value
        Me.cbFireExtinguisherUsed.Enabled = Not value
        Me.ddExtinguisherType.IsReadOnly = value
        Me.ddWasittheCorrectExtinguisherType.IsReadOnly = value
        Me.ddWasitReplaced.IsReadOnly = value
        Me.tbWherewasExtinguisherTakenFrom.IsReadOnly = value
        Me.cbFireCouldhavebeenPrevented.Enabled = Not value
        Me.tbHow.IsReadOnly = value
        Me.dpKeyHolderArrived.IsReadOnly = value
        Me.dpKeyHolderDepTime.IsReadOnly = value
        Me.ddOfficerGivingFirstAid.IsReadOnly = value

        ' Injury input controls

        Me.cbAccidentAreaWasWellLit.Enabled = Not value
        Me.ddSceneofAccidentExaminedBy.IsReadOnly = value
        Me.tbExplainWhyNotWellLit.IsReadOnly = value
        Me.tbAccidentSceneWasNotExamined.IsReadOnly = value
        Me.tbFirstAidRendered.IsReadOnly = value
        Me.tbLocationofInjury.IsReadOnly = value
        Me.ddOffenderInvolved.IsReadOnly = value
        Me.ddOffender.IsReadOnly = value
        Me.ddSurfaceType.IsReadOnly = value
        Me.tbSurfaceCondition.IsReadOnly = value
        Me.tbForeignMaterials.IsReadOnly = value
        Me.ddLighting.IsReadOnly = value
        Me.ddWeather.IsReadOnly = value
        Me.tbTemperature.IsReadOnly = value
        Me.tbContributingFactors.IsReadOnly = value
        Me.tbSurfaceDamage.IsReadOnly = value

        Me.ddWhoWasInjured.IsReadOnly = value

        'THEFT Input Controls
        Me.ddApprehendedBy.IsReadOnly = value
        Me.tmOffIn.IsReadOnly = value
        Me.tmOffOut.IsReadOnly = value
        Me.tbAmountMoneyonPerson.IsReadOnly = value
        Me.ddSubjectsName.IsReadOnly = value
        Me.tbPoliceCaseNumber.IsReadOnly = value
        Me.tbWhatwasStolen.IsReadOnly = value
        Me.tbStolenItemsValue.IsReadOnly = value
        Me.tbConcealment.IsReadOnly = value
        Me.tbApprehension.IsReadOnly = value
        Me.tbFirstObservedTime.IsReadOnly = value
        Me.cbRetailTheft.Enabled = Not value
        Me.ddOfficerWitness.IsReadOnly = value
        Me.tmFO.IsReadOnly = value
        Me.dtFO.IsReadOnly = value
        Me.tmConc.IsReadOnly = value
        Me.dtConc.IsReadOnly = value
        Me.tmApp.IsReadOnly = value
        Me.dtApp.IsReadOnly = value

        Me.btnAddIncident.Enabled = Not value
        Me.btnAddInjured.Enabled = Not value
        Me.btnAddOfficerWitness.Enabled = Not value
        Me.btnHateCrimeIncidents.Enabled = Not value
        Me.tbIncidentCost.IsReadOnly = value
        Me.ddIncidentCost.IsReadOnly = value
        Me.btnAddCostItem.Enabled = Not value
    End Sub
#End Region

    Public Function IsShowRepeaterDelete() As Boolean
        ' Repeater delete buttons are shown only while the screen can be edited.
        Return MPR.IsScreenReadOnly = False
    End Function

    ''' <summary>
    ''' Maps a tri-state Yes/No drop-down to a database value. -1 (nothing chosen) becomes DBNull, 0
    ''' becomes False, and any other value becomes True. For example, 1 or 2 both give True.
    ''' </summary>
    Private Function GetBooleanValue(ByVal dd As ZENMERELDropDown) As Object
        If dd.SelectedValue = -1 Then
            Return DBNull.Value
        ElseIf dd.SelectedValue = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub OfficerWitnessInsert()
        ' -1 is the "no officer chosen" value. Nothing is inserted in that case.
        If ddOfficerWitness.SelectedValue = -1 Then Exit Sub
        Dim objCommand As New SqlCommand
        Dim objParameter As SqlParameter
        Dim intUserID As Integer
        Dim intOfficerID As Integer
        Dim gidReportID As Guid

        With objCommand
            .CommandText = "dbo.[ReportTheftObserverInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me.Sqlconnection1

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Officer", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            intUserID = CInt(Session("userguid"))
            intOfficerID = CInt(ddOfficerWitness.SelectedValue)
            ' ViewState("reportid") must hold a GUID string or Guid. New Guid throws
            ' FormatException otherwise.
            gidReportID = New Guid(Me.ViewState("reportid").ToString)

            .Parameters(0).Value = intUserID
            .Parameters(1).Value = intOfficerID
            .Parameters(2).Value = gidReportID

            Try
                Me.Sqlconnection1.Open()
                .ExecuteNonQuery()
                Me.Sqlconnection1.Close()
            Finally
                ' The Close in Try covers the normal path. This check makes sure the shared
                ' connection is also closed when ExecuteNonQuery throws.
                If Me.Sqlconnection1.State = ConnectionState.Open Then
                    Me.Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub

    Protected Sub Callback2_Callback(ByVal sender As Object, ByVal e As ComponentArt.Web.UI.CallBackEventArgs)

        ' The callback parameter carries two meanings. "1" means add the officer now selected in
        ' the drop-down. Any other value is taken as the ID of the officer to remove.
        ' Integer.Parse throws if that value is not numeric.
        If e.Parameter = "1" Then
            OfficerWitnessInsert()
        Else
            Dim gidReportID As Guid = New Guid(Me.ViewState("reportid").ToString)
            Dim objCommand As New SqlCommand
            Dim objParameter As SqlParameter

            With objCommand
                .CommandText = "dbo.[ReportTheftObserverDelete]"
                .CommandType = CommandType.StoredProcedure
                .Connection = Me.Sqlconnection1

                objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
                .Parameters.Add(objParameter)

                objParameter = New SqlParameter("@fk_Officer", SqlDbType.Int, 4)
                .Parameters.Add(objParameter)

                objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
                .Parameters.Add(objParameter)

                .Parameters(0).Value = Session("userguid")
                ' The officer ID comes from the callback parameter, not from the drop-down
                ' selection.
                .Parameters(1).Value = Integer.Parse(e.Parameter)
                .Parameters(2).Value = gidReportID

                Try
                    Me.Sqlconnection1.Open()
                    .ExecuteNonQuery()
                    Me.Sqlconnection1.Close()
                Finally
                    If Me.Sqlconnection1.State = ConnectionState.Open Then
                        Me.Sqlconnection1.Close()
                    End If
                End Try
            End With
        End If
        ' Reset to the "none" value after either action, so a later "1" callback does not insert
        ' the same officer again. OfficerWitnessInsert exits early on -1.
        ddOfficerWitness.DropDown.SelectedValue = "-1"
    End Sub

    Sub UpdateReportDateTime()
        Dim clientDate As Date = GetClientDate()
        lbl_RecordDate.Text = formatZENMERELDateTime(clientDate, False)
        Dim gidReportID As Guid
        With New SqlCommand
            ' Sqlconnection1 is replaced with a fresh connection built from the application
            ' connection string. Any later code on this page that uses Sqlconnection1 gets this
            ' new instance.
            Me.Sqlconnection1 = New SqlConnection(CType(Application("SQLConnectionString"), String))
            .CommandText = "dbo.[ReportRecordDateUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me.Sqlconnection1
            With .Parameters
                .Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
                .Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 4))
                With .Item(0)
                    gidReportID = New Guid(ViewState.Item("reportid").ToString)
                    .Value = gidReportID
                End With
                ' GetClientDate is called a second time, so the stored value can differ slightly
                ' from the label set above. SmallDateTime keeps only minute precision, so seconds
                ' are rounded away in the database.
                .Item(1).Value = GetClientDate()
            End With
            Try
                Me.Sqlconnection1.Open()
                .ExecuteNonQuery()
                Me.Sqlconnection1.Close()
            Finally
                If Me.Sqlconnection1.State = ConnectionState.Open Then
                    Me.Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub

    Private Function GetJuvenileSetting() As Boolean
        Dim objCommand As SqlCommand
        Dim objValue As Object

        objCommand = New SqlCommand
        objCommand.CommandText = "dbo.[DataGet]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = Me.Sqlconnection1

        Try
            objCommand.Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            objCommand.Parameters(0).Value = "HideJuvenileRecords"
            'handle situation when data not found in database
            Me.Sqlconnection1.Open()
            objValue = objCommand.ExecuteScalar()
            ' A stored null means the setting is off. When no row comes back, ExecuteScalar
            ' returns Nothing, and Convert.ToBoolean also turns that into False.
            If objValue Is DBNull.Value Then Return False

            Return Convert.ToBoolean(objValue)
        Finally
            If Me.Sqlconnection1.State = ConnectionState.Open Then
                Me.Sqlconnection1.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses its own connection rather than Sqlconnection1. A HasReviewed value of 0 means not
    ''' reviewed, and any other value means reviewed. No row at all also counts as not reviewed.
    ''' </summary>
    Private Function HasBeenReviewedForInvestigation() As Boolean
        Dim objConnection As New SqlConnection
        Dim objCommand As New SqlCommand
        Dim objParameter As SqlParameter
        Dim objDataReader As SqlDataReader
        Dim blnReturnValue As Boolean

        objConnection.ConnectionString = CType(Application("SQLConnectionString"), String)

        With objCommand
            .CommandText = "dbo.[InvestigationUserHasReviewed]"
            .CommandType = CommandType.StoredProcedure
            .Connection = objConnection

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Investigation", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = ViewState("InvestigationID")
            .Parameters(2).Value = ViewState("reportid")

            objConnection.Open()

            objDataReader = .ExecuteReader
            objDataReader.Read()

            ' HasRows does not depend on Read. When it is True, the Read above has moved onto the
            ' first row, so the column can be read.
            If objDataReader.HasRows Then
                If objDataReader("HasReviewed") = 0 Then
                    blnReturnValue = False
                Else
                    blnReturnValue = True
                End If
            Else
                blnReturnValue = False
            End If

            objConnection.Close()
        End With

        Return blnReturnValue
    End Function

    Private Sub CreateNewCaseReport()
        Dim strReportNumber As String
        Dim objConnection As New SqlConnection
        Dim objCommand As New SqlCommand
        Dim objParameter As SqlParameter

        objConnection.ConnectionString = CType(Application("SQLConnectionString"), String)

        With objCommand
            .CommandText = "dbo.[ReportNew]"
            .CommandType = CommandType.StoredProcedure
            .Connection = objConnection

            objParameter = New SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_ReportType", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 50)
            .Parameters.Add(objParameter)

            .Parameters(1).Value = Session("userguid")

            .Parameters(2).Value = CType(Guid.NewGuid(), Guid)
            ' The new key goes into ViewState before the insert runs. UpdateReportDateTime and the
            ' witness callbacks rebuild a Guid from ViewState("reportid"), and they would fail if
            ' it were absent.
            Me.ViewState.Add("reportid", .Parameters(2).Value)

            .Parameters(3).Value = 103
            .Parameters(4).Value = Me.ViewState("groupid")
            ' The reference number is generated before the insert. It is then passed to ReportNew,
            ' so the stored row and the number shown in tbCaseNumber start out the same.
            strReportNumber = ZenmerelReportData.GetNewReportReferenceNumber(CType(Request.Params("groupid"), Integer), objConnection, CType(GetClientDate().ToString, Date))
            .Parameters(5).Value = strReportNumber

            'Added for display purposes,
            'later when saved the default reference number will be strReportNumber
            'if tbCaseNumber is modified
            tbCaseNumber.Text = strReportNumber

            Try
                objConnection.Open()
                .ExecuteNonQuery()

                'get the TrackingNumber
                .CommandText = "dbo.[ReportTrackingNumberGet]"
                ' The same command object is reused for a second procedure that takes only
                ' @fk_Report. The old parameters must be cleared first, or they would be sent
                ' along with it.
                .Parameters.Clear()
                objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
                .Parameters.Add(objParameter)
                .Parameters(0).Value = Me.ViewState("reportid")
                ' The tracking number is fetched only when no reference number exists. This
                ' matches the load path, which shows ReferenceNumber when present and falls back
                ' to TrackingNumber.
                If tbCaseNumber.Text.Length = 0 Then
                    lblCaseNumber.Text = CType(.ExecuteScalar(), String)
                Else
                    lblCaseNumber.Text = tbCaseNumber.Text
                End If
                objConnection.Close()
            Finally
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            End Try
        End With

        ' The stamp is written after ReportNew has committed the row. UpdateReportDateTime opens
        ' its own connection and needs ViewState("reportid"), which was set above.
        UpdateReportDateTime()
    End Sub

    ''' <summary>
    ''' Fills the page from one CaseReportGet row for the report in ViewState("reportid"). If no row
    ''' is returned, no field is touched and neither groupid nor InvestigationID is stored.
    ''' </summary>
    Private Sub LoadExistingCaseReport()
        Dim objCommand As New SqlCommand
        Dim objDataReader As SqlDataReader = Nothing
        Dim objParameter As SqlParameter
        Dim strURL As String

        With objCommand
            .CommandText = "dbo.[CaseReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me.Sqlconnection1

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            With .Parameters
                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            End With
            Try
                Me.Sqlconnection1.Open()
                objDataReader = .ExecuteReader

                If objDataReader.Read() Then
                    If objDataReader.Item(0) IsNot DBNull.Value Then
                        ' The record date is read by position, so CaseReportGet must keep it as
                        ' its first column.
                        lbl_RecordDate.Text = formatZENMERELDateTime(objDataReader.Item(0), True)
                    End If
                    If objDataReader("DateReported") IsNot DBNull.Value Then 'tmID As TimePackage
                        tmID.xDateTime = CType(objDataReader("DateReported"), Date)
                    End If
                    If objDataReader("OccurredBefore") IsNot DBNull.Value Then 'tmIOE As TimePackage
                        tmIOE.xDateTime = CType(objDataReader("OccurredBefore"), Date)
                    End If
                    If objDataReader("OccurredAfter") IsNot DBNull.Value Then 'tmIOB As TimePackage
                        tmIOB.xDateTime = CType(objDataReader("OccurredAfter"), Date)
                    End If

                    If objDataReader("StreetNumber") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbStreetNumber.Text = CType(objDataReader("StreetNumber"), String)
                    End If
                    If objDataReader("fk_Direction") IsNot DBNull.Value Then 'ddName As ZENMERELDropDown
                        Me.ddStreetDirection.SelectedValue = CType(objDataReader("fk_Direction"), Integer)
                    End If

                    If objDataReader("Street") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbStreetName.Text = CType(objDataReader("Street"), String)
                    End If
                    If objDataReader("fk_StreetType") IsNot DBNull.Value Then 'ddName As ZENMERELDropDown
                        Me.ddStreetType.SelectedValue = CType(objDataReader("fk_StreetType"), Integer)
                    End If
                    If objDataReader("Apartment") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbAptSuite.Text = CType(objDataReader("Apartment"), String)
                    End If

                    ' This column is read without a DBNull check, so the row must always carry a
                    ' disposition. A null here raises InvalidCastException.
                    Me.ddDisposition.SelectedValue = CType(objDataReader("fk_Disposition"), Integer)

                    If objDataReader("IsDomesticViolence") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbDomesticViolence.Checked = CType(objDataReader("IsDomesticViolence"), Boolean)
                    End If

                    If objDataReader("IsJuvenileRelated") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbIsJuvenileRelated.Checked = CType(objDataReader("IsJuvenileRelated"), Boolean)
                    End If

                    If objDataReader("IsConfidential") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbIsConfidential.Checked = CType(objDataReader("IsConfidential"), Boolean)
                    End If

                    If objDataReader("ReferenceNumber") IsNot DBNull.Value Then
                        Me.tbCaseNumber.Text = CType(objDataReader("ReferenceNumber"), String)
                        Me.lblCaseNumber.Text = CType(objDataReader("ReferenceNumber"), String)
                    Else
                        ' Reports without a reference number fall back to the tracking number for
                        ' display. Here tbCaseNumber is left as it was.
                        Me.lblCaseNumber.Text = CType(objDataReader("TrackingNumber"), String)
                    End If

                    If objDataReader("IsHateCrime") IsNot DBNull.Value Then
                        Me.cbHateCrimeRelated.Checked = CType(objDataReader("IsHateCrime"), Boolean)
                        ' The panel is only ever shown here, never hidden. A report that is not a
                        ' hate crime keeps whatever visibility the panel already has.
                        If CType(objDataReader("IsHateCrime"), Boolean) Then Me.pnlHateCrimeRepeater.Visible = True
                    End If
                    If objDataReader("fk_UcrIncidentCode") Is DBNull.Value Then
                        ' -1 is the drop-down value for "nothing chosen". A null foreign key must
                        ' be shown as -1, not left at the previous selection.
                        Me.ddUCRRelatedCode.SelectedValue = -1
                    Else
                        Me.ddUCRRelatedCode.SelectedValue = CType(objDataReader("fk_UcrIncidentCode"), Integer)
                    End If
                    If objDataReader("fk_UcrExceptionalClearCode") Is DBNull.Value Then
                        Me.ddExceptionallyClearedType.SelectedValue = -1
                    Else
                        Me.ddExceptionallyClearedType.SelectedValue = CType(objDataReader("fk_UcrExceptionalClearCode"), Integer)
                    End If
                    If objDataReader("fk_UcrDispositionCode") Is DBNull.Value Then
                        Me.ddUCRDisposition.SelectedValue = -1
                    Else
                        Me.ddUCRDisposition.SelectedValue = CType(objDataReader("fk_UcrDispositionCode"), Integer)
                    End If

                    ' The synopsis is also read without a DBNull check. A null synopsis raises
                    ' InvalidCastException.
                    Me.tbReportSynopsis.Text = CType(objDataReader("Synopsis"), String)

                    If objDataReader("IsAlarmRelated") IsNot DBNull.Value Then
                        Me.cbAlarm.Checked = CType(objDataReader("IsAlarmRelated"), Boolean)
                    End If
                    If objDataReader("IsDamageRelated") IsNot DBNull.Value Then
                        Me.cbDamage.Checked = CType(objDataReader("IsDamageRelated"), Boolean)
                    End If
                    If objDataReader("IsFireRelated") IsNot DBNull.Value Then
                        Me.cbFire.Checked = CType(objDataReader("IsFireRelated"), Boolean)
                    End If
                    If objDataReader("IsInjuryRelated") IsNot DBNull.Value Then
                        Me.cbInjury.Checked = CType(objDataReader("IsInjuryRelated"), Boolean)
                    End If
                    If objDataReader("IsTheftRelated") IsNot DBNull.Value Then
                        Me.cbTheft.Checked = CType(objDataReader("IsTheftRelated"), Boolean)
                    End If

                    If objDataReader("fk_SupervisorOnDuty") Is DBNull.Value Then
                        Me.ddManagerOnDuty.SelectedValue = -1
                    Else
                        Me.ddManagerOnDuty.SelectedValue = CType(objDataReader("fk_SupervisorOnDuty"), Integer)
                    End If

                    If objDataReader("IsSupervisorNotified") Is DBNull.Value Then
                        Me.ddManagerNotified.SelectedValue = -1
                    Else
                        ' This is the reverse of GetBooleanValue. A bit column becomes drop-down
                        ' value 1 or 0, and a null becomes -1 (nothing chosen).
                        Me.ddManagerNotified.SelectedValue = CType(IIf(CType(objDataReader("IsSupervisorNotified"), Boolean), 1, 0), Integer)
                    End If

                    'Use to rebuild the hyperlink for the invesigation
                    If Not MPR.IsScreenReadOnly Then
                        strURL = "&i=y"
                    End If

                    ' Kept for HasBeenReviewedForInvestigation, which passes it straight to the
                    ' procedure. It may be DBNull when the report has no investigation.
                    Me.ViewState.Add("InvestigationID", objDataReader("fk_Investigation"))

                    ' Stored so controlsreadonly can look up the group's case-number edit rule. It
                    ' is only set when a row was found.
                    Me.ViewState.Add("groupid", objDataReader("fk_Group"))
                    objDataReader.Close()
                End If

            Finally
                ' The reader is closed before the connection, and only if it is still open. On the
                ' normal path it was already closed above.
                If Not objDataReader Is Nothing Then
                    If Not objDataReader.IsClosed Then
                        objDataReader.Close()
                    End If
                End If
                If Me.Sqlconnection1.State = ConnectionState.Open Then
                    Me.Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub

End Class
