Imports Telerik.Web.UI
Imports CuteWebUI
Imports System.Drawing
Imports Infragistics.WebUI.UltraWebTree
Imports Microsoft
Imports System.Data.SqlClient

Imports log4net

Imports log4net.Appender
Imports log4net.Repository
Imports log4net.Layout
Imports log4net.Config

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "task 8283"
    Private Sub SyncAlarmInfoXml(ByVal xmlReport As Xml.XmlElement)

        Dim xmlReportMainInfo As Xml.XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim xmlAlarmInfo, xmlAlarmStarter, xmlAlarmType As Xml.XmlElement
        Dim xmlKeyholdersName, xmlKeyholderIdType As Xml.XmlElement
        Dim xmlOfficerArriveTime, xmlKeyholderArrivedTime, xmlKeyholderDepartureTime As Xml.XmlElement

        Dim sFalseAlarm, sAlarmLocation, sAlarmTrigger, strIDNumberInfo As String
        Dim keyholderDateArrived As String
        Dim keyholderDepartTime As String
        Dim keyholderTimeArrived As String
        Dim keyholderDateDeparted As String
        Dim officerDateArrived As String
        Dim officerTimeArrived As String
        Dim doValue As Object


        xmlAlarmInfo = xmlReportMainInfo.SelectSingleNode("AlarmInfo")

        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[AlarmInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Clear()
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@AlarmTrigger", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@AlarmLocation", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@fk_AlarmType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_AlarmStarter", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Keyholder", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@KeyholderArrivalTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlParameter("@KeyholderLeftTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlParameter("@OfficerArrivalTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlParameter("@fk_KeyholderIdType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@KeyholderId", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@FalseAlarm", SqlDbType.Bit, 1))

        With cmd.Parameters
            ' Report info
            .Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' Alarm info
            ' Alarm trigger
            sAlarmTrigger = xmlAlarmInfo.SelectSingleNode("AlarmTrigger").InnerText
            .Item(2).Value = sAlarmTrigger
            ' Alarm location
            sAlarmLocation = xmlAlarmInfo.SelectSingleNode("AlarmLocation").InnerText
            .Item(3).Value = sAlarmLocation
            ' False Alarm Trigger
            sFalseAlarm = xmlAlarmInfo.SelectSingleNode("FalseAlarm").InnerText
            If sFalseAlarm = "True" Then
                cmd.Parameters("@FalseAlarm").Value = True
            Else
                cmd.Parameters("@FalseAlarm").Value = False
            End If
            ' Alarm type
            xmlAlarmType = xmlAlarmInfo.SelectSingleNode("AlarmType")
            doValue = xmlAlarmType.GetAttribute("Id")
            If Not doValue = "-1" And Not doValue = "" Then
                .Item(4).Value = CType(doValue, Integer)
            End If
            ' Alarm Starter
            xmlAlarmStarter = xmlAlarmInfo.SelectSingleNode("AlarmStarter")
            doValue = xmlAlarmStarter.GetAttribute("Id")
            If Not doValue = "-1" Then

                Dim strentityId = xmlAlarmStarter.GetAttribute("Id")
                Dim xmlcEl As Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + strentityId + "']")
                If Not xmlcEl Is Nothing Then
                    If xmlcEl.GetAttribute("IsNewContact") = "True" Then
                        Dim strNewentityId As String = xmlcEl.GetAttribute("NewentityId")
                        If Not strNewentityId Is Nothing Then
                            doValue = strNewentityId
                        End If
                    End If
                End If

                If Not doValue = "" Then
                    .Item(5).Value = CType(doValue, Integer)
                End If
            End If
            ' Keyholder Info
            '=====================
            ' Keyholder
            xmlKeyholdersName = xmlAlarmInfo.SelectSingleNode("KeyholdersName")
            doValue = xmlKeyholdersName.GetAttribute("Id")
            If Not doValue = "-1" Then

                Dim strentityId = xmlKeyholdersName.GetAttribute("Id")
                Dim xmlcEl As Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + strentityId + "']")
                If Not xmlcEl Is Nothing Then
                    If xmlcEl.GetAttribute("IsNewContact") = "True" Then
                        Dim strNewentityId As String = xmlcEl.GetAttribute("NewentityId")
                        If Not strNewentityId Is Nothing Then
                            doValue = strNewentityId
                        End If
                    End If
                End If

                If Not doValue = "" Then
                    .Item(6).Value = CType(doValue, Integer)
                End If
            End If
            ' Keyholder arrival time and departuretime
            xmlKeyholderArrivedTime = xmlAlarmInfo.SelectSingleNode("KeyholderArrivedTime")
            keyholderDateArrived = xmlKeyholderArrivedTime.SelectSingleNode("Date").InnerText
            keyholderTimeArrived = xmlKeyholderArrivedTime.SelectSingleNode("Time").InnerText
            keyholderTimeArrived = CheckTimeFormat(keyholderTimeArrived)
            If Not keyholderDateArrived Is String.Empty And Not keyholderTimeArrived Is String.Empty Then
                Dim arrivaltimeKeyHolder = keyholderDateArrived + " " + keyholderTimeArrived
                Dim dateArrivedKeyHolder = Date.Parse(arrivaltimeKeyHolder)
                .Item(7).Value = dateArrivedKeyHolder
            End If

            xmlKeyholderDepartureTime = xmlAlarmInfo.SelectSingleNode("KeyholderDepartureTime")
            keyholderDateDeparted = xmlKeyholderDepartureTime.SelectSingleNode("Date").InnerText
            keyholderDepartTime = xmlKeyholderDepartureTime.SelectSingleNode("Time").InnerText
            keyholderDepartTime = CheckTimeFormat(keyholderDepartTime)
            If Not keyholderDateDeparted Is String.Empty And Not keyholderDepartTime Is String.Empty Then
                Dim departTimeKeyHolder = keyholderDateDeparted + " " + keyholderDepartTime
                Dim dateDepartedKeyHolder = Date.Parse(departTimeKeyHolder)
                .Item(8).Value = dateDepartedKeyHolder
            End If

            ' Police Officer/ MPDC arrival time
            xmlOfficerArriveTime = xmlAlarmInfo.SelectSingleNode("OfficerArrivedTime")
            officerDateArrived = xmlOfficerArriveTime.SelectSingleNode("Date").InnerText
            officerTimeArrived = xmlOfficerArriveTime.SelectSingleNode("Time").InnerText
            officerTimeArrived = CheckTimeFormat(officerTimeArrived)
            If Not officerDateArrived Is String.Empty And Not officerTimeArrived Is String.Empty Then
                Dim arrivaltimeOfficer = officerDateArrived + " " + officerTimeArrived
                Dim dateArrivedOfficer = Date.Parse(arrivaltimeOfficer)
                .Item(9).Value = dateArrivedOfficer
            End If
            ' Keyhodler Id
            xmlKeyholderIdType = xmlAlarmInfo.SelectSingleNode("KeyholderIdType")
            doValue = xmlKeyholderIdType.GetAttribute("Id")
            If Not doValue = "-1" And Not doValue = "" Then
                .Item(10).Value = CType(doValue, Integer)
            End If
            ' Id Info display
            strIDNumberInfo = xmlAlarmInfo.SelectSingleNode("IDNumberInfo").InnerText
            .Item(11).Value = strIDNumberInfo

        End With
        Try
            Sqlconnection1.Open()
            cmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SyncDamageInfoXml(ByVal xmlReport As Xml.XmlElement)

        Dim xmlReportMainInfo As Xml.XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlDamageInfo, xmlDamageReponsibeName, xmlWasDamageOnPurpose As Xml.XmlElement
        Dim strDamageLocation, strDamagedItems, strEstDamageAmount, strSourceOfDamage As String
        xmlDamageInfo = xmlReportMainInfo.SelectSingleNode("DamageInfo")
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[DamageInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Clear()
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@DamageLocation", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        cmd.Parameters.Add(New SqlParameter("@SourceOfDamage", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@fk_PersonResponsible", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@WasDamageOnPurpose", SqlDbType.Bit))
        With cmd.Parameters
            ' Report info
            .Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' Damage Info
            strDamageLocation = xmlDamageInfo.SelectSingleNode("DamageLocation").InnerText
            If strDamageLocation IsNot String.Empty Then
                .Item(2).Value = strDamageLocation
            End If
            strDamagedItems = xmlDamageInfo.SelectSingleNode("DamagedItems").InnerText
            If strDamagedItems IsNot String.Empty Then
                .Item(3).Value = strDamagedItems
            End If
            strEstDamageAmount = xmlDamageInfo.SelectSingleNode("EstDamageAmount").InnerText
            If strEstDamageAmount IsNot String.Empty Then
                .Item(4).Value = CType(strEstDamageAmount, Decimal)
            End If
            strSourceOfDamage = xmlDamageInfo.SelectSingleNode("SourceOfDamage").InnerText
            If strSourceOfDamage IsNot String.Empty Then
                .Item(5).Value = strSourceOfDamage
            End If
            'Damage Reponsible info (contact)
            xmlDamageReponsibeName = xmlDamageInfo.SelectSingleNode("PersonResponsible")
            Dim doValue As Object = xmlDamageReponsibeName.GetAttribute("Id")
            If Not doValue = "-1" Then
                Dim strentityId = xmlDamageReponsibeName.GetAttribute("Id")
                Dim xmlcEl As Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + strentityId + "']")
                If Not xmlcEl Is Nothing Then
                    If xmlcEl.GetAttribute("IsNewContact") = "True" Then
                        Dim strNewentityId As String = xmlcEl.GetAttribute("NewentityId")
                        If Not strNewentityId Is Nothing Then
                            doValue = strNewentityId
                        End If
                    End If
                End If

                If Not doValue = "" Then
                    .Item(6).Value = CType(doValue, Integer)
                End If
            End If
            '' Damage info - was damage on purpose
            xmlWasDamageOnPurpose = xmlDamageInfo.SelectSingleNode("WasDamageOnPurpose")
            doValue = xmlWasDamageOnPurpose.GetAttribute("Id")
            If Not doValue = "-1" And Not doValue = "" Then
                .Item(7).Value = CType(doValue, Integer)
            End If
        End With
        Try
            Sqlconnection1.Open()
            cmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
#End Region
End Class
