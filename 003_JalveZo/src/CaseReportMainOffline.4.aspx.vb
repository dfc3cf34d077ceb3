Imports JalteNor
Imports ZENMERELExtensibility
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports ZENMERELGlobals

Partial Class CaseReportMainOffline

    Inherits System.Web.UI.Page


#Region "Private Methods"

    ''' <summary>
    ''' Builds the empty report XML for a new report and stores it in hdnXML; a missing reporttype
    ''' falls back to type "103".
    ''' </summary>
    Private Sub MakeInitialXML()
        Dim reptype As String
        ' A query string of "reporttype=" is not Nothing, so reptype becomes an empty string and
        ' Convert.ToInt32 below throws FormatException; a non-numeric value fails the same way.
        If Not Request.QueryString("reporttype") Is Nothing Then
            reptype = Request.QueryString("reporttype")
        Else
            reptype = "103"
        End If
        ' If ViewState("groupid") is Nothing, Convert.ToInt32 gives 0 for the group name lookup
        ' while the GroupId attribute is written empty.
        hdnXML.Value = ("<ReportMainInfo IsNewReport=""True"" ReportId="""" ReportName=""" & ZENMERELGlobals.GetReportName(Convert.ToInt32(reptype.Trim())).Replace("&", "&amp;") & """ GroupId=""" & ViewState("groupid") & """ GroupName=""" & _
        ZENMERELGlobals.GetGroupName(Convert.ToInt32(ViewState("groupid"))).Replace("&", "&amp;") & """ ReportType=""" & reptype & """ IsFinished=""False"" ReportStatus=""102"" IsDeleted=""False"" RecorderId=""" & Session("userguid") & """ > " & _
                          vbTab & "<CaseMainInfo>" & _
                          vbTab & vbTab & "<CaseNumber></CaseNumber>" & _
                          vbTab & vbTab & "<Prefix></Prefix>" & _
                          vbTab & vbTab & "<Reference></Reference>" & _
                          vbTab & vbTab & "<IsConfidential></IsConfidential>" & _
                          vbTab & vbTab & "<IsJuvenileRelated></IsJuvenileRelated>" & _
                          "      <IsDomesticViolenceRelated></IsDomesticViolenceRelated>" & _
                          "      <ReportRecorder Id=""-1""></ReportRecorder>" & _
                          vbTab & vbTab & "<Synopsis></Synopsis>" & _
                          vbTab & vbTab & "<IncidentDiscoveredAt><Date></Date><Time></Time></IncidentDiscoveredAt>" & _
                          vbTab & vbTab & "<IncidentOccuredBetween>" & _
                          "          <StartDate></StartDate>" & _
                          "          <EndDate></EndDate>" & _
                          vbTab & vbTab & vbTab & "<StartTime></StartTime>" & _
                          vbTab & vbTab & vbTab & "<EndTime></EndTime>" & _
                          vbTab & vbTab & "</IncidentOccuredBetween>" & _
                          vbTab & vbTab & "<Disposition Id=""-1""></Disposition>" & _
                          vbTab & vbTab & "<Location Id=""-1"" > </Location>" & _
                          vbTab & vbTab & "<SpecificLocation>" & _
                          vbTab & vbTab & vbTab & "<StreetNumber></StreetNumber>" & _
                          vbTab & vbTab & vbTab & "<Direction Id=""-1""></Direction>" & _
                          vbTab & vbTab & vbTab & "<StreetName></StreetName>" & _
                          vbTab & vbTab & vbTab & "<StreetType Id=""-1""></StreetType>" & _
                          vbTab & vbTab & vbTab & "<Appartment></Appartment>" & _
                          vbTab & vbTab & "</SpecificLocation>" & _
                          vbTab & vbTab & "<IsSupervisiorNotified Id=""-1""></IsSupervisiorNotified>" & _
                          vbTab & vbTab & "<SupervisorOnDuty Id=""-1""></SupervisorOnDuty>" & _
                          "      <ReportIncidents></ReportIncidents>" & _
                          "      <IncidentCost></IncidentCost>" & _
                          vbTab & vbTab & "<UCRInformation>" & _
                          vbTab & vbTab & vbTab & "<UCRRelatedCode Id=""-1""></UCRRelatedCode>" & _
                          vbTab & vbTab & vbTab & "<UCRDisposition Id=""-1""></UCRDisposition>" & _
                          vbTab & vbTab & vbTab & "<ExceptionallyClearedType  Id=""-1""></ExceptionallyClearedType>" & _
                          vbTab & vbTab & "</UCRInformation>" & _
                          "      <HateCrimeIncidents IsHateCrimeRelated=""""></HateCrimeIncidents>" & _
                          vbTab & "</CaseMainInfo>" & _
                          vbTab & "<AlarmInfo HasAlarmInfo=""False"" > " & _
                          vbTab & vbTab & "<FalseAlarm></FalseAlarm>" & _
                          vbTab & vbTab & "<AlarmLocation></AlarmLocation>" & _
                          vbTab & vbTab & "<OfficerArrivedTime>" & _
                          "          <Date></Date> " & _
                          "          <Time></Time> " & _
                          "      </OfficerArrivedTime>" & _
                          vbTab & vbTab & "<KeyholderArrivedTime>" & _
                          "      <Date></Date>" & _
                          "       <Time></Time>" & _
                          "     </KeyholderArrivedTime>" & _
                          vbTab & vbTab & "<KeyholderDepartureTime>" & _
                          "       <Date></Date>" & _
                          "       <Time></Time>" & _
                          "      </KeyholderDepartureTime>" & _
                          vbTab & vbTab & "<AlarmType Id=""-1""></AlarmType>" & _
                          vbTab & vbTab & "<AlarmTrigger></AlarmTrigger>" & _
                          vbTab & vbTab & "<AlarmStarter Id=""-1""></AlarmStarter>" & _
                          vbTab & vbTab & "<KeyholdersName Id=""-1""></KeyholdersName>" & _
                          vbTab & vbTab & "<KeyholderIdType Id=""-1""></KeyholderIdType>" & _
                          vbTab & vbTab & "<IDNumberInfo></IDNumberInfo>" & _
                          vbTab & "</AlarmInfo>" & _
                          vbTab & "<DamageInfo HasDamageInfo=""False"">" & _
                          vbTab & vbTab & "<DamageLocation></DamageLocation>" & _
                          vbTab & vbTab & "<DamagedItems></DamagedItems>" & _
                          vbTab & vbTab & "<EstDamageAmount></EstDamageAmount>" & _
                          vbTab & vbTab & "<SourceOfDamage></SourceOfDamage>" & _
                          vbTab & vbTab & "<PersonResponsible Id=""-1"" ></PersonResponsible>" & _
                          vbTab & vbTab & "<WasDamageOnPurpose Id=""-1"" ></WasDamageOnPurpose>" & _
                          vbTab & "</DamageInfo>" & _
                          vbTab & "<FireInfo HasFireInfo=""false"">" & _
                          vbTab & "    <TimeFireDeptArrived>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeFireDeptArrived>" & _
                          vbTab & "    <TimeFireControlled>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeFireControlled>" & _
                          vbTab & vbTab & "<StructureType Id=""-1""></StructureType>" & _
                          vbTab & vbTab & "<IgnitionLocation></IgnitionLocation>" & _
                          vbTab & vbTab & "<IgnitionSource></IgnitionSource>" & _
                          vbTab & vbTab & "<EstDamageAmount></EstDamageAmount>" & _
                          vbTab & vbTab & "<DamagedPropertyDesc></DamagedPropertyDesc>" & _
                          vbTab & vbTab & "<PersonStartedFire Id=""-1""></PersonStartedFire>" & _
                          vbTab & vbTab & "<IsArsonSuspected Id=""-1""></IsArsonSuspected>" & _
                          vbTab & vbTab & "<AlarmNature Id=""-1""></AlarmNature>" & _
                          vbTab & vbTab & "<AlarmMethod Id=""-1""></AlarmMethod>" & _
                          vbTab & vbTab & "<PersonReported Id=""-1""></PersonReported>" & _
                          vbTab & vbTab & "<AlarmPoint></AlarmPoint>" & _
                          vbTab & vbTab & "<AllClear></AllClear>" & _
                          vbTab & vbTab & "<WasFireDeptNotified></WasFireDeptNotified>" & _
                          vbTab & vbTab & "<WasSecurityDeptNotified></WasSecurityDeptNotified>" & _
                          vbTab & vbTab & "<WasMaintenanceNotified></WasMaintenanceNotified>" & _
                          vbTab & vbTab & "<WasAnyoneInjured Id=""-1""></WasAnyoneInjured>" & _
                          vbTab & vbTab & "<DamagedItems></DamagedItems>" & _
                          vbTab & vbTab & "<ItemRepairRequestNeeded></ItemRepairRequestNeeded>" & _
                          vbTab & vbTab & "<SubmitDate>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </SubmitDate>" & _
                          vbTab & vbTab & "<SmokeSource></SmokeSource>" & _
                          vbTab & vbTab & "<WasFireOutOnArrival></WasFireOutOnArrival>" & _
                          vbTab & vbTab & "<FireExtinguishedBy></FireExtinguishedBy>" & _
                          vbTab & vbTab & "<WasFireExtUsed></WasFireExtUsed>" & _
                          vbTab & vbTab & "<FireExtType Id=""-1""></FireExtType>" & _
                          vbTab & vbTab & "<WasFireExtCorrectType Id=""-1"">Yes</WasFireExtCorrectType>" & _
                          vbTab & vbTab & "<FireExtLocation></FireExtLocation>" & _
                          vbTab & vbTab & "<WasFireExtReplaced Id=""-1""></WasFireExtReplaced>" & _
                          vbTab & vbTab & "<WasFirePreventable></WasFirePreventable>" & _
                          vbTab & vbTab & "<HowWasFirePreventable></HowWasFirePreventable>" & _
                          vbTab & "</FireInfo>" & _
                          vbTab & "<InjuryInfo HasInjuryInfo=""False"">" & _
                          "      <InjuredPersons></InjuredPersons> " & _
                          vbTab & vbTab & "<FirstAidOfficer Id=""-1""></FirstAidOfficer>" & _
                          vbTab & vbTab & "<SceneOfficer Id=""-1""></SceneOfficer>" & _
                          vbTab & vbTab & "<SceneNotExaminedExplain></SceneNotExaminedExplain>" & _
                          vbTab & vbTab & "<LocationOfInjury></LocationOfInjury>" & _
                          vbTab & vbTab & "<WasOffenderInvolved Id=""-1""></WasOffenderInvolved>" & _
                          vbTab & vbTab & "<Offender Id=""-1""></Offender>" & _
                          vbTab & vbTab & "<WasWellLit></WasWellLit>" & _
                          vbTab & vbTab & "<WellLitExplanation></WellLitExplanation>" & _
                          vbTab & vbTab & "<FirstAidGiven></FirstAidGiven>" & _
                          vbTab & vbTab & "<ContributingFactors></ContributingFactors>" & _
                          vbTab & vbTab & "<SurfaceType Id=""-1""></SurfaceType>" & _
                          vbTab & vbTab & "<SurfaceDamage></SurfaceDamage>" & _
                          vbTab & vbTab & "<SurfaceCondition></SurfaceCondition>" & _
                          vbTab & vbTab & "<ForeignMaterial></ForeignMaterial>" & _
                          vbTab & vbTab & "<Lighting Id=""-1""></Lighting>" & _
                          vbTab & vbTab & "<Weather Id=""-1""></Weather>" & _
                          vbTab & vbTab & "<Temperature></Temperature>" & _
                          vbTab & "</InjuryInfo>" & _
                          vbTab & "<TheftInfo HasTheftInfo=""False"">" & _
                          vbTab & vbTab & "<IsRetailTheft></IsRetailTheft>" & _
                          vbTab & vbTab & "<LocationFirstObserved></LocationFirstObserved>" & _
                          vbTab & vbTab & "<TimeFirstObserved>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeFirstObserved>" & _
                          vbTab & vbTab & "<LocationOfConcealment></LocationOfConcealment>" & _
                          vbTab & vbTab & "<TimeOfConcealment>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeOfConcealment>" & _
                          vbTab & vbTab & "<LocationOfApprehension></LocationOfApprehension>" & _
                          vbTab & vbTab & "<TimeOfApprehension>" & _
                          "          <Date></Date>" & _
                          "          <Time></Time>" & _
                          "      </TimeOfApprehension>" & _
                          vbTab & vbTab & "<ApprehendedBy Id=""-1""></ApprehendedBy>" & _
                          vbTab & vbTab & "<MoneyOnPerson></MoneyOnPerson>" & _
                          vbTab & vbTab & "<TimeSubjectEnteredOffice></TimeSubjectEnteredOffice>" & _
                          vbTab & vbTab & "<TimeSubjectLeftOffice></TimeSubjectLeftOffice>" & _
                          vbTab & vbTab & "<StolenItemDescription></StolenItemDescription>" & _
                          vbTab & vbTab & "<StolenItemValue></StolenItemValue>" & _
                          vbTab & vbTab & "<Subject Id=""-1"" ></Subject>" & _
                          vbTab & vbTab & "<PoliceCaseNumber></PoliceCaseNumber>" & _
                          "      <OfficeWitnesses></OfficeWitnesses>" & _
                          vbTab & "</TheftInfo>" & _
                          "</ReportMainInfo>")
    End Sub

