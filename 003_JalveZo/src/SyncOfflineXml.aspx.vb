Imports System.Xml
Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

    Private Sub SyncFireInfoXml(ByVal xmlReport As XmlElement)
        'Load xml
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlFireInfoReport As XmlElement = xmlReportMainInfo.SelectSingleNode("FireInfo")

        Dim objSqlCmd As New SqlClient.SqlCommand
        objSqlCmd.CommandText = "dbo.[FireInfoReportUpdate]"
        objSqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        objSqlCmd.Connection = Sqlconnection1

        'creat first level xml elements info
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionLocation", SqlDbType.VarChar, 200))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionSource", SqlDbType.VarChar, 200))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_StructureType", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireControlled", SqlDbType.DateTime))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireDeptArrived", SqlDbType.DateTime))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeAllClear", SqlDbType.DateTime))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireOutOnArrival", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedPropertyDesc", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonStartedFire", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@IsArsonSuspected", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmNature", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmMethod", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonReported", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@AlarmPoint", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireDeptNotified", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasSecurityDeptNotified", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasMaintenanceNotified", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasAnyoneInjured", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairRequestNeeded", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairSubmitDate", SqlDbType.DateTime))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SmokeSource", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtinguishedBy", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtUsed", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FireExtType", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtCorrectType", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtReplaced", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtLocation", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFirePreventable", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@HowWasFirePreventable", SqlDbType.VarChar, 100))

        With objSqlCmd.Parameters
            ' ''Set the identifiers of the report
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            ' ''Set the Fire Info properties
            Dim xmlIgnitionLocation As String = xmlFireInfoReport.SelectSingleNode("IgnitionLocation").InnerText
            If xmlIgnitionLocation IsNot String.Empty Then .Item(2).Value = xmlIgnitionLocation

            Dim xmlIgnitionSource As String = xmlFireInfoReport.SelectSingleNode("IgnitionSource").InnerText
            If xmlIgnitionSource IsNot String.Empty Then .Item(3).Value = xmlIgnitionSource

            Dim xmlStructureType As XmlElement = xmlFireInfoReport.SelectSingleNode("StructureType")
            Dim xmlStructureTypeId As Object = xmlStructureType.GetAttribute("Id")
            If Not xmlStructureTypeId = "-1" Then .Item(4).Value = CInt(xmlStructureTypeId)

            Dim xmlTimeFireControlled As XmlElement = xmlFireInfoReport.SelectSingleNode("TimeFireControlled")
            Dim xmlTimeFireControlledDate As String = xmlTimeFireControlled.SelectSingleNode("Date").InnerText

            Dim xmlTimeFireControlledTime As String = xmlTimeFireControlled.SelectSingleNode("Time").InnerText
            xmlTimeFireControlledTime = CheckTimeFormat(xmlTimeFireControlledTime)
            If xmlTimeFireControlledDate IsNot String.Empty And xmlTimeFireControlledTime IsNot String.Empty Then
                Dim xmlTimeFireControlledDateTime As Object = xmlTimeFireControlledDate + " " + xmlTimeFireControlledTime
                Dim xmlTimeFireControlledDateTimeValue As DateTime = DateTime.Parse(xmlTimeFireControlledDateTime)
                .Item(5).Value = xmlTimeFireControlledDateTimeValue
            End If

            Dim xmlTimeFireDeptArrived As XmlElement = xmlFireInfoReport.SelectSingleNode("TimeFireDeptArrived")
            Dim xmlTimeFireDeptArrivedDate As String = xmlTimeFireDeptArrived.SelectSingleNode("Date").InnerText

            Dim xmlTimeFireDeptArrivedTime As String = xmlTimeFireDeptArrived.SelectSingleNode("Time").InnerText
            xmlTimeFireDeptArrivedTime = CheckTimeFormat(xmlTimeFireDeptArrivedTime)
            If xmlTimeFireDeptArrivedDate IsNot String.Empty And xmlTimeFireDeptArrivedTime IsNot String.Empty Then
                Dim xmlTimeFireDeptArrivedDateTime As Object = xmlTimeFireDeptArrivedDate + " " + xmlTimeFireDeptArrivedTime
                Dim xmlTimeFireDeptArrivedDateTimeValue As DateTime = DateTime.Parse(xmlTimeFireDeptArrivedDateTime)
                .Item(6).Value = xmlTimeFireDeptArrivedDateTimeValue
            End If

            Dim xmlTimeAllClear As String = xmlFireInfoReport.SelectSingleNode("AllClear").InnerText
            xmlTimeAllClear = CheckTimeFormat(xmlTimeAllClear)
            If xmlTimeAllClear IsNot String.Empty Then .Item(7).Value = DateTime.Parse(xmlTimeAllClear)

            Dim xmlEstDamageAmount As String = xmlFireInfoReport.SelectSingleNode("EstDamageAmount").InnerText
            If xmlEstDamageAmount IsNot String.Empty Then .Item(8).Value = CDec(xmlEstDamageAmount)

            Dim xmlWasFireOutOnArrival As String = xmlFireInfoReport.SelectSingleNode("WasFireOutOnArrival").InnerText
            If xmlWasFireOutOnArrival = "True" Then .Item(9).Value = True Else .Item(9).Value = False

            Dim xmlDamagedPropertyDesc As String = xmlFireInfoReport.SelectSingleNode("DamagedPropertyDesc").InnerText
            If xmlDamagedPropertyDesc IsNot String.Empty Then .Item(10).Value = xmlDamagedPropertyDesc

            Dim xmlPersonStartedFire As XmlElement = xmlFireInfoReport.SelectSingleNode("PersonStartedFire")
            Dim xmlPersonStartedFireId As Object = xmlPersonStartedFire.GetAttribute("Id")
            If Not xmlPersonStartedFireId = "-1" Then
                Dim xmlContactPersonStartedFire As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + xmlPersonStartedFireId + "']")
                If xmlContactPersonStartedFire IsNot Nothing AndAlso xmlContactPersonStartedFire.GetAttribute("IsNewContact") = "True" Then
                    Dim xmlPersonStartedFireNewIdAttribute As String = xmlContactPersonStartedFire.GetAttribute("NewentityId")
                    If xmlPersonStartedFireNewIdAttribute IsNot Nothing Then
                        xmlPersonStartedFireId = xmlPersonStartedFireNewIdAttribute
                    End If
                End If


                .Item(11).Value = CInt(xmlPersonStartedFireId)
            End If


            Dim xmlIsArsonSuspected As XmlElement = xmlFireInfoReport.SelectSingleNode("IsArsonSuspected")
            Dim xmlIsArsonSuspectedId As Object = xmlIsArsonSuspected.GetAttribute("Id")
            If Not xmlIsArsonSuspectedId = "-1" Then .Item(12).Value = CInt(xmlIsArsonSuspectedId)

            Dim xmlAlarmNature As XmlElement = xmlFireInfoReport.SelectSingleNode("AlarmNature")
            Dim xmlAlarmNatureId As Object = xmlAlarmNature.GetAttribute("Id")
            If Not xmlAlarmNatureId = "-1" Then .Item(13).Value = CInt(xmlAlarmNatureId)

            Dim xmlAlarmMethod As XmlElement = xmlFireInfoReport.SelectSingleNode("AlarmMethod")
            Dim xmlAlarmMethodId As Object = xmlAlarmMethod.GetAttribute("Id")
            If Not xmlAlarmMethodId = "-1" Then .Item(14).Value = CInt(xmlAlarmMethodId)


            Dim xmlPersonReported As XmlElement = xmlFireInfoReport.SelectSingleNode("PersonReported")
            Dim xmlPersonReportedId As Object = xmlPersonReported.GetAttribute("Id")
            If Not xmlPersonReportedId = "-1" Then
                Dim xmlContactPersonEntry As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + xmlPersonReportedId + "']")
                If xmlContactPersonEntry IsNot Nothing AndAlso xmlContactPersonEntry.GetAttribute("IsNewContact") = "True" Then
                    Dim xmlPersonReportedNewIdAttribute As String = xmlContactPersonEntry.GetAttribute("NewentityId")
                    If xmlPersonReportedNewIdAttribute IsNot Nothing Then
                        xmlPersonReportedId = xmlPersonReportedNewIdAttribute
                    End If
                End If

                .Item(15).Value = CInt(xmlPersonReportedId)
            End If

            Dim xmlAlarmPoint As String = xmlFireInfoReport.SelectSingleNode("AlarmPoint").InnerText
            If xmlAlarmPoint IsNot String.Empty Then .Item(16).Value = xmlAlarmPoint


            Dim xmlWasFireDeptNotified As String = xmlFireInfoReport.SelectSingleNode("WasFireDeptNotified").InnerText
            If xmlWasFireDeptNotified = "True" Then .Item(17).Value = True Else .Item(17).Value = False


            Dim xmlWasSecurityDeptNotified As String = xmlFireInfoReport.SelectSingleNode("WasSecurityDeptNotified").InnerText
            If xmlWasSecurityDeptNotified = "True" Then .Item(18).Value = True Else .Item(18).Value = False

            Dim xmlWasMaintenanceNotified As String = xmlFireInfoReport.SelectSingleNode("WasMaintenanceNotified").InnerText
            If xmlWasMaintenanceNotified = "True" Then .Item(19).Value = True Else .Item(19).Value = False

            Dim xmlWasAnyoneInjured As XmlElement = xmlFireInfoReport.SelectSingleNode("WasAnyoneInjured")
            Dim xmlWasAnyoneInjuredId As Object = xmlWasAnyoneInjured.GetAttribute("Id")
            If Not xmlWasAnyoneInjuredId = "-1" Then .Item(20).Value = CInt(xmlWasAnyoneInjuredId)

            Dim xmlDamagedItems As String = xmlFireInfoReport.SelectSingleNode("DamagedItems").InnerText
            If xmlDamagedItems IsNot String.Empty Then .Item(21).Value = xmlDamagedItems


            Dim xmlItemRepairRequestNeeded As String = xmlFireInfoReport.SelectSingleNode("ItemRepairRequestNeeded").InnerText
            If xmlItemRepairRequestNeeded = "True" Then .Item(22).Value = True Else .Item(22).Value = False


            Dim xmlItemRepairSubmitDate As XmlElement = xmlFireInfoReport.SelectSingleNode("SubmitDate")

            Dim xmlItemRepairSubmitDateDate As String = xmlTimeFireDeptArrived.SelectSingleNode("Date").InnerText

            Dim xmlItemRepairSubmitDateTime As String = xmlTimeFireDeptArrived.SelectSingleNode("Time").InnerText
            xmlItemRepairSubmitDateTime = CheckTimeFormat(xmlItemRepairSubmitDateTime)
            If xmlItemRepairSubmitDateDate IsNot String.Empty And xmlItemRepairSubmitDateTime IsNot String.Empty Then
                Dim xmlItemRepairSubmitDateDateTime As Object = xmlItemRepairSubmitDateDate + " " + xmlItemRepairSubmitDateTime
                Dim xmlItemRepairSubmitDateDateTimeValue As DateTime = DateTime.Parse(xmlItemRepairSubmitDateDateTime)
                .Item(23).Value = xmlItemRepairSubmitDateDateTimeValue

            End If

            Dim xmlSmokeSource As String = xmlFireInfoReport.SelectSingleNode("SmokeSource").InnerText
            If xmlSmokeSource IsNot String.Empty Then .Item(24).Value = xmlSmokeSource

            Dim xmlFireExtinguishedBy As String = xmlFireInfoReport.SelectSingleNode("FireExtinguishedBy").InnerText
            If xmlFireExtinguishedBy IsNot String.Empty Then .Item(25).Value = xmlFireExtinguishedBy

            Dim xmlWasFireExtUsed As String = xmlFireInfoReport.SelectSingleNode("WasFireExtUsed").InnerText
            If xmlWasFireExtUsed = "True" Then .Item(26).Value = True Else .Item(26).Value = False

            Dim xmlFireExtType As XmlElement = xmlFireInfoReport.SelectSingleNode("FireExtType")
            Dim xmlFireExtTypeId As Object = xmlFireExtType.GetAttribute("Id")
            If Not xmlFireExtTypeId = "-1" Then .Item(27).Value = CInt(xmlFireExtTypeId)

            Dim xmlWasFireExtCorrectType As XmlElement = xmlFireInfoReport.SelectSingleNode("WasFireExtCorrectType")
            Dim xmlWasFireExtCorrectTypeId As Object = xmlWasFireExtCorrectType.GetAttribute("Id")
            If Not xmlWasFireExtCorrectTypeId = "-1" Then .Item(28).Value = CInt(xmlWasFireExtCorrectTypeId)

            Dim xmlWasFireExtReplaced As XmlElement = xmlFireInfoReport.SelectSingleNode("WasFireExtReplaced")
            Dim xmlWasFireExtReplacedId As Object = xmlIsArsonSuspected.GetAttribute("Id")
            If Not xmlWasFireExtReplacedId = "-1" Then .Item(29).Value = CInt(xmlWasFireExtReplacedId)

            Dim xmlFireExtLocation As String = xmlFireInfoReport.SelectSingleNode("FireExtLocation").InnerText
            If xmlFireExtLocation IsNot String.Empty Then .Item(30).Value = xmlFireExtLocation


            Dim xmlWasFirePreventable As String = xmlFireInfoReport.SelectSingleNode("WasFirePreventable").InnerText
            If xmlWasFirePreventable = "True" Then .Item(31).Value = True Else .Item(31).Value = False

            Dim xmlHowWasFirePreventable As String = xmlFireInfoReport.SelectSingleNode("HowWasFirePreventable").InnerText
            If xmlHowWasFirePreventable IsNot String.Empty Then .Item(32).Value = xmlHowWasFirePreventable

        End With

        Try
            Sqlconnection1.Open()
            objSqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

    End Sub

    Private Sub SyncInjuryInfoXml(ByVal xmlReport As XmlElement)
        'Load XML
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlInjuryInfoReport As XmlElement = xmlReportMainInfo.SelectSingleNode("InjuryInfo")

        Dim objSqlCmd As New SqlClient.SqlCommand
        objSqlCmd.CommandText = "dbo.[InjuryInfoReportUpdate]"
        objSqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        objSqlCmd.Connection = Sqlconnection1

        'Create first level parameters
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SurfaceType", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceCondition", SqlDbType.VarChar, 250))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ForeignMaterial", SqlDbType.VarChar, 250))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Lighting", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Weather", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Temperature", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ContributingFactors", SqlDbType.Text))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FirstAidOfficer", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SceneOfficer", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasWellLit", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasOffenderInvolved", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Offender", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceDamage", SqlDbType.VarChar, 250))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@LocationOfInjury", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WellLitExplanation", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@FirstAidGiven", SqlDbType.Text))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SceneNotExaminedExplain", SqlDbType.VarChar, 250))


        With objSqlCmd.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            Dim xmlSurfaceType As XmlElement = xmlInjuryInfoReport.SelectSingleNode("SurfaceType")
            Dim xmlSurfaceTypeId As String = xmlSurfaceType.GetAttribute("Id")
            If xmlSurfaceTypeId <> "-1" Then .Item(2).Value = CInt(xmlSurfaceTypeId)

            Dim xmlSurfaceCond As String = xmlInjuryInfoReport.SelectSingleNode("SurfaceCondition").InnerText
            If xmlSurfaceCond IsNot String.Empty Then .Item(3).Value = xmlSurfaceCond

            Dim xmlForeignMaterial As String = xmlInjuryInfoReport.SelectSingleNode("ForeignMaterial").InnerText
            If xmlForeignMaterial IsNot String.Empty Then .Item(4).Value = xmlForeignMaterial

            Dim xmlLighting As XmlElement = xmlInjuryInfoReport.SelectSingleNode("Lighting")
            Dim xmlLightingId As String = xmlLighting.GetAttribute("Id")
            If xmlLightingId <> "-1" Then .Item(5).Value = CInt(xmlLightingId)

            Dim xmlWeather As XmlElement = xmlInjuryInfoReport.SelectSingleNode("Weather")
            Dim xmlWeatherId As String = xmlWeather.GetAttribute("Id")
            If xmlWeatherId <> "-1" Then .Item(6).Value = CInt(xmlWeatherId)

            Dim xmlTemperature As String = xmlInjuryInfoReport.SelectSingleNode("Temperature").InnerText
            If xmlTemperature IsNot String.Empty Then .Item(7).Value = xmlTemperature

            Dim xmlContributingFactors As String = xmlInjuryInfoReport.SelectSingleNode("ContributingFactors").InnerText
            If xmlContributingFactors IsNot String.Empty Then .Item(8).Value = xmlContributingFactors

            Dim xmlFirstAidOfficer As XmlElement = xmlInjuryInfoReport.SelectSingleNode("FirstAidOfficer")
            Dim xmlFirstAidOfficerId As String = xmlFirstAidOfficer.GetAttribute("Id")
            If xmlFirstAidOfficerId <> "-1" Then .Item(9).Value = CInt(xmlFirstAidOfficerId)

            Dim xmlSceneOfficer As XmlElement = xmlInjuryInfoReport.SelectSingleNode("SceneOfficer")
            Dim xmlSceneOfficerId As String = xmlFirstAidOfficer.GetAttribute("Id")
            If xmlSceneOfficerId <> "-1" Then .Item(10).Value = CInt(xmlSceneOfficerId)

            Dim xmlWasWellLit As String = (xmlInjuryInfoReport.SelectSingleNode("WasWellLit").InnerText)
            If xmlWasWellLit = "True" Then .Item(11).Value = True Else .Item(11).Value = False

            Dim xmlWasOffenderInvolved As XmlElement = xmlInjuryInfoReport.SelectSingleNode("WasOffenderInvolved")
            Dim xmlWasOffenderInvolvedId As String = xmlWasOffenderInvolved.GetAttribute("Id")
            If xmlWasOffenderInvolvedId <> "-1" Then .Item(12).Value = CInt(xmlWasOffenderInvolvedId)

            Dim xmlOffender As XmlElement = xmlInjuryInfoReport.SelectSingleNode("Offender")
            Dim xmlOffenderId As String = xmlWasOffenderInvolved.GetAttribute("Id")

            If xmlOffenderId <> "-1" Then
                Dim xmlContactOffender As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + xmlOffenderId + "']")
                If xmlContactOffender IsNot Nothing AndAlso xmlContactOffender.GetAttribute("IsNewContact") = "True" Then
                    Dim xmlOffenderNewIdAttribute As String = xmlContactOffender.GetAttribute("NewentityId")
                    If xmlOffenderNewIdAttribute IsNot Nothing Then
                        xmlOffenderId = xmlOffenderNewIdAttribute
                    End If
                End If

                .Item(13).Value = CInt(xmlOffenderId)
            End If


            Dim xmlSurfaceDamage As String = xmlInjuryInfoReport.SelectSingleNode("SurfaceDamage").InnerText
            If xmlSurfaceDamage IsNot String.Empty Then .Item(14).Value = xmlSurfaceDamage

            Dim xmlLocationOfInjury As String = xmlInjuryInfoReport.SelectSingleNode("LocationOfInjury").InnerText
            If xmlLocationOfInjury IsNot String.Empty Then .Item(15).Value = xmlLocationOfInjury

            Dim xmlWellLitExplanation As String = xmlInjuryInfoReport.SelectSingleNode("WellLitExplanation").InnerText
            If xmlWellLitExplanation IsNot String.Empty Then .Item(16).Value = xmlWellLitExplanation

            Dim xmlfirstAidGiven As String = xmlInjuryInfoReport.SelectSingleNode("FirstAidGiven").InnerText
            If xmlfirstAidGiven IsNot String.Empty Then .Item(17).Value = xmlfirstAidGiven

            Dim xmlSceneNotExaminedExplain As String = xmlInjuryInfoReport.SelectSingleNode("SceneNotExaminedExplain").InnerText
            If xmlSceneNotExaminedExplain IsNot String.Empty Then .Item(18).Value = xmlSceneNotExaminedExplain

        End With

        Try
            Sqlconnection1.Open()
            objSqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try
    End Sub
End Class
