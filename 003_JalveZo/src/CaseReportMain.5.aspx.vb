Imports System.Data.SqlClient
Imports System.Xml

Partial Public Class CaseReportMain
    Inherits BasePage

#Region "private variables"

    ''' <summary>
    ''' Shared by every loader in this class. Each one opens it and closes it in its Finally, so
    ''' loaders must run one after another, never while another holds it open.
    ''' </summary>
    Private _sqlConn As SqlConnection

    Public WithEvents MPR As MasterPageReport

#End Region

#Region " Load report "
    ''' <summary>
    ''' Builds the ReportMainInfo element for the report whose id is in ViewState("reportid") and
    ''' returns it as a string. All elements are created up front and appended whether or not a row
    ''' is found, so a missing row still yields the full structure, only empty and without Id
    ''' attributes.
    ''' </summary>
    Private Function LoadCaseReportMainXml(ByVal reportType As String, ByVal groupName As String, ByVal reportStatus As String, ByVal xmlDigitalMedia As XmlElement) As String

        Dim cmd As New SqlCommand
        Dim rdr As SqlDataReader = Nothing
        cmd.CommandText = "dbo.[CaseReportGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _sqlConn
        ' Parameters are filled by position below: index 0 is @fk_User and index 1 the report id.
        ' Reordering these Add calls swaps the values.
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            ' Runs before the Try, so a missing or malformed report id throws here before the
            ' connection is opened.
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With

        Dim xmlDoc As New XmlDocument
        Dim xmlReportMainInfo As XmlElement = xmlDoc.CreateElement("ReportMainInfo")
        Dim xmlCaseMainInfo As XmlElement = xmlDoc.CreateElement("CaseMainInfo")

        Dim xmlCaseNumber As XmlElement = xmlDoc.CreateElement("CaseNumber")

        Dim xmlAlarmInfo As XmlElement = xmlDoc.CreateElement("AlarmInfo")
        Dim xmlDamageInfo As XmlElement = xmlDoc.CreateElement("DamageInfo")
        Dim xmlFireInfo As XmlElement = xmlDoc.CreateElement("FireInfo")
        Dim xmlInjuryInfo As XmlElement = xmlDoc.CreateElement("InjuryInfo")
        Dim xmlTheftInfo As XmlElement = xmlDoc.CreateElement("TheftInfo")

        Dim xmlDateReported As XmlElement = xmlDoc.CreateElement("IncidentDiscoveredAt")
        Dim xmlDateOfOccurrence As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlTimeOfOccurrence As XmlElement = xmlDoc.CreateElement("Time")
        Dim xmlIncidentOccuredBetween As XmlElement = xmlDoc.CreateElement("IncidentOccuredBetween")
        Dim xmlIncidentOccurredAfterDate As XmlElement = xmlDoc.CreateElement("StartDate")
        Dim xmlIncidentOccurredAfterTime As XmlElement = xmlDoc.CreateElement("StartTime")
        Dim xmlIncidentOccurredbeforeDate As XmlElement = xmlDoc.CreateElement("EndDate")
        Dim xmlIncidentOccurredbeforeTime As XmlElement = xmlDoc.CreateElement("EndTime")

        Dim xmlCaseDisposition As XmlElement = xmlDoc.CreateElement("Disposition")
        Dim xmlLocation As XmlElement = xmlDoc.CreateElement("Location")
        Dim xmlIsSupervisorNotified As XmlElement = xmlDoc.CreateElement("IsSupervisiorNotified")
        Dim xmlSupervisorOnDuty As XmlElement = xmlDoc.CreateElement("SupervisorOnDuty")

        Dim xmlNarrative As XmlElement = xmlDoc.CreateElement("Synopsis")
        Dim xmlLoggedByUser As XmlElement = xmlDoc.CreateElement("ReportRecorder")

        Dim xmlRelatedIncidents As XmlElement = xmlDoc.CreateElement("ReportIncidents")
        Dim xmlIncidentCost As XmlElement = xmlDoc.CreateElement("IncidentCost")
        Dim xmlIsHateCrimeRelated As XmlElement = xmlDoc.CreateElement("HateCrimeIncidents")
        Dim xmlUcrStatus As XmlElement = xmlDoc.CreateElement("UCRInformation")
        Dim xmlUcrRelatedCode As XmlElement = xmlDoc.CreateElement("UCRRelatedCode")
        Dim xmlUcrDispositionCode As XmlElement = xmlDoc.CreateElement("UCRDisposition")
        Dim xmlUcrClearedException As XmlElement = xmlDoc.CreateElement("ExceptionallyClearedType")

        Dim xmlLocationAddress As XmlElement = xmlDoc.CreateElement("SpecificLocation")
        Dim xmlStreetNumber As XmlElement = xmlDoc.CreateElement("StreetNumber")
        Dim xmlStreetName As XmlElement = xmlDoc.CreateElement("StreetName")
        Dim xmlStreetType As XmlElement = xmlDoc.CreateElement("StreetType")
        Dim xmlDirection As XmlElement = xmlDoc.CreateElement("Direction")
        Dim xmlApartment As XmlElement = xmlDoc.CreateElement("Appartment")

        Dim xmlCaseReference As XmlElement = xmlDoc.CreateElement("Reference")
        Dim xmlPrefix As XmlElement = xmlDoc.CreateElement("Prefix")
        Dim xmlIsConfidential As XmlElement = xmlDoc.CreateElement("IsConfidential")
        Dim xmlIsJuvenileRelated As XmlElement = xmlDoc.CreateElement("IsJuvenileRelated")
        Dim xmlIsDomesticViolencelRelated As XmlElement = xmlDoc.CreateElement("IsDomesticViolenceRelated")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader
            If rdr.Read Then

                xmlReportMainInfo.SetAttribute("ReportId", ViewState("reportid").ToString)
                xmlReportMainInfo.SetAttribute("GroupId", ViewState("groupId").ToString)
                xmlReportMainInfo.SetAttribute("GroupName", groupName)
                xmlReportMainInfo.SetAttribute("ReportType", reportType)
                xmlReportMainInfo.SetAttribute("IsNewReport", "False")
                ' First and last names are joined with no separator, so "first" and "last" become
                ' "firstlast".
                xmlReportMainInfo.SetAttribute("Recorder", Session("userfirstName") & Session("userlastName"))
                xmlReportMainInfo.SetAttribute("RecorderId", Session("userguid"))
                xmlReportMainInfo.SetAttribute("ReportStatus", reportStatus)
                xmlReportMainInfo.SetAttribute("RecordDate", rdr("RecordDate"))
                xmlReportMainInfo.SetAttribute("IsDeleted", "False")
                xmlReportMainInfo.SetAttribute("IsFinished", "False")

                ' The case number falls back to TrackingNumber when ReferenceNumber is null.
                ' TrackingNumber is read with no null check of its own.
                If Not rdr("ReferenceNumber") Is DBNull.Value Then
                    xmlCaseNumber.InnerText = rdr("ReferenceNumber")
                Else
                    xmlCaseNumber.InnerText = rdr("TrackingNumber")
                End If

                If Not rdr("Prefix") Is DBNull.Value Then
                    xmlPrefix.InnerText = rdr("Prefix").ToString
                End If


                If Not rdr("Reference") Is DBNull.Value Then
                    xmlCaseReference.InnerText = rdr("Reference").ToString
                End If

                If Not rdr("IsConfidential") Is DBNull.Value Then
                    xmlIsConfidential.InnerText = rdr("IsConfidential").ToString
                End If

                If Not rdr("IsJuvenileRelated") Is DBNull.Value Then
                    xmlIsJuvenileRelated.InnerText = rdr("IsJuvenileRelated").ToString
                End If

                If Not rdr("IsDomesticViolence") Is DBNull.Value Then
                    xmlIsDomesticViolencelRelated.InnerText = rdr("IsDomesticViolence").ToString
                End If

                If Not rdr("Recorder") Is DBNull.Value Then
                    xmlLoggedByUser.SetAttribute("Id", rdr("Recorder"))
                End If

                If Not rdr("Synopsis") Is DBNull.Value Then
                    xmlNarrative.InnerText = rdr("Synopsis")
                End If

                If Not rdr("DateReported") Is DBNull.Value Then
                    ' The value is parsed back from its string form. The date follows the server
                    ' culture's short date pattern, and the time is a TimeSpan string, so 2:05:30
                    ' PM becomes "14:05:30".
                    xmlDateOfOccurrence.InnerText = Date.Parse(rdr("DateReported")).ToShortDateString
                    xmlTimeOfOccurrence.InnerText = (Date.Parse(rdr("DateReported")).TimeOfDay).ToString
                End If

                If Not rdr("OccurredBefore") Is DBNull.Value Then
                    xmlIncidentOccurredAfterDate.InnerText = Date.Parse(rdr("OccurredBefore")).ToShortDateString
                    xmlIncidentOccurredAfterTime.InnerText = (Date.Parse(rdr("OccurredBefore")).TimeOfDay).ToString
                End If

                If Not rdr("OccurredAfter") Is DBNull.Value Then
                    xmlIncidentOccurredbeforeDate.InnerText = Date.Parse(rdr("OccurredAfter")).ToShortDateString
                    xmlIncidentOccurredbeforeTime.InnerText = (Date.Parse(rdr("OccurredAfter")).TimeOfDay).ToString
                End If

                ' Unlike the fields around it, this has no DBNull check, so the procedure is
                ' expected always to return a disposition.
                xmlCaseDisposition.SetAttribute("Id", rdr("fk_Disposition"))

                ' OrElse keeps Convert from running on DBNull. A negative id is treated like null
                ' and leaves Location without an Id attribute.
                If rdr("fk_Location") Is DBNull.Value _
                OrElse Convert.ToInt32(rdr("fk_Location").ToString) < 0 Then
                    '--do nothing
                Else
                    xmlLocation.SetAttribute("Id", rdr("fk_Location"))
                End If

                If Not rdr("StreetNumber") Is DBNull.Value Then
                    xmlStreetNumber.InnerText = rdr("StreetNumber")
                End If

                If Not rdr("fk_Direction") Is DBNull.Value Then
                    xmlDirection.SetAttribute("Id", rdr("fk_Direction"))
                End If

                If Not rdr("Street") Is DBNull.Value Then
                    xmlStreetName.InnerText = rdr("Street")
                End If

                If Not rdr("fk_StreetType") Is DBNull.Value Then
                    xmlStreetType.SetAttribute("Id", rdr("fk_StreetType"))
                End If

                If Not rdr("Apartment") Is DBNull.Value Then
                    xmlApartment.InnerText = rdr("Apartment")
                End If

                ' -1 is written for null, so the consumer always receives an Id attribute here.
                ' The same convention is used for the supervisor flag and the UCR codes below.
                If rdr("fk_SupervisorOnDuty") Is DBNull.Value Then
                    xmlSupervisorOnDuty.SetAttribute("Id", "-1")
                Else
                    xmlSupervisorOnDuty.SetAttribute("Id", rdr("fk_SupervisorOnDuty"))
                End If

                If (rdr("IsSupervisorNotified") Is DBNull.Value) Then
                    xmlIsSupervisorNotified.SetAttribute("Id", "-1")
                Else
                    ' The bit is mapped to 1 or 0 so it lines up with the -1 "not set" value. Both
                    ' IIf branches are constants, so evaluating both is harmless.
                    xmlIsSupervisorNotified.SetAttribute("Id", IIf(rdr("IsSupervisorNotified"), 1, 0))
                End If

                If (rdr("fk_UcrIncidentCode") Is DBNull.Value) Then
                    xmlUcrRelatedCode.SetAttribute("Id", "-1")
                Else
                    xmlUcrRelatedCode.SetAttribute("Id", rdr("fk_UcrIncidentCode"))
                End If

                If (rdr("fk_UcrExceptionalClearCode") Is DBNull.Value) Then
                    xmlUcrClearedException.SetAttribute("Id", "-1")
                Else
                    xmlUcrClearedException.SetAttribute("Id", rdr("fk_UcrExceptionalClearCode"))
                End If

                If (rdr("fk_UcrDispositionCode") Is DBNull.Value) Then
                    xmlUcrDispositionCode.SetAttribute("Id", "-1")
                Else
                    xmlUcrDispositionCode.SetAttribute("Id", rdr("fk_UcrDispositionCode"))
                End If

                If Not rdr("IsHateCrime") Is DBNull.Value Then
                    ' The column is converted to text and back to Boolean, so the attribute reads
                    ' "True" or "False". When the column is null the attribute is left off, rather
                    ' than set to -1.
                    xmlIsHateCrimeRelated.SetAttribute("IsHateCrimeRelated", Convert.ToBoolean(rdr("IsHateCrime").ToString))
                End If


                If Not rdr("IsAlarmRelated") Is DBNull.Value Then
                    ' The Has...Info flags are only set when the column is not null. The section
                    ' elements themselves are always appended, even when a flag is False or
                    ' missing.
                    xmlAlarmInfo.SetAttribute("HasAlarmInfo", Convert.ToBoolean(rdr("IsAlarmRelated").ToString))
                End If

                If Not rdr("IsDamageRelated") Is DBNull.Value Then
                    xmlDamageInfo.SetAttribute("HasDamageInfo", Convert.ToBoolean(rdr("IsDamageRelated")).ToString)
                End If

                If Not rdr("IsFireRelated") Is DBNull.Value Then
                    xmlFireInfo.SetAttribute("HasFireInfo", Convert.ToBoolean(rdr("IsFireRelated")).ToString)
                End If

                If Not rdr("IsInjuryRelated") Is DBNull.Value Then
                    xmlInjuryInfo.SetAttribute("HasInjuryInfo", Convert.ToBoolean(rdr("IsInjuryRelated")).ToString)
                End If

                If Not rdr("IsTheftRelated") Is DBNull.Value Then
                    xmlTheftInfo.SetAttribute("HasTheftInfo", Convert.ToBoolean(rdr("IsTheftRelated")).ToString)
                End If

                ' Only reached when a row was read. Otherwise the Finally closes the reader.
                rdr.Close()
            End If
        Finally
            If Not rdr Is Nothing Then
                If Not (rdr.IsClosed) Then
                    rdr.Close()
                End If
            End If

            ' The connection must be closed before the section loaders below, because each of them
            ' calls Open on this same connection, and Open throws if it is already open.
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        '--Load Alarm Info 
        LoadAlarmInfoXml(xmlDoc, xmlAlarmInfo)

        '--Load Damage Info 
        LoaddamageInfoXml(xmlDoc, xmlDamageInfo)

        '--Load Fire Info 
        LoadFireInfoXml(xmlDoc, xmlFireInfo)

        ' Each section loader adds its children to the element passed in. Every element comes from
        ' xmlDoc, since nodes can only be appended within the document that created them.
        LoadInjuryInfoXml(xmlDoc, xmlInjuryInfo)

        LoadTheftInfoXml(xmlDoc, xmlTheftInfo)

        LoadIncidentRepeaterXml(xmlDoc, xmlRelatedIncidents)

        LoadIncidentCostRepeaterXml(xmlDoc, xmlIncidentCost)

        LoadHateCrimeRepeaterXml(xmlDoc, xmlIsHateCrimeRelated)

        '--date of occurrence/time 
        xmlDateReported.AppendChild(xmlDateOfOccurrence)
        xmlDateReported.AppendChild(xmlTimeOfOccurrence)

        '--occured between
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredAfterDate)
        ' Children go in this order: start date, end date, start time, end time. Anything reading
        ' them by position depends on it.
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredbeforeDate)
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredAfterTime)
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredbeforeTime)

        xmlLocationAddress.AppendChild(xmlStreetNumber)
        xmlLocationAddress.AppendChild(xmlDirection)
        xmlLocationAddress.AppendChild(xmlStreetName)
        xmlLocationAddress.AppendChild(xmlStreetType)
        xmlLocationAddress.AppendChild(xmlApartment)

        xmlUcrStatus.AppendChild(xmlUcrRelatedCode)
        xmlUcrStatus.AppendChild(xmlUcrDispositionCode)
        xmlUcrStatus.AppendChild(xmlUcrClearedException)

        '--build report main 
        xmlCaseMainInfo.AppendChild(xmlCaseNumber)
        xmlCaseMainInfo.AppendChild(xmlPrefix)
        xmlCaseMainInfo.AppendChild(xmlCaseReference)
        xmlCaseMainInfo.AppendChild(xmlIsConfidential)
        xmlCaseMainInfo.AppendChild(xmlIsJuvenileRelated)
        xmlCaseMainInfo.AppendChild(xmlIsDomesticViolencelRelated)
        xmlCaseMainInfo.AppendChild(xmlLoggedByUser)
        xmlCaseMainInfo.AppendChild(xmlNarrative)
        xmlCaseMainInfo.AppendChild(xmlDateReported)
        xmlCaseMainInfo.AppendChild(xmlIncidentOccuredBetween)
        xmlCaseMainInfo.AppendChild(xmlCaseDisposition)
        xmlCaseMainInfo.AppendChild(xmlLocation)
        xmlCaseMainInfo.AppendChild(xmlLocationAddress)
        xmlCaseMainInfo.AppendChild(xmlIsSupervisorNotified)
        xmlCaseMainInfo.AppendChild(xmlSupervisorOnDuty)
        xmlCaseMainInfo.AppendChild(xmlRelatedIncidents)
        xmlCaseMainInfo.AppendChild(xmlIncidentCost)
        xmlCaseMainInfo.AppendChild(xmlUcrStatus)
        xmlCaseMainInfo.AppendChild(xmlIsHateCrimeRelated)

        ' xmlReportMainInfo is never appended to xmlDoc. OuterXml still serializes it with all its
        ' children.
        xmlReportMainInfo.AppendChild(xmlCaseMainInfo)

        xmlReportMainInfo.AppendChild(xmlAlarmInfo)
        xmlReportMainInfo.AppendChild(xmlDamageInfo)
        xmlReportMainInfo.AppendChild(xmlFireInfo)
        xmlReportMainInfo.AppendChild(xmlInjuryInfo)
        xmlReportMainInfo.AppendChild(xmlTheftInfo)

        '--load digital media 
        MPR.LoadDigitalMedia(ViewState("reportid").ToString, ExecEnums.DigitalMediaType.CaseReportMain, xmlDigitalMedia)

        '--return
        Return xmlReportMainInfo.OuterXml

    End Function

    ''' <summary>
    ''' Adds alarm details to xmlAlarmInfo from the first row of AlarmInfoReportGet. Only the three
    ''' timestamps are checked for null. The other columns are expected to be present whenever a row
    ''' exists.
    ''' </summary>
    Private Sub LoadAlarmInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlAlarmInfo As XmlElement)
        Dim rdr As SqlDataReader = Nothing
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[AlarmInfoReportGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _sqlConn
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With

        ' Several children share the names Date and Time. They are separate objects, each placed
        ' under its own parent below.
        Dim xmlFalseAlarm As XmlElement = xmlDoc.CreateElement("FalseAlarm")
        Dim xmlAlarmLocation As XmlElement = xmlDoc.CreateElement("AlarmLocation")
        Dim xmlOfficerArrivalTime As XmlElement = xmlDoc.CreateElement("OfficerArrivedTime")
        Dim xmlOfficerArrivalTimeDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlOfficerArrivalTimeTime As XmlElement = xmlDoc.CreateElement("Time")

        Dim xmlKeyholderArrivedTime As XmlElement = xmlDoc.CreateElement("KeyholderArrivedTime")
        Dim xmlKeyholderArrivedTimeDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlKeyholderArrivedTimeTime As XmlElement = xmlDoc.CreateElement("Time")

        Dim xmlKeyholderLeftTime As XmlElement = xmlDoc.CreateElement("KeyholderDepartureTime")
        Dim xmlKeyholderLeftTimeDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlKeyholderLeftTimeTime As XmlElement = xmlDoc.CreateElement("Time")

        Dim xmlAlarmType As XmlElement = xmlDoc.CreateElement("AlarmType")
        Dim xmlAlarmTrigger As XmlElement = xmlDoc.CreateElement("AlarmTrigger")
        Dim xmlAlarmStarter As XmlElement = xmlDoc.CreateElement("AlarmStarter")
        Dim xmlKeyholderName As XmlElement = xmlDoc.CreateElement("KeyholdersName")
        Dim xmlKeyholderIdType As XmlElement = xmlDoc.CreateElement("KeyholderIdType")
        Dim xmlKeyholderID As XmlElement = xmlDoc.CreateElement("IDNumberInfo")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader
            If rdr.Read Then
                xmlAlarmTrigger.InnerText = rdr("AlarmTrigger")
                xmlAlarmLocation.InnerText = rdr("AlarmLocation")
                xmlAlarmType.SetAttribute("Id", rdr("fk_AlarmType"))
                xmlAlarmStarter.SetAttribute("Id", rdr("fk_AlarmStarter"))
                xmlKeyholderName.SetAttribute("Id", rdr("fk_Keyholder"))
                ' The Boolean is written as "True" or "False".
                xmlFalseAlarm.InnerText = Convert.ToBoolean(rdr("FalseAlarm").ToString)

                If Not rdr("OfficerArrivalTime") Is DBNull.Value Then
                    xmlOfficerArrivalTimeDate.InnerText = Date.Parse(rdr("OfficerArrivalTime")).ToShortDateString
                    xmlOfficerArrivalTimeTime.InnerText = (Date.Parse(rdr("OfficerArrivalTime")).TimeOfDay).ToString
                End If

                If Not rdr("KeyholderArrivalTime") Is DBNull.Value Then
                    xmlKeyholderArrivedTimeDate.InnerText = Date.Parse(rdr("KeyholderArrivalTime")).ToShortDateString
                    xmlKeyholderArrivedTimeTime.InnerText = (Date.Parse(rdr("KeyholderArrivalTime")).TimeOfDay).ToString
                End If

                If Not rdr("KeyholderLeftTime") Is DBNull.Value Then
                    xmlKeyholderLeftTimeDate.InnerText = Date.Parse(rdr("KeyholderLeftTime")).ToShortDateString
                    xmlKeyholderLeftTimeTime.InnerText = (Date.Parse(rdr("KeyholderLeftTime")).TimeOfDay).ToString
                End If

                ' Read without a null check, like the fields at the top of the row.
                xmlKeyholderIdType.SetAttribute("Id", rdr("fk_KeyholderIdType"))
                xmlKeyholderID.InnerText = rdr("KeyholderId")

            End If
            ' Unlike the main loader, this close runs whether or not a row was read. It must come
            ' before the Finally closes the connection.
            rdr.Close()
        Finally
            If Not rdr Is Nothing Then
                If Not (rdr.IsClosed) Then
                    rdr.Close()
                End If
            End If

            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        '--empty if there is no info loaded

        xmlAlarmInfo.AppendChild(xmlFalseAlarm)
        xmlAlarmInfo.AppendChild(xmlAlarmLocation)

        ' Each timestamp wrapper is filled before it is appended. An unread row leaves empty Date
        ' and Time elements under each wrapper.
        xmlOfficerArrivalTime.AppendChild(xmlOfficerArrivalTimeDate)
        xmlOfficerArrivalTime.AppendChild(xmlOfficerArrivalTimeTime)
        xmlAlarmInfo.AppendChild(xmlOfficerArrivalTime)

        xmlKeyholderArrivedTime.AppendChild(xmlKeyholderArrivedTimeDate)
        xmlKeyholderArrivedTime.AppendChild(xmlKeyholderArrivedTimeTime)
        xmlAlarmInfo.AppendChild(xmlKeyholderArrivedTime)

        xmlKeyholderLeftTime.AppendChild(xmlKeyholderLeftTimeDate)
        xmlKeyholderLeftTime.AppendChild(xmlKeyholderLeftTimeTime)

        xmlAlarmInfo.AppendChild(xmlKeyholderLeftTime)

        xmlAlarmInfo.AppendChild(xmlAlarmType)
        xmlAlarmInfo.AppendChild(xmlAlarmTrigger)
        xmlAlarmInfo.AppendChild(xmlAlarmStarter)
        xmlAlarmInfo.AppendChild(xmlKeyholderName)
        xmlAlarmInfo.AppendChild(xmlKeyholderIdType)
        xmlAlarmInfo.AppendChild(xmlKeyholderID)
    End Sub

    ''' <summary>
    ''' Adds damage details to xmlDamageInfo from the first row of DamageInfoReportGet. With no row,
    ''' the six children are still appended, empty.
    ''' </summary>
    Private Sub LoaddamageInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlDamageInfo As XmlElement)
        Dim rdr As SqlDataReader = Nothing
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[DamageInfoReportGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _sqlConn
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        ' Filled by position, as in the other loaders: index 0 is @fk_User and index 1 @fk_Report.
        cmd.Parameters.Item(0).Value = Session("userguid")
        cmd.Parameters.Item(1).Value = New Guid(ViewState("reportid").ToString)

        Dim xmlDamageLocation As XmlElement = xmlDoc.CreateElement("DamageLocation")
        Dim xmlDamagedItem As XmlElement = xmlDoc.CreateElement("DamagedItems")
        Dim xmlEstimatedAmount As XmlElement = xmlDoc.CreateElement("EstDamageAmount")
        Dim xmlSourceOfDamage As XmlElement = xmlDoc.CreateElement("SourceOfDamage")
        Dim xmlPersonResponsible As XmlElement = xmlDoc.CreateElement("PersonResponsible")
        Dim xmlOnPurpose As XmlElement = xmlDoc.CreateElement("WasDamageOnPurpose")
        ' Left untyped so it can hold a number or DBNull until the check below.
        Dim vEstimatedAmount

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader
            If rdr.Read Then
                xmlDamageLocation.InnerText = rdr("DamageLocation")
                xmlDamagedItem.InnerText = rdr("DamagedItems")

                vEstimatedAmount = rdr("EstDamageAmount")

                If Not rdr("EstDamageAmount") Is DBNull.Value Then
                    ' Formatted with the server culture's currency pattern, so 1234.5 becomes
                    ' "$1,234.50" under en-US.
                    xmlEstimatedAmount.InnerText = Format(vEstimatedAmount, "Currency")
                Else
                    ' Null gives an empty element, not 0, so "no estimate" stays distinct from a
                    ' zero amount.
                    xmlEstimatedAmount.InnerText = ""
                End If


                xmlSourceOfDamage.InnerText = rdr("SourceOfDamage")

                ' No null check here, so a responsible person is expected whenever a row exists.
                xmlPersonResponsible.SetAttribute("Id", rdr("fk_PersonResponsible"))

                If (rdr("WasDamageOnPurpose") Is DBNull.Value) Then
                    xmlOnPurpose.SetAttribute("Id", "-1")
                Else
                    ' Same -1, 1, 0 convention as IsSupervisiorNotified in the main loader.
                    xmlOnPurpose.SetAttribute("Id", IIf(rdr("WasDamageOnPurpose"), 1, 0))
                End If


            End If
            rdr.Close()
        Finally
            If Not rdr Is Nothing Then
                If Not (rdr.IsClosed) Then
                    rdr.Close()
                End If
            End If

            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' Appended after the connection is closed. Appending does not depend on whether a row was
        ' read.
        xmlDamageInfo.AppendChild(xmlDamageLocation)
        xmlDamageInfo.AppendChild(xmlDamagedItem)
        xmlDamageInfo.AppendChild(xmlEstimatedAmount)
        xmlDamageInfo.AppendChild(xmlSourceOfDamage)
        xmlDamageInfo.AppendChild(xmlPersonResponsible)
        xmlDamageInfo.AppendChild(xmlOnPurpose)
    End Sub

#End Region

End Class
