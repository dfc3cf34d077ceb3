Imports System.Data.SqlClient
Imports System.Xml
Imports JalveZo.util
Imports ActiveReportsWeb
Imports ActiveReportsWeb.WebDesigner
Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "Extension / VCS / CAD Sync"

    Private Sub UpdateCaseReportXml(ByVal xmlReportMainInfo As XmlElement)
        Dim sqlcmdUpdate As New SqlClient.SqlCommand

        sqlcmdUpdate.CommandText = "dbo.[CaseReportUpdate]"
        sqlcmdUpdate.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmdUpdate.Connection = Sqlconnection1
        sqlcmdUpdate.Parameters.Clear()
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@TimeReported", SqlDbType.DateTime))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@OccurredAfterTime", SqlDbType.DateTime))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@OccurredBeforeTime", SqlDbType.DateTime))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_disposition", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_Status", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_Location", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@street", SqlDbType.VarChar, 50))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 20))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsDomesticViolence", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsConfidential", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsJuvenile", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 20))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_UcrDispositionCode", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_UcrExceptionalClearCode", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_UcrIncidentCode", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Synopsis", SqlDbType.VarChar, 500))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsAlarmRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsDamageRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsFireRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsInjuryRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsTheftRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_SupervisorOnDuty", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsSupervisorNotified", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsHateCrime", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Recorder", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Prefix", SqlDbType.Text, 50))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Reference", SqlDbType.Text, 50))

        Dim occurredBetweenStartTime As String
        Dim occurredBetweenEndTime As String
        Dim directionLocation As Object
        Dim streetType As Object
        Dim appartmentNumber As String
        Dim streetNumber As String
        Dim streetName As String
        Dim recorderType As String
        Dim isConfidential As String
        Dim isJuvenileRelated As String
        Dim isDomainesticViolenceRelated As String
        Dim casenumber As String
        Dim exceptionalyClearedType As Object
        Dim ucrrelatedCode As Object
        Dim ucrDisposition As Object
        Dim isSuperVisorNotified As String
        Dim isHateCrimeRelated As String
        Dim supervisorOnDuty As String
        Dim xmlReportRecorderTime As XmlElement
        Dim xmlDispositionTimeType As XmlElement
        Dim xmlRelatedCodeTime As XmlElement
        Dim XmlIsConfidential As XmlElement
        Dim xmlIsJuvenileRelated As XmlElement
        Dim xmlIsDomainesticViolence As XmlElement
        Dim xmlSupervisorOnDuty As XmlElement
        Dim xmlExceptionneallyClearedTime As XmlElement
        Dim xmlIncidentDiscoveredTime As XmlElement
        Dim xmlSpecificLocation As XmlElement
        Dim XmlIsHateCrimeRelated As XmlElement
        Dim xmlIsSupervisiorNotified As XmlElement
        Dim xmlIsAlarmRelated As XmlElement
        Dim xmlIsDamageRelated As XmlElement
        Dim xmlIsFireRelated As XmlElement
        Dim xmlisInjuryRelated As XmlElement
        Dim xmlIsTheftRelated As XmlElement
        Dim xmlSynopsis As XmlElement
        Dim xmlCaseNumberTime As XmlElement
        Dim xmlIncidentDiscoveredAt As XmlElement
        Dim xmlDisposition As XmlElement
        Dim xmlLocation As XmlElement
        Dim xmlStreetType As XmlElement
        Dim xmlDirectionType As XmlElement
        Dim incidentDiscoveredDate As String
        Dim incidentDiscoveredTime As String
        Dim occurredBetweenStartDate As String
        Dim occurredBetweenEndDate As String
        Dim dispositionTime As String
        Dim locationTime As String
        Dim applyCulture As String
        Dim cultEn As Globalization.CultureInfo

        With sqlcmdUpdate.Parameters

            xmlReportRecorderTime = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/ReportRecorder")
            recorderType = xmlReportRecorderTime.GetAttribute("Id")

            If Not recorderType = "-1" And Not recorderType = "" Then
                .Item("@Recorder").Value = CInt(recorderType)
            End If


            If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then
                'CAD Sync
                If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
                    'Default culture
                    cultEn = New System.Globalization.CultureInfo("en-US")
                    System.Threading.Thread.CurrentThread.CurrentCulture = cultEn
                    System.Threading.Thread.CurrentThread.CurrentUICulture = cultEn

                    'Save String to Time
                    Dim dtm As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))

                    'Applied format
                    If Page.Application("DateFormatOverride").ToString() = "d/M/yyyy" Then
                        applyCulture = "en-AU"
                    ElseIf (Page.Application("DateFormatOverride").ToString() = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString() = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString() = "yyyy/M/d") Then
                        applyCulture = "en-US"
                    End If

                    'Apply culture
                    Dim cult As New Globalization.CultureInfo(applyCulture)
                    System.Threading.Thread.CurrentThread.CurrentCulture = cult
                    System.Threading.Thread.CurrentThread.CurrentUICulture = cult

                    'Save Date
                    .Item("@RecordDate").Value = Convert.ToDateTime(dtm.ToString(Page.Application("DateFormatOverride")))

                Else
                    .Item("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
                End If
            End If
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            xmlIncidentDiscoveredAt = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentDiscoveredAt")
            incidentDiscoveredDate = xmlIncidentDiscoveredAt.SelectSingleNode("Date").InnerText
            incidentDiscoveredTime = xmlIncidentDiscoveredAt.SelectSingleNode("Time").InnerText
            incidentDiscoveredTime = CheckTimeFormat(incidentDiscoveredTime)
            Dim incidentDatetime
            If (Not incidentDiscoveredDate Is String.Empty) And (Not incidentDiscoveredTime Is String.Empty) Then

                incidentDatetime = incidentDiscoveredDate + " " + incidentDiscoveredTime
                Dim dtmrecordtimebis As DateTime = (DateTime.Parse(incidentDatetime))

                .Item(2).Value = dtmrecordtimebis

            End If
            xmlIncidentDiscoveredTime = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentOccuredBetween")
            occurredBetweenStartDate = xmlIncidentDiscoveredTime.SelectSingleNode("StartDate").InnerText
            occurredBetweenStartTime = xmlIncidentDiscoveredTime.SelectSingleNode("StartTime").InnerText
            occurredBetweenStartTime = CheckTimeFormat(occurredBetweenStartTime)
            If (Not occurredBetweenStartDate Is String.Empty) And (Not occurredBetweenStartTime Is String.Empty) Then
                Dim startOccurredBetween = occurredBetweenStartDate + " " + occurredBetweenStartTime

                Dim dtmBaseTimebis As DateTime = (DateTime.Parse(startOccurredBetween))

                .Item(3).Value = dtmBaseTimebis

            End If
            occurredBetweenEndDate = xmlIncidentDiscoveredTime.SelectSingleNode("EndDate").InnerText
            occurredBetweenEndTime = xmlIncidentDiscoveredTime.SelectSingleNode("EndTime").InnerText
            occurredBetweenEndTime = CheckTimeFormat(occurredBetweenEndTime)
            If Not (occurredBetweenEndDate Is String.Empty) And Not (occurredBetweenEndTime Is String.Empty) Then
                Dim endOccurredBetween = occurredBetweenEndDate + " " + occurredBetweenEndTime

                Dim dtmBaseTimebis11 As DateTime = (DateTime.Parse(endOccurredBetween))

                .Item(4).Value = dtmBaseTimebis11

            End If
            xmlDisposition = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Disposition")
            dispositionTime = xmlDisposition.GetAttribute("Id")
            If Not dispositionTime = "-1" And Not dispositionTime = "" Then
                .Item(5).Value = CInt(dispositionTime)
            End If
            .Item(6).Value = CInt(xmlReportMainInfo.GetAttribute("ReportStatus"))
            xmlLocation = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Location")
            locationTime = xmlLocation.GetAttribute("Id")
            If locationTime = "-1" Or locationTime = "" Then
                .Item("@fk_location").Value = DBNull.Value
            Else
                .Item("@fk_Location").Value = CInt(locationTime)
            End If
            .Item(8).Value = DBNull.Value
            .Item(9).Value = DBNull.Value
            xmlSpecificLocation = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/SpecificLocation")
            streetName = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText
            streetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText
            xmlDirectionType = xmlSpecificLocation.SelectSingleNode("Direction")
            directionLocation = xmlDirectionType.GetAttribute("Id")
            xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
            streetType = xmlStreetType.GetAttribute("Id")
            appartmentNumber = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText
            If Not streetName Is String.Empty Then
                .Item("@street").Value = streetName
            End If
            If Not streetNumber Is String.Empty Then
                .Item("@StreetNumber").Value = streetNumber
            End If
            If Not directionLocation = "-1" And Not directionLocation = "" Then
                .Item("@fk_Direction").Value = CInt(directionLocation)
            End If
            If Not streetType = "-1" And Not streetType = "" Then
                .Item("@fk_StreetType").Value = CInt(streetType)
            End If
            If Not appartmentNumber Is String.Empty Then
                .Item("@Apartment").Value = appartmentNumber
            End If
            XmlIsConfidential = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsConfidential")
            xmlIsJuvenileRelated = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsJuvenileRelated")
            xmlIsDomainesticViolence = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsDomesticViolenceRelated")
            xmlCaseNumberTime = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/CaseNumber")
            isConfidential = XmlIsConfidential.InnerText
            isJuvenileRelated = xmlIsJuvenileRelated.InnerText
            isDomainesticViolenceRelated = xmlIsDomainesticViolence.InnerText
            casenumber = xmlCaseNumberTime.InnerText
            If isConfidential = "True" Then : .Item(14).Value = True
            Else : .Item(14).Value = False
            End If
            If isJuvenileRelated = "True" Then : .Item(15).Value = True
            Else : .Item(15).Value = False
            End If

            If isDomainesticViolenceRelated = "True" Then
                .Item(13).Value = True
            Else
                .Item(13).Value = False
            End If
            If Not casenumber Is String.Empty Then
                .Item(16).Value = casenumber
            End If

            xmlRelatedCodeTime = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/UCRRelatedCode")
            ucrrelatedCode = xmlRelatedCodeTime.GetAttribute("Id")
            xmlDispositionTimeType = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/UCRDisposition")
            ucrDisposition = xmlDispositionTimeType.GetAttribute("Id")
            xmlExceptionneallyClearedTime = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/ExceptionallyClearedType")
            exceptionalyClearedType = xmlExceptionneallyClearedTime.GetAttribute("Id")

            If Not ucrDisposition = "-1" And Not ucrDisposition = "" Then
                .Item(17).Value = CInt(ucrDisposition)
            End If

            If Not exceptionalyClearedType = "-1" And Not exceptionalyClearedType = "" Then
                .Item(18).Value = CInt(exceptionalyClearedType)
            End If

            If Not ucrrelatedCode = "-1" And Not ucrrelatedCode = "" Then
                .Item(19).Value = CInt(ucrrelatedCode)
            End If
            xmlSynopsis = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Synopsis")
            xmlIsAlarmRelated = xmlReportMainInfo.SelectSingleNode("AlarmInfo")
            xmlIsDamageRelated = xmlReportMainInfo.SelectSingleNode("DamageInfo")
            xmlIsFireRelated = xmlReportMainInfo.SelectSingleNode("FireInfo")
            xmlisInjuryRelated = xmlReportMainInfo.SelectSingleNode("InjuryInfo")
            xmlIsTheftRelated = xmlReportMainInfo.SelectSingleNode("TheftInfo")

            Dim synopsisCase As String
            Dim isAlarmRelatedDate As String
            Dim isDamageRelatedDate As String
            Dim isFireReatedDate As String
            Dim isInjuryRelatedDate As String
            Dim isTheftRelatedDate As String

            isAlarmRelatedDate = xmlIsAlarmRelated.GetAttribute("HasAlarmInfo")
            isDamageRelatedDate = xmlIsDamageRelated.GetAttribute("HasDamageInfo")
            isFireReatedDate = xmlIsFireRelated.GetAttribute("HasFireInfo")
            isInjuryRelatedDate = xmlisInjuryRelated.GetAttribute("HasInjuryInfo")
            isTheftRelatedDate = xmlIsTheftRelated.GetAttribute("HasTheftInfo")
            synopsisCase = xmlSynopsis.InnerText
            If Not synopsisCase Is String.Empty Then
                .Item(20).Value = synopsisCase
            End If
            If isAlarmRelatedDate = "True" Then : .Item(21).Value = True
            Else : .Item(21).Value = False
            End If
            If isDamageRelatedDate = "True" Then : .Item(22).Value = True
            Else : .Item(22).Value = False
            End If
            If isFireReatedDate = "True" Then : .Item(23).Value = True
            Else : .Item(23).Value = False
            End If
            If isInjuryRelatedDate = "True" Then : .Item(24).Value = True
            Else : .Item(24).Value = False
            End If
            If isTheftRelatedDate = "True" Then : .Item(25).Value = True
            Else : .Item(25).Value = False
            End If
            xmlIsSupervisiorNotified = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsSupervisiorNotified")
            isSuperVisorNotified = xmlIsSupervisiorNotified.GetAttribute("Id")
            xmlSupervisorOnDuty = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/SupervisorOnDuty")
            supervisorOnDuty = xmlSupervisorOnDuty.GetAttribute("Id")
            If Not supervisorOnDuty = "-1" And Not supervisorOnDuty = "" Then
                .Item(26).Value = CInt(supervisorOnDuty)
            End If
            If Not isSuperVisorNotified = "-1" And Not isSuperVisorNotified = "" Then
                .Item(27).Value = CInt(isSuperVisorNotified)
            End If

            XmlIsHateCrimeRelated = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/HateCrimeIncidents")
            isHateCrimeRelated = XmlIsHateCrimeRelated.GetAttribute("IsHateCrimeRelated")
            If isHateCrimeRelated = "True" Then : .Item(28).Value = True
            Else : .Item(28).Value = False
            End If
            .Item("@Reference").Value = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Reference").InnerText
            .Item("@Prefix").Value = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Prefix").InnerText
        End With
        Try
            Sqlconnection1.Open()
            sqlcmdUpdate.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub


    Private Sub SyncCitationMainXml(ByVal xmlReport As XmlElement)
        Dim paid As String
        Dim unPaid As String
        Dim cancel As String
        Dim reportGuid As Guid
        Dim xmlReportMainInfo As XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        paid = CType(xmlReportMainInfo.SelectSingleNode("//CitationMainInfo"), XmlElement).GetAttribute("paid")
        unPaid = CType(xmlReportMainInfo.SelectSingleNode("//CitationMainInfo"), XmlElement).GetAttribute("unpaid")
        cancel = CType(xmlReportMainInfo.SelectSingleNode("//CitationMainInfo"), XmlElement).GetAttribute("cancel")
        reportGuid = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        UpdateCitationReportXml(xmlReportMainInfo)
        AddViolationsFromXml(xmlReportMainInfo)
        If paid = "True" Then
            SetCitationPaid(reportGuid)
        End If
        If unPaid = "True" Then
            SetCitationUnPaid(reportGuid)
        End If
        If cancel = "True" Then
            SetCitationCancel(reportGuid)
        End If
    End Sub

    Private Sub SetCitationPaid(ByVal ReportId)
        Dim sqlcmd As New Data.SqlClient.SqlCommand
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandText = "dbo.[CitationPaid]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = ReportId
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SetCitationUnPaid(ByVal ReportId)
        Dim sqlcmd As New Data.SqlClient.SqlCommand
        sqlcmd.CommandText = "dbo.[CitationUnPaid]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = ReportId
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SetCitationCancel(ByVal ReportId)
        Dim sqlcmd As New Data.SqlClient.SqlCommand
        sqlcmd.CommandText = "dbo.[CitationCancel]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = ReportId
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub AddViolationsFromXml(ByVal xmlReportMainInfo As XmlElement)
        Dim xmlCitationMainInfo As XmlElement
        Dim xmlViolations As XmlElement

        Dim xmlOfficer As XmlElement
        Dim officer As String
        Dim violation As XmlElement

        Dim sqlcmd As New SqlCommand
        xmlCitationMainInfo = xmlReportMainInfo.SelectSingleNode("CitationMainInfo")
        xmlViolations = xmlReportMainInfo.SelectSingleNode("CitationMainInfo/Violation")

        sqlcmd.CommandText = "dbo.[ReportViolationInsert]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1
        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Violation", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@FineAmount", SqlDbType.Money, 8))
        xmlOfficer = xmlCitationMainInfo.SelectSingleNode("Officer")
        officer = xmlOfficer.GetAttribute("Id")

        If officer Is String.Empty Then
            sqlcmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        Else
            sqlcmd.Parameters(0).Value = CInt(officer)
        End If
        sqlcmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        Try
            Sqlconnection1.Open()
            If xmlViolations.HasChildNodes Then
                For Each violation In xmlViolations.ChildNodes
                    If violation.Attributes("IsDeleted").Value = "False" Then
                        sqlcmd.Parameters(2).Value = CInt(violation.GetAttribute("Id"))
                        If Not violation.SelectSingleNode("FineAmount").InnerText = "" Then
                            sqlcmd.Parameters(3).Value = CInt(violation.SelectSingleNode("FineAmount").InnerText)
                        End If
                        sqlcmd.ExecuteNonQuery()
                    End If
                Next
            End If
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()
            End If
        End Try

    End Sub


#End Region

End Class
