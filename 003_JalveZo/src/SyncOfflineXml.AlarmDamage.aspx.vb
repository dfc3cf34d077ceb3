#Region "Imports"

Imports System.Web.Services
Imports System.Xml
Imports System.Web
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Principal
Imports System.Web.Security
Imports log4net
Imports log4net.Config
Imports System.Web.HttpServerUtility
Imports System.Net.Mail

#End Region

Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

#Region "Global Variables"

#End Region

#Region "Sync Report"

#Region "Sync Alarm Report"
    ''' <summary>
    ''' Writes the alarm and damage sections of one synced offline report to the database. Each
    ''' method reads ReportMainInfo and its AlarmInfo or DamageInfo child, fills a stored
    ''' procedure's parameters from that XML, and runs it on the page's shared Sqlconnection1.
    ''' Parameters are filled by position, so each .Item(n) index must match the order of the Add
    ''' calls above it. Contact ids are first looked up in the report's Contacts list, so that a
    ''' contact created offline is sent with its new id, and an Id of -1 leaves that parameter
    ''' unset.
    ''' </summary>
    Private Sub SyncAlarmInfoXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        ' A missing ReportMainInfo makes this line throw; a missing AlarmInfo makes the first
        ' child read below throw, in both cases before any database work.
        Dim xmlAlarmInfo As XmlElement = xmlReportMainInfo.SelectSingleNode("AlarmInfo")
        ' ---------------------------------------------
        ' 1 - Create the command object
        ' ---------------------------------------------
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[AlarmInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        Dim AlarmLocation As String
        Dim AlarmTrigger As String
        Dim AlarmTypeId As Object
        Dim AlarmComment As Object
        Dim FalseAlarm As String
        ' ---------------------------------------
        ' 2 - Create the database connection object
        ' --------------------------------------
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        ' Thirteen parameters are added in the order the indexes below use: 0 user, 1 report, 2
        ' trigger, 3 location, 4 alarm type, 5 starter, 6 keyholder, 7 to 9 the three times, 10 id
        ' type, 11 id number, 12 false alarm.
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@AlarmTrigger", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@AlarmLocation", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmStarter", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Keyholder", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@KeyholderArrivalTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@KeyholderLeftTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@OfficerArrivalTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_KeyholderIdType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@KeyholderId", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@FalseAlarm", SqlDbType.Bit, 1))

        ' Get all Xml Nodes related to alarm report
        With cmd.Parameters
            ' A non-numeric RecorderId or a malformed ReportId throws here, before anything is
            ' written.
            .Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            AlarmTrigger = xmlAlarmInfo.SelectSingleNode("AlarmTrigger").InnerText
            .Item(2).Value = AlarmTrigger
            AlarmLocation = xmlAlarmInfo.SelectSingleNode("AlarmLocation").InnerText
            .Item(3).Value = AlarmLocation


            FalseAlarm = xmlAlarmInfo.SelectSingleNode("FalseAlarm").InnerText
            ' Only the exact text True marks a false alarm; any other text, empty included, sends
            ' False.
            If FalseAlarm = "True" Then
                .Item("@FalseAlarm").Value = True
            Else
                .Item("@FalseAlarm").Value = False
            End If
            Dim xmlAlarmType As XmlElement = xmlAlarmInfo.SelectSingleNode("AlarmType")
            AlarmTypeId = xmlAlarmType.GetAttribute("Id")
            ' -1 means no alarm type was picked, and @fk_AlarmType then keeps no value.
            If Not (AlarmTypeId = "-1") Then
                .Item(4).Value = CType(AlarmTypeId, Integer)
            End If
            Dim xmlAlarmStarter As XmlElement = xmlAlarmInfo.SelectSingleNode("AlarmStarter")
            AlarmComment = xmlAlarmStarter.GetAttribute("Id")
            If Not (AlarmComment = "-1") Then
                Dim currentAlarmStarter As XmlElement
                ' The starter id is matched against the entityId of the report's own Contacts. For
                ' example, Id 12 matching a contact with IsNewContact True and NewentityId 845
                ' sends 845, while a contact not marked new, or no match at all, sends 12.
                currentAlarmStarter = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + AlarmComment + "']")
                If Not currentAlarmStarter Is Nothing Then
                    If currentAlarmStarter.GetAttribute("IsNewContact") = "True" Then
                        Dim NewEntityId As String = currentAlarmStarter.GetAttribute("NewentityId")
                        If Not NewEntityId Is Nothing Then
                            AlarmComment = NewEntityId
                        End If
                    End If
                End If
                ' An empty id, as from a new contact without a NewentityId attribute, for which
                ' GetAttribute returns empty text, leaves @fk_AlarmStarter unset.
                If Not AlarmComment = "" Then .Item(5).Value = CType(AlarmComment, Integer)
            End If

            Dim xmlKeyholdersName As XmlElement = xmlAlarmInfo.SelectSingleNode("KeyholdersName")
            Dim KeyholdersName As Object = xmlKeyholdersName.GetAttribute("Id")
            If Not (KeyholdersName = "-1") Then
                Dim currentKeyholdersName As XmlElement
                ' The keyholder's contact id is remapped in the same way as the alarm starter's.
                currentKeyholdersName = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + KeyholdersName + "']")
                If Not currentKeyholdersName Is Nothing Then
                    If currentKeyholdersName.GetAttribute("IsNewContact") = "True" Then
                        Dim NewEntityId As String = currentKeyholdersName.GetAttribute("NewentityId")
                        If Not NewEntityId Is Nothing Then
                            KeyholdersName = NewEntityId
                        End If
                    End If
                End If
                If Not KeyholdersName = "" Then .Item(6).Value = CType(KeyholdersName, Integer)
            End If

            ' Each time comes as separate Date and Time elements, and both must exist. The time
            ' passes through CheckTimeFormat, then the pair is joined with a space and read by
            ' DateTime.Parse under the current culture.
            Dim xmlKeyholderArrivedTime As XmlElement = xmlAlarmInfo.SelectSingleNode("KeyholderArrivedTime")
            Dim keyholderArrivalTimeDate As String = xmlKeyholderArrivedTime.SelectSingleNode("Date").InnerText
            Dim keyholderArrivalTimeTime As String = xmlKeyholderArrivedTime.SelectSingleNode("Time").InnerText
            keyholderArrivalTimeTime = CheckTimeFormat(keyholderArrivalTimeTime)
            ' A time is sent only when this check on both parts passes; otherwise its parameter
            ' stays unset.
            If Not keyholderArrivalTimeDate Is String.Empty And Not keyholderArrivalTimeTime Is String.Empty Then

                Dim DateTimeString As Object
                Dim keyholderArrivalTime As DateTime

                DateTimeString = keyholderArrivalTimeDate & " " & keyholderArrivalTimeTime
                keyholderArrivalTime = DateTime.Parse(DateTimeString)
                .Item(7).Value = keyholderArrivalTime
            End If


            ' The departure time follows the same date-plus-time steps into @KeyholderLeftTime.
            Dim xmlKeyholderDepartureTime As XmlElement = xmlAlarmInfo.SelectSingleNode("KeyholderDepartureTime")
            Dim keyholderLeftTimeDate As String = xmlKeyholderDepartureTime.SelectSingleNode("Date").InnerText
            Dim keyholderLeftTimeTime As String = xmlKeyholderDepartureTime.SelectSingleNode("Time").InnerText
            keyholderLeftTimeTime = CheckTimeFormat(keyholderLeftTimeTime)
            If Not keyholderLeftTimeDate Is String.Empty And Not keyholderLeftTimeTime Is String.Empty Then

                Dim DateTimeString As Object
                Dim keyholderLeftTime As DateTime

                DateTimeString = keyholderLeftTimeDate & " " & keyholderLeftTimeTime
                keyholderLeftTime = DateTime.Parse(DateTimeString)
                .Item(8).Value = keyholderLeftTime
            End If

            ' The officer's arrival likewise fills @OfficerArrivalTime.
            Dim xmlOfficerArrivedTime As XmlElement = xmlAlarmInfo.SelectSingleNode("OfficerArrivedTime")
            Dim officerArrivedTimeDate As String = xmlOfficerArrivedTime.SelectSingleNode("Date").InnerText
            Dim officerArrivedTimeTime As String = xmlOfficerArrivedTime.SelectSingleNode("Time").InnerText
            officerArrivedTimeTime = CheckTimeFormat(officerArrivedTimeTime)
            If Not officerArrivedTimeDate Is String.Empty And Not officerArrivedTimeTime Is String.Empty Then

                Dim DateTimeString As Object
                Dim officerArrivedTime As DateTime

                DateTimeString = officerArrivedTimeDate & " " & officerArrivedTimeTime
                officerArrivedTime = DateTime.Parse(DateTimeString)
                .Item(9).Value = officerArrivedTime
            End If

            Dim xmlKeyholderIdType As XmlElement = xmlAlarmInfo.SelectSingleNode("KeyholderIdType")
            Dim KeyholderIdTypeId As Object = xmlKeyholderIdType.GetAttribute("Id")
            If Not (KeyholderIdTypeId = "-1") Then
                .Item(10).Value = CType(KeyholderIdTypeId, Integer)
            End If

            Dim strKeyholderIdNumber As String = xmlAlarmInfo.SelectSingleNode("IDNumberInfo").InnerText
            ' The id number is always sent as its text, even when empty, unlike the optional
            ' values above.
            .Item(11).Value = strKeyholderIdNumber
        End With

        ' The Finally closes the shared connection only if it is still open. A failing
        ' ExecuteNonQuery therefore does not leave Sqlconnection1 open for the next call's
        ' ConnectionString assignment, and the exception still reaches the caller.
        Try
            'Add the report data into DB.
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

#Region "Sync Damage Report"
    ''' <summary>
    ''' Sends the damage section to dbo.[DamageInfoReportUpdate] in the same way, with eight
    ''' parameters at 0 user, 1 report, 2 location, 3 items, 4 amount, 5 source, 6 person
    ''' responsible and 7 on-purpose flag.
    ''' </summary>
    Private Sub SyncDamageInfoXml(ByVal xmlReport As XmlElement)

        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlDamageInfo As XmlElement = xmlReportMainInfo.SelectSingleNode("DamageInfo")

        ' ---------------------------------------------
        ' 1 - Create the command object
        ' ---------------------------------------------
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[DamageInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure

        ' ---------------------------------------
        ' 2 - Create the database connection object
        ' --------------------------------------
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@DamageLocation", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@SourceOfDamage", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonResponsible", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@WasDamageOnPurpose", SqlDbType.Bit))

        Dim DamageLocation As String
        Dim DamagedItems As String
        Dim EstDamageAmount As String
        Dim SourceOfDamage As String
        Dim PersonResponsibleId As Object
        Dim WasDamageOnPurposeId As Object

        With cmd.Parameters
            .Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            DamageLocation = xmlDamageInfo.SelectSingleNode("DamageLocation").InnerText
            ' Each text field is sent only when this check passes; otherwise its parameter keeps
            ' no value.
            If Not DamageLocation Is String.Empty Then .Item(2).Value = DamageLocation

            DamagedItems = xmlDamageInfo.SelectSingleNode("DamagedItems").InnerText
            If Not DamagedItems Is String.Empty Then .Item(3).Value = DamagedItems

            EstDamageAmount = xmlDamageInfo.SelectSingleNode("EstDamageAmount").InnerText
            ' The amount text is converted to Decimal under the current culture's number rules,
            ' and text that is not a number throws before anything is written.
            If Not EstDamageAmount Is String.Empty Then .Item(4).Value = CType(EstDamageAmount, Decimal)

            SourceOfDamage = xmlDamageInfo.SelectSingleNode("SourceOfDamage").InnerText
            If Not SourceOfDamage Is String.Empty Then .Item(5).Value = SourceOfDamage

            Dim xmlPersonResponsible As XmlElement = xmlDamageInfo.SelectSingleNode("PersonResponsible")
            PersonResponsibleId = xmlPersonResponsible.GetAttribute("Id")
            If Not (PersonResponsibleId = "-1") Then
                Dim currentPersonResponsible As XmlElement
                ' A person responsible whose contact is flagged IsNewContact True is sent by its
                ' NewentityId instead.
                currentPersonResponsible = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + PersonResponsibleId + "']")
                If Not currentPersonResponsible Is Nothing Then
                    If currentPersonResponsible.GetAttribute("IsNewContact") = "True" Then
                        Dim NewEntityId As String = currentPersonResponsible.GetAttribute("NewentityId")
                        If Not NewEntityId Is Nothing Then
                            PersonResponsibleId = NewEntityId
                        End If
                    End If
                End If
                If Not PersonResponsibleId = "" Then .Item(6).Value = CType(PersonResponsibleId, Integer)
            End If


            Dim xmlWasDamageOnPurpose As XmlElement = xmlDamageInfo.SelectSingleNode("WasDamageOnPurpose")
            WasDamageOnPurposeId = xmlWasDamageOnPurpose.GetAttribute("Id")
            ' The Id is passed as an integer to the Bit parameter; -1 means unanswered and leaves
            ' it unset.
            If Not (WasDamageOnPurposeId = "-1") Then
                .Item(7).Value = CType(WasDamageOnPurposeId, Integer)
            End If

        End With

        Try
            'Add the report data into DB.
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

#End Region

End Class