#End Region

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        ' Focus and refresh scripts are registered only on the first request for an existing
        ' report; postbacks skip them.
        If Request.Params("reportid") <> String.Empty AndAlso Not IsPostBack Then
            ClientScript.RegisterStartupScript(GetType(String), "Startup", "<script Language='javascript'>setfocus('dtIncidentReportTime:DateBox');</script>")
            If Not Request.Params("refreshp") Is Nothing Then
                ' Only "Y", in any case, requests the parent refresh; any other value or an absent
                ' refreshp does nothing.
                If Request.Params("refreshp").ToString.ToUpper = "Y" Then
                    If Not ClientScript.IsStartupScriptRegistered("refresh") Then
                        ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>onLoad=refreshchildparent();</script>")
                    End If
                End If
            End If
        End If
        ' This runs on every request, postbacks included, and after the startup scripts above are
        ' registered.
        controlsreadonly(False)
    End Sub

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' PreRenderComplete fires after every PreRender handler, so hiding ReverseSubmit here
    ''' overrides any visibility the toolbar was given during PreRender.
    ''' </summary>
    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
        MPR.ReportToolBar.ButtonVisibility(ToolBarButton.ReverseSubmit, False)
    End Sub

#End Region

    ''' <summary>
    ''' Sets whether the mark-as-read button is shown and enabled from the linked investigation and
    ''' the user's permissions.
    ''' </summary>
    Private Sub InvestigationCheck()

        ' ViewState can hold DBNull when the id came from a database value, so both DBNull and
        ' Nothing count as no linked investigation.
        If Me.ViewState("InvestigationID") Is DBNull.Value Or Me.ViewState("InvestigationID") Is Nothing Then
            btnMarkAsRead.Visible = False
        Else
            btnMarkAsRead.Visible = True

            Dim InvestigationBoolean As Boolean = HasBeenReviewedForInvestigation()

            ' A report already reviewed for the investigation keeps the button visible but
            ' disabled.
            If InvestigationBoolean = True Then

                btnMarkAsRead.Enabled = False
            Else
                btnMarkAsRead.Enabled = True
            End If
        End If

        'If the user has no read permission then hide the Mark as Read Button
        Dim UPermission As New JalteNor.ZENMERELPermissions(Session("userguid"), Application("SQLConnectionString"))
        ' This permission check runs after the investigation check, so a user without ReportRead
        ' never sees the button whatever the investigation state.
        Dim ReadPermission As Boolean = UPermission.GetRolePermission(UserRoleType.ReportRead)
        ' With read permission, the Visible and Enabled values set above are kept.
        If ReadPermission Then

        Else
            btnMarkAsRead.Visible = False
        End If

    End Sub


    Private Sub HideShowReportAddress()
        Dim cnt As Control
        Dim ReportAddress As System.Web.UI.HtmlControls.HtmlTable

        ' The table sits inside ContentPlaceHolder1 of the page's first control, so it is looked
        ' up through that naming container; if the placeholder is not found, cnt is Nothing and
        ' the next line throws.
        cnt = Me.Page.Controls.Item(0).FindControl("ContentPlaceHolder1")
        ReportAddress = cnt.FindControl("AddressTable")

        If Not ReportAddress Is Nothing Then
            ' The setting is upper-cased, so any casing of true or false matches; any other value
            ' leaves the table and cells as the markup renders them.
            Dim getsetting As String = UCase(LoadSystemSetting("EnableReportAddress", True, Nothing))
            ' This branch shows the table and H1 to H4 but leaves AH1 to AH5 unchanged, while the
            ' FALSE branch hides cells but not the table itself.
            If getsetting = "TRUE" Then
                ReportAddress.Visible = True
                ReportAddress.FindControl("H1").Visible = True
                ReportAddress.FindControl("H2").Visible = True
                ReportAddress.FindControl("H3").Visible = True
                ReportAddress.FindControl("H4").Visible = True
            ElseIf getsetting = "FALSE" Then
                ' FindControl returns Nothing for a cell missing from the table, and setting
                ' Visible on it then throws NullReferenceException.
                ReportAddress.FindControl("H1").Visible = False
                ReportAddress.FindControl("H2").Visible = False
                ReportAddress.FindControl("H3").Visible = False
                ReportAddress.FindControl("H4").Visible = False
                ReportAddress.FindControl("AH1").Visible = False
                ReportAddress.FindControl("AH2").Visible = False
                ReportAddress.FindControl("AH3").Visible = False
                ReportAddress.FindControl("AH4").Visible = False
                ReportAddress.FindControl("AH5").Visible = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads one named setting through the DataGet procedure and returns it upper-cased.
    ''' </summary>
    Private Function GetSystemSetting(ByVal SettingName As String) As Object

        Dim cmdval As New SqlCommand()
        Dim myconn As New SqlConnection(Application("SQLConnectionString"))
        With cmdval
            .Connection = myconn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                myconn.Open()
                .Parameters(0).Value = SettingName
                ' ExecuteScalar returns Nothing when no row comes back, and the late-bound ToUpper
                ' call then throws; callers get upper-case text only when a value is found.
                Return .ExecuteScalar().ToUpper()
            Finally
                ' The connection is closed here even when the parameter setup or ExecuteScalar
                ' throws.
                myconn.Close()
            End Try
        End With

    End Function


    ''' <summary>
    ''' Records that the current user has reviewed this report for its investigation, then closes
    ''' the window.
    ''' </summary>
    Private Sub btnMarkAsRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMarkAsRead.Click

        ' Both the investigation id and the report id must be in ViewState; otherwise the click
        ' does nothing.
        If Not Me.ViewState("InvestigationID") Is Nothing And Not Me.ViewState("reportid") Is Nothing Then

            Dim command As SqlClient.SqlCommand
            Dim connection As New SqlClient.SqlConnection()
            command = New SqlClient.SqlCommand()

            connection.ConnectionString = Application("SQLConnectionString")

            command.CommandText = "dbo.[InvestigationReviewUpdate]"
            command.CommandType = CommandType.StoredProcedure
            command.Connection = connection

            ' @fk_User is typed Int, so Session("userguid") must hold a value convertible to Int32
            ' or ExecuteNonQuery throws.
            command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            command.Parameters.Add(New SqlClient.SqlParameter("@fk_Investigation", SqlDbType.UniqueIdentifier, 16))
            command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            command.Parameters.Add(New SqlClient.SqlParameter("@HasReviewed", SqlDbType.Bit, 1))

            command.Parameters(0).Value = Session("userguid") 'UserID Integer
            command.Parameters(1).Value = Me.ViewState("InvestigationID") 'Investigation Guid
            command.Parameters(2).Value = Me.ViewState("reportid") 'Report Guid
            ' HasReviewed is always sent as 1, so this button can only mark a report reviewed,
            ' never clear it.
            command.Parameters(3).Value = 1 'Boolean True

            connection.Open()
            command.ExecuteNonQuery()
            connection.Close()

            ' Disabling the button stops a second click on the rendered page if the window stays
            ' open.
            Me.btnMarkAsRead.Enabled = False

            ' This uses the same "refresh" key as Page_PreRender, but that block runs only when
            ' IsPostBack is False, so on this postback the close script is the one registered.
            ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>window.close(); </script>")

        End If

    End Sub


    Private Sub SetupJSEventHandlers()

    End Sub

End Class
