Imports Microsoft.VisualBasic
Imports System.Web
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class SyncOfflineXml
	Inherits System.Web.UI.Page

#Region "Fields"

#End Region

#Region "Common Methods"

	''' <summary>
	''' Builds a call to the CaseReportUpdate stored procedure from a ReportMainInfo element and
	''' runs it on the page's Sqlconnection1. Details come from the CaseMainInfo child, and the five
	''' incident flags come from the AlarmInfo, DamageInfo, FireInfo, InjuryInfo and TheftInfo
	''' elements that sit beside it. Every element selected below must exist, because a missing one
	''' makes the following InnerText or GetAttribute call throw before anything reaches the
	''' database.
	''' </summary>
	Private Sub UpdateCaseReportXml(ByVal xmlReportMainInfo As XmlElement)
		'Case Report Update
		Dim Sqlcommand1 As New SqlClient.SqlCommand
		' A new command is made on each call, but it shares Sqlconnection1 with the citation
		' update, so the two must not run at the same time on one page instance.
		Sqlcommand1.CommandText = "dbo.[CaseReportUpdate]"
		Sqlcommand1.CommandType = CommandType.StoredProcedure
		' The connection string is read from application state here on every call, which is also
		' what the citation update relies on, since that method never sets it.
		Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
		Sqlcommand1.Connection = Sqlconnection1
		' Parameters are filled below both by name and by zero-based position, so this Add order
		' matters: 0 @fk_User, 2 to 4 the three times, 5 disposition, 6 status, 7 location, 8 to
		' 12 the address parts, 13 to 15 the three flags, 16 reference, 17 to 19 the UCR codes, 20
		' synopsis, 21 to 25 the info flags, 26 and 27 the supervisor fields, 28 hate crime.
		' Inserting a parameter shifts every positional assignment.
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@TimeReported", SqlDbType.DateTime))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@OccurredAfterTime", SqlDbType.DateTime))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@OccurredBeforeTime", SqlDbType.DateTime))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_disposition", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_Status", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_Direction", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@street", SqlDbType.VarChar, 50))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@Apartment", SqlDbType.VarChar, 20))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsDomesticViolence", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsConfidential", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsJuvenile", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 20))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrDispositionCode", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrExceptionalClearCode", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrIncidentCode", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@Synopsis", SqlDbType.VarChar, 500))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsAlarmRelated", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsDamageRelated", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsFireRelated", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsInjuryRelated", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsTheftRelated", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_SupervisorOnDuty", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsSupervisorNotified", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsHateCrime", SqlDbType.Bit))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@Recorder", SqlDbType.Int, 4))

		Dim DispositionId As String
		Dim LocationId As String
		Dim StreetTypeId As Object
		Dim Apartment As String
		Dim DirectionId As Object = Nothing
		Dim recorderId As String

		'HasAlarmInfo, HasDamageInfo, HasFireInfo, HasInjuryInfo, HasTheftInfo
		Dim HasAlarmInfo, HasDamageInfo, HasFireInfo, HasInjuryInfo, HasTheftInfo As String

		Dim _DiscoveredDate As String
		Dim _DiscoveredTime As String

		Dim _DiscoveredStartDate As String
		Dim _DiscoveredStartTime As String

		Dim _DiscoveredEndDate As String
		Dim _DiscoveredEndTime As String
		Dim _streetName As String
		Dim _streetNumber As String

		Dim xmlReportRecorderId As XmlElement
		Dim xmlDiscoveredAt As XmlElement
		Dim xmlOccuredBetween As XmlElement

		Dim xmlDisposition As XmlElement
		Dim xmlLocation As XmlElement
		Dim xmlSpecificLocation As XmlElement
		Dim xmlDirection As XmlElement
		Dim xmlStreetType As XmlElement

		Dim xmlConfidential As XmlElement
		Dim xmlJuvenile As XmlElement
		Dim xmlDometic As XmlElement

		Dim xmlCaseNumber As XmlElement
		Dim IsConfidential As String
		Dim IsJuvenile As String
		Dim IsDometic As String
		Dim CaseNumber As String


		Dim xmlSupervisor As XmlElement
		Dim xmlSupervisorId As String

		Dim xmlSupervisorNotified As XmlElement
		Dim SupervisorNotifiedId As String

		'Check the :
		'1- Report main information and its type
		With Sqlcommand1
			' The recorder id uses -1 to mean none. In that case @Recorder keeps no value, and
			' this code never puts DBNull in it.
			xmlReportRecorderId = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/ReportRecorder")

			xmlReportRecorderId = CType(xmlReportRecorderId, XmlElement)
			recorderId = xmlReportRecorderId.GetAttribute("Id")
			If (recorderId <> "-1") Then .Parameters("@Recorder").Value = CInt(recorderId)

			' RecordDate, RecorderId, ReportId and ReportStatus are attributes of the
			' ReportMainInfo element itself, not of CaseMainInfo. DateTime.Parse and CInt use the
			' current culture and throw on text they cannot read.
			.Parameters("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
			' @fk_User is taken from the RecorderId attribute, separately from the ReportRecorder
			' element used for @Recorder above.
			.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
			' The Guid constructor throws if ReportId is not in a Guid string format.
			.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

			xmlDiscoveredAt = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentDiscoveredAt")
			xmlDiscoveredAt = CType(xmlDiscoveredAt, XmlElement)

			_DiscoveredDate = xmlDiscoveredAt.SelectSingleNode("Date").InnerText
			_DiscoveredTime = xmlDiscoveredAt.SelectSingleNode("Time").InnerText
			' The time text goes through the shared ReportSync normaliser before it is joined to
			' the date, so DateTime.Parse sees the time in that normalised form.
			_DiscoveredTime = CheckTimeFormat(_DiscoveredTime)

			' @TimeReported is set only when both the date and the time text are present. It is
			' parsed from "date time", the two strings joined by one space. If either part is
			' blank, the parameter keeps no value.
			If Not (_DiscoveredDate Is String.Empty) And Not (_DiscoveredTime Is String.Empty) Then
				Dim ocuuredTime As String
				ocuuredTime = _DiscoveredDate & " " & _DiscoveredTime
				.Parameters(2).Value = DateTime.Parse(ocuuredTime)
			End If

			xmlOccuredBetween = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentOccuredBetween")
			xmlOccuredBetween = CType(xmlOccuredBetween, XmlElement)

			' The occurred-between range fills @OccurredAfterTime from StartDate and StartTime,
			' and @OccurredBeforeTime from EndDate and EndTime. Each end of the range is handled
			' on its own, so one can be set while the other stays empty.
			_DiscoveredStartDate = xmlOccuredBetween.SelectSingleNode("StartDate").InnerText
			_DiscoveredStartTime = xmlOccuredBetween.SelectSingleNode("StartTime").InnerText
			_DiscoveredStartTime = CheckTimeFormat(_DiscoveredStartTime)

			If Not (_DiscoveredStartDate Is String.Empty) And Not (_DiscoveredStartTime Is String.Empty) Then
				Dim ocuuredAfterTime As String
				ocuuredAfterTime = _DiscoveredStartDate & " " & _DiscoveredStartTime
				.Parameters(3).Value = DateTime.Parse(ocuuredAfterTime)
			End If

			_DiscoveredEndDate = xmlOccuredBetween.SelectSingleNode("EndDate").InnerText
			_DiscoveredEndTime = xmlOccuredBetween.SelectSingleNode("EndTime").InnerText
			_DiscoveredEndTime = CheckTimeFormat(_DiscoveredEndTime)

			If Not (_DiscoveredEndDate Is String.Empty) And Not (_DiscoveredEndTime Is String.Empty) Then
				Dim ocuuredBeforeTime As String
				ocuuredBeforeTime = _DiscoveredEndDate & " " & _DiscoveredEndTime
				.Parameters(4).Value = DateTime.Parse(ocuuredBeforeTime)
			End If

			' Disposition uses the same -1 convention: -1 leaves @fk_disposition unset, and any
			' other Id must be an integer string.
			xmlDisposition = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Disposition")
			xmlDisposition = CType(xmlDisposition, XmlElement)
			DispositionId = xmlDisposition.GetAttribute("Id")

			If (DispositionId <> "-1") Then .Parameters(5).Value = CInt(DispositionId)

			' ReportStatus has no -1 check, so the attribute must always hold an integer.
			.Parameters(6).Value = CInt(xmlReportMainInfo.GetAttribute("ReportStatus"))

			xmlLocation = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Location")
			xmlLocation = CType(xmlLocation, XmlElement)
			LocationId = xmlLocation.GetAttribute("Id")
			' Location is the one lookup here that turns -1 into an explicit DBNull instead of
			' leaving the parameter unset.
			If LocationId = "-1" Then
				.Parameters("@fk_location").Value = DBNull.Value
			Else
				.Parameters("@fk_Location").Value = CInt(LocationId)
			End If

			'StreetName 
			'StreetNumber
			'Direction
			'StreetType
			'Appartment

			.Parameters(8).Value = DBNull.Value
			.Parameters(9).Value = DBNull.Value

			' Parameters 8 (@StreetNumber) and 9 (@fk_Direction) were just cleared to DBNull, so a
			' blank street number or a -1 direction reaches the procedure as NULL. @street,
			' @fk_StreetType and @Apartment get no such default.
			xmlSpecificLocation = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/SpecificLocation")
			xmlSpecificLocation = CType(xmlSpecificLocation, XmlElement)

			_streetName = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText
			_streetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText

			xmlDirection = xmlSpecificLocation.SelectSingleNode("Direction")
			xmlDirection = CType(xmlDirection, XmlElement)
			DirectionId = xmlDirection.GetAttribute("Id")

			xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
			xmlStreetType = CType(xmlStreetType, XmlElement)
			StreetTypeId = xmlStreetType.GetAttribute("Id")

			' The element name Appartment is spelled this way in the XML, and the lookup must
			' match it exactly.
			Apartment = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText

			' Each address part is copied only when present. Text is passed as-is, and direction
			' and street type Ids are converted with CInt unless they are -1.
			If _streetName IsNot String.Empty Then .Parameters("@street").Value = _streetName
			If _streetNumber IsNot String.Empty Then .Parameters("@StreetNumber").Value = _streetNumber
			If Not (DirectionId = "-1") Then .Parameters("@fk_Direction").Value = CInt(DirectionId)
			If Not (StreetTypeId = "-1") Then .Parameters("@fk_StreetType").Value = CInt(StreetTypeId)
			If Apartment IsNot String.Empty Then .Parameters("@Apartment").Value = Apartment

			' IsConfidential, IsJuvenileRelated and IsDomesticViolenceRelated are read from
			' element text, while the later flags are read from attributes.
			xmlConfidential = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsConfidential")
			xmlConfidential = CType(xmlConfidential, XmlElement)
			xmlJuvenile = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsJuvenileRelated")
			xmlJuvenile = CType(xmlJuvenile, XmlElement)
			xmlDometic = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsDomesticViolenceRelated")
			xmlDometic = CType(xmlDometic, XmlElement)
			xmlCaseNumber = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/CaseNumber")
			xmlCaseNumber = CType(xmlCaseNumber, XmlElement)

			IsConfidential = xmlConfidential.InnerText
			IsJuvenile = xmlJuvenile.InnerText
			IsDometic = xmlDometic.InnerText
			CaseNumber = xmlCaseNumber.InnerText

			' The flags compare against "True" with case sensitivity, so "True" gives True, while
			' "true", "1" or empty text all give False. These bit parameters therefore always get
			' a value.
			If IsConfidential = "True" Then
				.Parameters(14).Value = True
			Else
				.Parameters(14).Value = False
			End If

			If IsJuvenile = "True" Then
				.Parameters(15).Value = True
			Else
				.Parameters(15).Value = False
			End If

			If IsDometic = "True" Then
				.Parameters(13).Value = True
			Else
				.Parameters(13).Value = False
			End If

			' The CaseNumber text becomes @ReferenceNumber (index 16) only when it is not empty.
			If CaseNumber IsNot String.Empty Then
				.Parameters(16).Value = CaseNumber
			End If

			Dim MainIncidentCodeId As Object
			Dim MainIncidentDispositionId As Object
			Dim _MainIncidentExceptionalClearCode As Object

			Dim _Synopsis As String
			Dim xmlMianIncidentUcrRelatedCode As XmlElement
			Dim xmlMianIncidentUcrDisposition As XmlElement
			Dim xmlExceptionallyClearedType As XmlElement
			Dim xmlSynopsis As XmlElement

			' The three UCR lookups are read in the order code, disposition, clear type. They are
			' assigned in the order disposition, clear type, code, because that matches parameter
			' indexes 17, 18 and 19.
			xmlMianIncidentUcrRelatedCode = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/UCRRelatedCode")
			xmlMianIncidentUcrRelatedCode = CType(xmlMianIncidentUcrRelatedCode, XmlElement)
			MainIncidentCodeId = xmlMianIncidentUcrRelatedCode.GetAttribute("Id")

			xmlMianIncidentUcrDisposition = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/UCRDisposition")
			xmlMianIncidentUcrDisposition = CType(xmlMianIncidentUcrDisposition, XmlElement)
			MainIncidentDispositionId = xmlMianIncidentUcrDisposition.GetAttribute("Id")

			xmlExceptionallyClearedType = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/ExceptionallyClearedType")
			xmlExceptionallyClearedType = CType(xmlExceptionallyClearedType, XmlElement)
			_MainIncidentExceptionalClearCode = xmlExceptionallyClearedType.GetAttribute("Id")

			If Not (MainIncidentDispositionId = "-1") Then .Parameters(17).Value = CInt(MainIncidentDispositionId)
			If Not (_MainIncidentExceptionalClearCode = "-1") Then .Parameters(18).Value = CInt(_MainIncidentExceptionalClearCode)
			If Not (MainIncidentCodeId = "-1") Then .Parameters(19).Value = CInt(MainIncidentCodeId)

			xmlSynopsis = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Synopsis")
			xmlSynopsis = CType(xmlSynopsis, XmlElement)
			_Synopsis = xmlSynopsis.InnerText

			' A non-empty synopsis is sent as @Synopsis. An empty one leaves the parameter with no
			' value.
			If _Synopsis IsNot String.Empty Then .Parameters(20).Value = _Synopsis

			Dim xmlAlarmInfo As XmlElement
			Dim xmlDamageInfo As XmlElement
			Dim xmlFireInfo As XmlElement
			Dim xmlInjuryInfo As XmlElement
			Dim xmlTheftInfo As XmlElement

			' AlarmInfo and the other info elements are looked up directly under ReportMainInfo,
			' not under CaseMainInfo. Each one carries its own Has...Info attribute, which is
			' turned into a bit with the same "True" rule.
			xmlAlarmInfo = xmlReportMainInfo.SelectSingleNode("AlarmInfo")
			xmlAlarmInfo = CType(xmlAlarmInfo, XmlElement)
			HasAlarmInfo = xmlAlarmInfo.GetAttribute("HasAlarmInfo")

			If HasAlarmInfo = "True" Then
				.Parameters(21).Value = True
			Else
				.Parameters(21).Value = False
			End If

			xmlDamageInfo = xmlReportMainInfo.SelectSingleNode("DamageInfo")
			xmlDamageInfo = CType(xmlDamageInfo, XmlElement)
			HasDamageInfo = xmlDamageInfo.GetAttribute("HasDamageInfo")

			If HasDamageInfo = "True" Then
				.Parameters(22).Value = True
			Else
				.Parameters(22).Value = False
			End If

			xmlFireInfo = xmlReportMainInfo.SelectSingleNode("FireInfo")
			xmlFireInfo = CType(xmlFireInfo, XmlElement)
			HasFireInfo = xmlFireInfo.GetAttribute("HasFireInfo")

			If HasFireInfo = "True" Then
				.Parameters(23).Value = True
			Else
				.Parameters(23).Value = False
			End If

			xmlInjuryInfo = xmlReportMainInfo.SelectSingleNode("InjuryInfo")
			xmlInjuryInfo = CType(xmlInjuryInfo, XmlElement)
			HasInjuryInfo = xmlInjuryInfo.GetAttribute("HasInjuryInfo")

			If HasInjuryInfo = "True" Then
				.Parameters(24).Value = True
			Else
				.Parameters(24).Value = False
			End If

			xmlTheftInfo = xmlReportMainInfo.SelectSingleNode("TheftInfo")
			xmlTheftInfo = CType(xmlTheftInfo, XmlElement)
			HasTheftInfo = xmlTheftInfo.GetAttribute("HasTheftInfo")

			If HasTheftInfo = "True" Then
				.Parameters(25).Value = True
			Else
				.Parameters(25).Value = False
			End If


			' The element path IsSupervisiorNotified is spelled this way and must match the XML
			' exactly. Its Id attribute, not any text, feeds @IsSupervisorNotified.
			xmlSupervisorNotified = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsSupervisiorNotified")

			xmlSupervisorNotified = CType(xmlSupervisorNotified, XmlElement)
			SupervisorNotifiedId = xmlSupervisorNotified.GetAttribute("Id")

			xmlSupervisor = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/SupervisorOnDuty")

			xmlSupervisor = CType(xmlSupervisor, XmlElement)
			xmlSupervisorId = xmlSupervisor.GetAttribute("Id")
			' The supervisor on duty goes to index 26 and the notified Id to index 27. Both use -1
			' as unset, and the notified Id is converted with CInt before being stored in the bit
			' parameter.
			If Not (xmlSupervisorId = "-1") Then .Parameters(26).Value = CInt(xmlSupervisorId)
			If Not (SupervisorNotifiedId = "-1") Then .Parameters(27).Value = CInt(SupervisorNotifiedId)

			Dim xmlHateCrimeincidents As XmlElement
			Dim ishatecrimeincidents As String
			xmlHateCrimeincidents = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/HateCrimeIncidents")
			xmlHateCrimeincidents = CType(xmlHateCrimeincidents, XmlElement)
			' The hate-crime flag is an attribute of HateCrimeIncidents, compared against "True"
			' like the other flags.
			ishatecrimeincidents = xmlHateCrimeincidents.GetAttribute("IsHateCrimeRelated")

			If ishatecrimeincidents = "True" Then
				.Parameters(28).Value = True
			Else
				.Parameters(28).Value = False
			End If
		End With


		' The connection is opened only after every parameter is filled, so any parse error above
		' leaves it closed. An exception from ExecuteNonQuery passes to the caller after Finally
		' closes the connection.
		Try
			Sqlconnection1.Open()
			Sqlcommand1.ExecuteNonQuery()
			Sqlconnection1.Close()
		Finally
			If (Sqlconnection1.State = ConnectionState.Open) Then
				Sqlconnection1.Close()
			End If
		End Try


	End Sub



	''' <summary>
	''' Takes the whole report element and passes only its ReportMainInfo child on. The record and
	''' report attributes are read from that child, and the citation details from its
	''' CitationMainInfo element.
	''' </summary>
	Private Sub SyncCitationMainXml(ByVal xmlReport As XmlElement)
		Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
		UpdateCitationReportXml(xmlReportMainInfo)
	End Sub

	Private Sub UpdateCitationReportXml(ByVal xmlReportMainInfo As XmlElement)
		Dim xmlCitationMainInfo As XmlElement
		xmlCitationMainInfo = xmlReportMainInfo.SelectSingleNode("CitationMainInfo")

		Dim Sqlcommand1 As New SqlClient.SqlCommand
		Sqlcommand1.CommandText = "dbo.[CitationReportUpdate]"
		Sqlcommand1.CommandType = CommandType.StoredProcedure
		' No connection string is set here, so Sqlconnection1 must already have one, as the case
		' update sets it from application state.
		Sqlcommand1.Connection = Sqlconnection1
		' Positional indexes below follow this Add order: 0 @fk_User, 2 @ActivityTime, 3 status, 4
		' location, 5 street number, 6 direction, 7 street, 8 street type, 9 apartment, 10
		' reference, 11 statute, 12 disposition, 13 due date, 14 warning, 15 fine.
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@ActivityTime", SqlDbType.DateTime, 8))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_Status", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_Direction", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@street", SqlDbType.VarChar, 50))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@Apartment", SqlDbType.VarChar, 20))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 20))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_Statute", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_disposition", SqlDbType.Int, 4))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@DueDate", SqlDbType.DateTime, 8))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@IsWarning", SqlDbType.Bit, 1))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@FineAmount", SqlDbType.Money, 8))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@PermitNumber", SqlDbType.VarChar, 50))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
		Sqlcommand1.Parameters.Add(New SqlClient.SqlParameter("@fk_TrafficStop", SqlDbType.UniqueIdentifier, 4))

		Dim PaymentDueDate As String
		Dim _fk_Statute As String
		Dim disposition As String

		Dim _CitaionDate, _citationTime As String
		Dim recorderId As String
		Dim LocationId As String
		Dim _ReferenceNumber As String
		Dim TotalFineAmount As String
		Dim PermitNumber As String
		Dim xmlCitationOccured As XmlElement
		Dim xmlCitationOfficer As XmlElement
		Dim xmlLocation As XmlElement
		Dim xmlSpecificLocation As XmlElement
		Dim xmlCitationNumber As XmlElement
		Dim xmlCitationDisposition As XmlElement
		Dim xmlDirection As XmlElement
		Dim xmlStreetType As XmlElement

		Dim DirectionId As Object
		Dim StreetTypeId As Object
		Dim _streetName, _streetNumber, _appartment, HasWarning As String


		With Sqlcommand1
			.Parameters("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
			xmlCitationOfficer = xmlCitationMainInfo.SelectSingleNode("Officer")
			xmlCitationOfficer = CType(xmlCitationOfficer, XmlElement)
			recorderId = xmlCitationOfficer.GetAttribute("Id")

			' The Officer element's Id takes priority for @fk_User. The ReportMainInfo RecorderId
			' attribute is used only when the Officer element has no Id text.
			If recorderId Is String.Empty Then
				.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
			Else
				.Parameters(0).Value = CInt(recorderId)
			End If


			.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

			xmlCitationOccured = xmlCitationMainInfo.SelectSingleNode("CitationOccured")
			xmlCitationOccured = CType(xmlCitationOccured, XmlElement)

			_CitaionDate = xmlCitationOccured.SelectSingleNode("Date").InnerText
			_citationTime = xmlCitationOccured.SelectSingleNode("Time").InnerText
			' The citation date and time are combined the same way as the case times. Both must be
			' present for @ActivityTime to be set.
			_citationTime = CheckTimeFormat(_citationTime)

			If Not (_CitaionDate Is String.Empty) And Not (_citationTime Is String.Empty) Then
				Dim DateAndTime As String
				DateAndTime = _CitaionDate & " " & _citationTime
				.Parameters(2).Value = DateTime.Parse(DateAndTime)
			End If
			' The status attribute is read from ReportMainInfo and must hold an integer.
			.Parameters(3).Value = CInt(xmlReportMainInfo.GetAttribute("ReportStatus"))

			xmlLocation = xmlCitationMainInfo.SelectSingleNode("Location")
			xmlLocation = CType(xmlLocation, XmlElement)
			LocationId = xmlLocation.GetAttribute("Id")

			' Unlike the case update, a location of -1 leaves @fk_Location unset instead of
			' setting DBNull.
			If Not (LocationId = "-1") Then .Parameters(4).Value = CInt(LocationId)

			'StreetName 
			'StreetNumber
			'Direction
			'StreetType
			'Appartment
			xmlSpecificLocation = xmlCitationMainInfo.SelectSingleNode("SpecificLocation")
			xmlSpecificLocation = CType(xmlSpecificLocation, XmlElement)

			_streetName = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText
			_streetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText

			xmlDirection = xmlSpecificLocation.SelectSingleNode("Direction")
			xmlDirection = CType(xmlDirection, XmlElement)
			DirectionId = xmlDirection.GetAttribute("Id")

			xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
			xmlStreetType = CType(xmlStreetType, XmlElement)
			StreetTypeId = xmlStreetType.GetAttribute("Id")

			_appartment = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText


			' Street name goes to index 7 and street number to index 5, following the Add order
			' rather than the order the values were read.
			If _streetName IsNot String.Empty Then .Parameters(7).Value = _streetName

			If _streetNumber IsNot String.Empty Then .Parameters(5).Value = _streetNumber

			If Not (DirectionId = "-1") Then .Parameters(6).Value = CInt(DirectionId)
			If Not (StreetTypeId = "-1") Then .Parameters(8).Value = CInt(StreetTypeId)
			If _appartment IsNot String.Empty Then .Parameters(9).Value = _appartment

			' The CitationNumber text is stored as @ReferenceNumber when it is not empty.
			_ReferenceNumber = xmlCitationMainInfo.SelectSingleNode("CitationNumber").InnerText

			If _ReferenceNumber IsNot String.Empty Then
				.Parameters(10).Value = _ReferenceNumber
			End If


			xmlCitationNumber = xmlCitationMainInfo.SelectSingleNode("Violation")
			xmlCitationNumber = CType(xmlCitationNumber, XmlElement)
			_fk_Statute = xmlCitationNumber.GetAttribute("Id")

			' The Violation element supplies the statute Id here and, further down, the HasWarning
			' attribute.
			If Not (_fk_Statute = "-1") Then .Parameters(11).Value = CInt(_fk_Statute)

			xmlCitationDisposition = xmlCitationMainInfo.SelectSingleNode("CitationDisposition")
			xmlCitationDisposition = CType(xmlCitationDisposition, XmlElement)
			disposition = xmlCitationDisposition.GetAttribute("Id")

			If Not (disposition = "-1") Then .Parameters(12).Value = CInt(disposition)

			' The due date is parsed alone with DateTime.Parse, with no time part and no
			' CheckTimeFormat step.
			PaymentDueDate = xmlCitationMainInfo.SelectSingleNode("PaymentDueDate").InnerText

			If PaymentDueDate IsNot String.Empty Then
				.Parameters(13).Value = DateTime.Parse(PaymentDueDate)
			End If

			' The warning flag follows the case-sensitive "True" rule, so @IsWarning is always
			' set.
			HasWarning = xmlCitationNumber.GetAttribute("HasWarning")

			If HasWarning = "True" Then
				.Parameters(14).Value = True
			Else
				.Parameters(14).Value = False
			End If

			PermitNumber = xmlCitationMainInfo.SelectSingleNode("PermitNumber").InnerText

			' An empty permit number is set to DBNull explicitly.
			If PermitNumber IsNot String.Empty Then
				.Parameters("@PermitNumber").Value = PermitNumber
			Else
				.Parameters("@PermitNumber").Value = DBNull.Value
			End If

			TotalFineAmount = xmlCitationMainInfo.SelectSingleNode("FineAmount").InnerText

			If TotalFineAmount IsNot String.Empty Then
				' The fine text is converted to Double in the current culture and rounded to two
				' places, so "10.127" becomes 10.13. Text that cannot be converted throws before
				' the connection opens.
				.Parameters(15).Value = Math.Round(CType(TotalFineAmount.ToString(), Double), 2)
			End If

			' @fk_TrafficStop is always sent as DBNull from this path.
			.Parameters("@fk_TrafficStop").Value = DBNull.Value
		End With


		' Opening, running and closing follow the same pattern as the case update, with the
		' Finally block closing the connection if the procedure call throws.
		Try
			Sqlconnection1.Open()
			Sqlcommand1.ExecuteNonQuery()
			Sqlconnection1.Close()
		Finally
			If (Sqlconnection1.State = ConnectionState.Open) Then
				Sqlconnection1.Close()
			End If
		End Try

	End Sub

#End Region

#Region "Shared with ReportSync"

	' The time and digital media rows are written the way ReportSync writes them.
	Private Function CheckTimeFormat(ByVal strTime As String) As String
		' A new ReportSync is created for each call, so no state from it carries between calls.
		Return New ReportSync().CheckTimeFormat(strTime)
	End Function

	''' <summary>
	''' The inserted media row is built entirely by ReportSync from the file and report elements.
	''' </summary>
	Private Sub InsertDigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
		Call New ReportSync().InsertDigitalMedia(xmlFile, xmlReport)
	End Sub

	''' <summary>
	''' Forwards the file and report elements unchanged to ReportSync's update.
	''' </summary>
	Private Sub UpdatedigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
		Call New ReportSync().UpdatedigitalMedia(xmlFile, xmlReport)
	End Sub

	''' <summary>
	''' Forwards the file and report elements unchanged to ReportSync's delete, using a new
	''' ReportSync instance like the other helpers.
	''' </summary>
	Private Sub DeleteDigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
		Call New ReportSync().DeleteDigitalMedia(xmlFile, xmlReport)
	End Sub

#End Region

End Class
