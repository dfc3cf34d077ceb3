Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Telerik.WebControls
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Net.Mail
Imports System.Web.HttpServerUtility
Imports System.Math

Imports ZENMEREL.Extensibility
Imports System.Xml.Xsl
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services

Imports System.Text.Encoding
Imports System.Net.Mime.MediaTypeNames
Imports System.Data.OleDb
Imports System.IO.Compression
Imports itextsharp.xmp
Imports System.Data.Common
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Security
Imports System.Xml.XPath

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "Sync Report Category Info"

#Region "Sync Fire INfo"
    Private Sub SyncFireInfoXml(ByVal xmlReport As XmlElement)

        Dim xmlOutFireInfoNode, xmlOutStructureTypeNode As XmlElement

        Dim SyncFireInfoSprocCmd As System.Data.SqlClient.SqlCommand
        Dim ReportId As Guid

        'Get the xml Code Element nodes
        Dim xmlOutReportMainInfoNode As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlOutFireInfoNode = xmlOutReportMainInfoNode.SelectSingleNode("FireInfo")
        SyncFireInfoSprocCmd = New SqlClient.SqlCommand

        'Set SyncFireInfoSprocCmd properties
        SyncFireInfoSprocCmd.CommandText = "dbo.[FireInfoReportUpdate]"
        SyncFireInfoSprocCmd.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SyncFireInfoSprocCmd.Connection = Sqlconnection1

        'Clear Sprocs parameter collection
        SyncFireInfoSprocCmd.Parameters.Clear()

        'Add the Sproc parameters
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionLocation", SqlDbType.VarChar, 200))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionSource", SqlDbType.VarChar, 200))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_StructureType", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireControlled", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireDeptArrived", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeAllClear", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireOutOnArrival", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedPropertyDesc", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonStartedFire", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@IsArsonSuspected", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmNature", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmMethod", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonReported", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@AlarmPoint", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireDeptNotified", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasSecurityDeptNotified", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasMaintenanceNotified", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasAnyoneInjured", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairRequestNeeded", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairSubmitDate", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SmokeSource", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtinguishedBy", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtUsed", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FireExtType", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtCorrectType", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtReplaced", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtLocation", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFirePreventable", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@HowWasFirePreventable", SqlDbType.VarChar, 100))

        '*********************
        'ADSYNC Inserts
        Dim TxmlContactNode As XmlElement
        Dim strxPath As String
        Dim IsNewContactEntity As String
        Dim NewContactID As String
        '*********************

        '--------------------------------------------------------------------------------------
        'Update the paramter value of the SPROC
        'Add Xml nodes to the Sproc paramter collection
        With SyncFireInfoSprocCmd.Parameters

            'fk_User - get and convert to integer the RecorderId attribute from the Xml
            .Item(0).Value = CInt(xmlOutReportMainInfoNode.GetAttribute("RecorderId"))

            'fk_Report - Type Guid
            ReportId = New Guid(xmlOutReportMainInfoNode.GetAttribute("ReportId"))
            .Item(1).Value = ReportId

            'IgnitionLocation
            Dim tempIgnitionLocation As String
            tempIgnitionLocation = xmlOutFireInfoNode.SelectSingleNode("IgnitionLocation").InnerText
            If tempIgnitionLocation IsNot String.Empty Then
                .Item(2).Value = tempIgnitionLocation
            End If

            'IgnitionSource
            Dim tempIgnitionSource As String
            tempIgnitionSource = xmlOutFireInfoNode.SelectSingleNode("IgnitionSource").InnerText
            If tempIgnitionSource IsNot String.Empty Then
                .Item(3).Value = tempIgnitionSource
            End If

            'StructureType - on the xml in the attribute
            Dim tempfk_StructureType As Object
            xmlOutStructureTypeNode = xmlOutFireInfoNode.SelectSingleNode("StructureType")
            tempfk_StructureType = xmlOutStructureTypeNode.GetAttribute("Id")
            If Not (tempfk_StructureType = "-1") And Not (tempfk_StructureType = "") Then
                .Item(4).Value = CInt(tempfk_StructureType)
            End If

            'TimeFireControlled
            Dim TxmlOutTimeFireControlledNode As XmlElement
            Dim TxmlTimeFireControlledDate As String
            Dim TxmlTimeFireControlledTime As String
            Dim tempobject2 As Object
            Dim tempDateTimeFireControlled As DateTime

            TxmlOutTimeFireControlledNode = xmlOutFireInfoNode.SelectSingleNode("TimeFireControlled")
            TxmlTimeFireControlledDate = TxmlOutTimeFireControlledNode.SelectSingleNode("Date").InnerText
            TxmlTimeFireControlledTime = TxmlOutTimeFireControlledNode.SelectSingleNode("Time").InnerText
            TxmlTimeFireControlledTime = CheckTimeFormat(TxmlTimeFireControlledTime)

            If TxmlTimeFireControlledDate IsNot String.Empty And TxmlTimeFireControlledTime IsNot String.Empty Then
                tempobject2 = TxmlTimeFireControlledDate + " " + TxmlTimeFireControlledTime
                tempDateTimeFireControlled = DateTime.Parse(tempobject2)
                .Item(5).Value = tempDateTimeFireControlled
            End If

            'TimeFireDeptArrived
            Dim TxmlOutTimeFireDeptArrivedNode As XmlElement
            Dim TxmlTimeFireDeptArrivedDate As String
            Dim TxmlTimeFireDeptArrivedTime As String
            Dim tempobject3 As Object
            Dim tempDateTimeFireDeptArrived As DateTime

            TxmlOutTimeFireDeptArrivedNode = xmlOutFireInfoNode.SelectSingleNode("TimeFireDeptArrived")
            TxmlTimeFireDeptArrivedDate = TxmlOutTimeFireDeptArrivedNode.SelectSingleNode("Date").InnerText
            TxmlTimeFireDeptArrivedTime = TxmlOutTimeFireDeptArrivedNode.SelectSingleNode("Time").InnerText
            TxmlTimeFireDeptArrivedTime = CheckTimeFormat(TxmlTimeFireDeptArrivedTime)

            If TxmlTimeFireDeptArrivedDate IsNot String.Empty And TxmlTimeFireDeptArrivedTime IsNot String.Empty Then
                tempobject3 = TxmlTimeFireDeptArrivedDate + " " + TxmlTimeFireDeptArrivedTime
                tempDateTimeFireDeptArrived = DateTime.Parse(tempobject3)
                .Item(6).Value = tempDateTimeFireDeptArrived
            End If

            'TimeAllClear
            Dim TxmlTimeAllClear As String
            TxmlTimeAllClear = xmlOutFireInfoNode.SelectSingleNode("AllClear").InnerText
            TxmlTimeAllClear = CheckTimeFormat(TxmlTimeAllClear)
            If TxmlTimeAllClear IsNot String.Empty Then
                .Item(7).Value = DateTime.Parse(TxmlTimeAllClear)
            End If

            'EstDamageAmount - must convert from string text in xml to numeric
            Dim tempEstDamageAmount As String
            tempEstDamageAmount = xmlOutFireInfoNode.SelectSingleNode("EstDamageAmount").InnerText
            If tempEstDamageAmount IsNot String.Empty Then
                .Item(8).Value = CDec(tempEstDamageAmount)
            End If

            'WasFireOutOnArrival - boolean
            Dim tempWasFireOutOnArrival As String
            tempWasFireOutOnArrival = xmlOutFireInfoNode.SelectSingleNode("WasFireOutOnArrival").InnerText
            If tempWasFireOutOnArrival = "True" Then
                .Item(9).Value = True
            Else
                .Item(9).Value = False
            End If

            'DamagedPropertyDesc
            Dim tempDamagedPropertyDesc As String
            tempDamagedPropertyDesc = xmlOutFireInfoNode.SelectSingleNode("DamagedPropertyDesc").InnerText
            If tempDamagedPropertyDesc IsNot String.Empty Then
                .Item(21).Value = tempDamagedPropertyDesc
            End If

            'PersonStartedFire
            Dim TxmlOutPersonStartedFireNode As XmlElement
            Dim tempfk_PersonStartedFire As Object
            TxmlOutPersonStartedFireNode = xmlOutFireInfoNode.SelectSingleNode("PersonStartedFire")
            tempfk_PersonStartedFire = TxmlOutPersonStartedFireNode.GetAttribute("Id")

            If tempfk_PersonStartedFire <> "-1" Then

                '*********************************************
                'ADSYNC
                strxPath = "Contacts/Contact[@entityId ='" + tempfk_PersonStartedFire + "']"
                TxmlContactNode = xmlReport.SelectSingleNode(strxPath)

                If Not TxmlContactNode Is Nothing Then

                    IsNewContactEntity = TxmlContactNode.GetAttribute("IsNewContact")
                    If IsNewContactEntity = "True" Then

                        'Set NewContactId
                        NewContactID = TxmlContactNode.GetAttribute("NewentityId")
                        If Not NewContactID Is Nothing Then
                            tempfk_PersonStartedFire = NewContactID
                        End If

                    End If
                End If
                '*********************************************

                If tempfk_PersonStartedFire <> "" Then
                    .Item(11).Value = CInt(tempfk_PersonStartedFire)
                End If
            End If

            'IsArsonSuspected
            Dim TxmlOutIsArsonSuspectedNode As XmlElement
            TxmlOutIsArsonSuspectedNode = xmlOutFireInfoNode.SelectSingleNode("IsArsonSuspected")
            Dim tempIsArsonSuspected As Object
            tempIsArsonSuspected = TxmlOutIsArsonSuspectedNode.GetAttribute("Id")
            If Not (tempIsArsonSuspected = "-1") And Not (tempIsArsonSuspected = "") Then
                .Item(12).Value = CInt(tempIsArsonSuspected)
            End If

            'AlarmNature
            Dim TxmlOutAlarmNatureNode As XmlElement
            Dim tempfk_AlarmNature As Object
            TxmlOutAlarmNatureNode = xmlOutFireInfoNode.SelectSingleNode("AlarmNature")
            tempfk_AlarmNature = TxmlOutAlarmNatureNode.GetAttribute("Id")
            If Not (tempfk_AlarmNature = "-1") And Not (tempfk_AlarmNature = "") Then
                .Item(13).Value = CInt(tempfk_AlarmNature)
            End If

            'AlarmMethod
            Dim TxmlOutAlarmMethodNode As XmlElement
            Dim tempfk_AlarmMethod As Object
            TxmlOutAlarmMethodNode = xmlOutFireInfoNode.SelectSingleNode("AlarmMethod")
            tempfk_AlarmMethod = TxmlOutAlarmMethodNode.GetAttribute("Id")
            If Not (tempfk_AlarmMethod = "-1") And Not (tempfk_AlarmMethod = "") Then
                .Item(14).Value = CInt(tempfk_AlarmMethod)
            End If

            'PersonReported
            Dim TxmlOutPersonReportedNode As XmlElement
            Dim tempfk_PersonReported As Object
            TxmlOutPersonReportedNode = xmlOutFireInfoNode.SelectSingleNode("PersonReported")
            tempfk_PersonReported = TxmlOutPersonReportedNode.GetAttribute("Id")

            If tempfk_PersonReported <> "-1" Then

                '*********************************************
                'ADSYNC
                strxPath = "Contacts/Contact[@entityId ='" + tempfk_PersonReported + "']"
                TxmlContactNode = xmlReport.SelectSingleNode(strxPath)

                If Not TxmlContactNode Is Nothing Then

                    IsNewContactEntity = TxmlContactNode.GetAttribute("IsNewContact")
                    If IsNewContactEntity = "True" Then

                        'Set NewContactId
                        NewContactID = TxmlContactNode.GetAttribute("NewentityId")
                        If Not NewContactID Is Nothing Then
                            tempfk_PersonReported = NewContactID
                        End If

                    End If
                End If
                '*********************************************

                .Item(15).Value = CInt(tempfk_PersonReported)
            End If

            'AlarmPoint 
            Dim tempAlarmPoint As String
            tempAlarmPoint = xmlOutFireInfoNode.SelectSingleNode("AlarmPoint").InnerText
            If tempAlarmPoint IsNot String.Empty Then
                .Item(16).Value = tempAlarmPoint
            End If

            'WasFireDeptNotified - boolean
            Dim tempWasFireDeptNotified As String
            tempWasFireDeptNotified = xmlOutFireInfoNode.SelectSingleNode("WasFireDeptNotified").InnerText
            If tempWasFireDeptNotified = "True" Then
                .Item(17).Value = True
            Else
                .Item(17).Value = False
            End If

            'WasSecurityDeptNotified - boolean
            Dim tempWasSecurityDeptNotified As String
            tempWasSecurityDeptNotified = xmlOutFireInfoNode.SelectSingleNode("WasSecurityDeptNotified").InnerText
            If tempWasSecurityDeptNotified = "True" Then
                .Item(18).Value = True
            Else
                .Item(18).Value = False
            End If

            'WasMaintenanceNotified - boolean
            Dim tempWasMaintenanceNotified As String
            tempWasMaintenanceNotified = xmlOutFireInfoNode.SelectSingleNode("WasMaintenanceNotified").InnerText
            If tempWasMaintenanceNotified = "True" Then
                .Item(19).Value = True
            Else
                .Item(19).Value = False
            End If

            'WasAnyoneInjured
            Dim TxmlOutWasAnyoneInjuredNode As XmlElement
            Dim tempWasAnyoneInjured As Object
            TxmlOutWasAnyoneInjuredNode = xmlOutFireInfoNode.SelectSingleNode("WasAnyoneInjured")
            tempWasAnyoneInjured = TxmlOutWasAnyoneInjuredNode.GetAttribute("Id")
            If Not (tempWasAnyoneInjured = "-1") And Not (tempWasAnyoneInjured = "") Then
                .Item(20).Value = CInt(tempWasAnyoneInjured)
            End If

            'DamagedItems 
            Dim tempDamagedItems As String
            tempDamagedItems = xmlOutFireInfoNode.SelectSingleNode("DamagedItems").InnerText
            If tempDamagedItems IsNot String.Empty Then
                .Item(10).Value = tempDamagedItems
            End If

            'ItemRepairRequestNeeded  - ItemRepairRequestNeeded
            Dim tempItemRepairRequestNeeded As String
            tempItemRepairRequestNeeded = xmlOutFireInfoNode.SelectSingleNode("ItemRepairRequestNeeded").InnerText
            If tempItemRepairRequestNeeded = "True" Then
                .Item(22).Value = True
            Else
                .Item(22).Value = False
            End If

            'SubmitDate
            Dim TxmlOutSubmitDateNode As XmlElement
            Dim TxmlSubmitDate As String
            Dim TxmlSubmitTime As String
            Dim tempobject1 As Object
            Dim tempRepairSubmitDate As DateTime

            TxmlOutSubmitDateNode = xmlOutFireInfoNode.SelectSingleNode("SubmitDate")
            TxmlSubmitDate = TxmlOutSubmitDateNode.SelectSingleNode("Date").InnerText
            TxmlSubmitTime = TxmlOutSubmitDateNode.SelectSingleNode("Time").InnerText
            TxmlSubmitTime = CheckTimeFormat(TxmlSubmitTime)

            If TxmlSubmitDate IsNot String.Empty And TxmlSubmitTime IsNot String.Empty Then
                tempobject1 = TxmlSubmitDate + " " + TxmlSubmitTime
                tempRepairSubmitDate = DateTime.Parse(tempobject1)
                .Item(23).Value = tempRepairSubmitDate
            End If

            'SmokeSource  - SmokeSource
            Dim tempSmokeSource As String
            tempSmokeSource = xmlOutFireInfoNode.SelectSingleNode("SmokeSource").InnerText
            If tempSmokeSource IsNot String.Empty Then
                .Item(24).Value = tempSmokeSource
            End If

            'FireExtinguishedBy
            Dim tempFireExtinguishedBy As String
            tempFireExtinguishedBy = xmlOutFireInfoNode.SelectSingleNode("FireExtinguishedBy").InnerText
            If tempFireExtinguishedBy IsNot String.Empty Then
                .Item(25).Value = tempFireExtinguishedBy
            End If

            'WasFireExtUsed - boolean
            Dim tempWasFireExtUsed As String
            tempWasFireExtUsed = xmlOutFireInfoNode.SelectSingleNode("WasFireExtUsed").InnerText
            If tempWasFireExtUsed = "True" Then
                .Item(26).Value = True
            Else
                .Item(26).Value = False
            End If

            'FireExtType
            Dim TxmlOutFireExtDeviceNode As XmlElement
            Dim tempfk_FireExtType As Object
            TxmlOutFireExtDeviceNode = xmlOutFireInfoNode.SelectSingleNode("FireExtType")
            tempfk_FireExtType = TxmlOutFireExtDeviceNode.GetAttribute("Id")
            If Not (tempfk_FireExtType = "-1") And Not (tempfk_FireExtType = "") Then
                .Item(27).Value = CInt(tempfk_FireExtType)
            End If

            'WasFireExtCorrectType
            Dim TxmlOutWasFireExtCorrectTypeNode As XmlElement
            Dim tempWasFireExtCorrectType As Object
            TxmlOutWasFireExtCorrectTypeNode = xmlOutFireInfoNode.SelectSingleNode("WasFireExtCorrectType")
            tempWasFireExtCorrectType = TxmlOutWasFireExtCorrectTypeNode.GetAttribute("Id")
            If Not (tempWasFireExtCorrectType = "-1") And Not (tempWasFireExtCorrectType = "") Then
                .Item(28).Value = CInt(tempWasFireExtCorrectType)
            End If

            'WasFireExtReplaced
            Dim TxmlOutWasFireExtReplacedNode As XmlElement
            Dim tempWasFireExtReplaced As Object
            TxmlOutWasFireExtReplacedNode = xmlOutFireInfoNode.SelectSingleNode("WasFireExtReplaced")
            tempWasFireExtReplaced = TxmlOutWasFireExtReplacedNode.GetAttribute("Id")
            If Not (tempWasFireExtReplaced = "-1") And Not (tempWasFireExtReplaced = "") Then
                .Item(29).Value = CInt(tempWasFireExtReplaced)
            End If

            'FireExtLocation  - FireExtLocation
            Dim tempFireExtLocation As String
            tempFireExtLocation = xmlOutFireInfoNode.SelectSingleNode("FireExtLocation").InnerText
            If tempFireExtLocation IsNot String.Empty Then
                .Item(30).Value = tempFireExtLocation
            End If

            'WasFirePreventable - boolean
            Dim tempWasFirePreventable As String
            tempWasFirePreventable = xmlOutFireInfoNode.SelectSingleNode("WasFirePreventable").InnerText
            If tempWasFirePreventable = "True" Then
                .Item(31).Value = True
            Else
                .Item(31).Value = False
            End If

            'HowWasFirePreventable - HowFirePreventable
            Dim tempHowFirePreventable As String
            tempHowFirePreventable = xmlOutFireInfoNode.SelectSingleNode("HowWasFirePreventable").InnerText
            If tempHowFirePreventable IsNot String.Empty Then
                .Item(32).Value = tempHowFirePreventable
            End If

        End With


        'Execute SyncFireInfoSprocCmd
        Try
            Sqlconnection1.Open()
            SyncFireInfoSprocCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub
#End Region

#Region "Sync Injury Info"
    Private Sub SyncInjuryInfoXml(ByVal xmlReport As XmlElement)

        Dim xmlOutInjuryInfoNode, xmlOutSurfaceTypeNode, xmlOutLightingNode, xmlOutWeatherNode, xmlOutFirstAidOfficerNode, xmlOutSceneOfficerNode, xmlOutWasOffenderInvolvedNode, xmlOutOffenderNode As XmlElement

        Dim SyncInjuryInfoSprocCmd As System.Data.SqlClient.SqlCommand
        Dim ReportId As Guid

        'Get the xml Code Element nodes
        Dim xmlOutReportMainInfoNode As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlOutInjuryInfoNode = xmlOutReportMainInfoNode.SelectSingleNode("InjuryInfo")
        SyncInjuryInfoSprocCmd = New SqlClient.SqlCommand

        'Set SyncInjuryInfoSprocCmd properties
        SyncInjuryInfoSprocCmd.CommandText = "dbo.[InjuryInfoReportUpdate]"
        SyncInjuryInfoSprocCmd.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SyncInjuryInfoSprocCmd.Connection = Sqlconnection1

        'Clear Sprocs parameter collection
        SyncInjuryInfoSprocCmd.Parameters.Clear()

        'Add the Sproc parameters
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SurfaceType", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceCondition", SqlDbType.VarChar, 250))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ForeignMaterial", SqlDbType.VarChar, 250))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Lighting", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Weather", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@Temperature", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ContributingFactors", SqlDbType.Text))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FirstAidOfficer", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SceneOfficer", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasWellLit", SqlDbType.Bit))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasOffenderInvolved", SqlDbType.Bit))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Offender", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceDamage", SqlDbType.VarChar, 250))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@LocationOfInjury", SqlDbType.VarChar, 100))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WellLitExplanation", SqlDbType.VarChar, 100))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@FirstAidGiven", SqlDbType.Text))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SceneNotExaminedExplain", SqlDbType.VarChar, 250))

        '*********************
        'ADSYNC Inserts
        Dim TxmlContactNode As XmlElement
        Dim strxPath As String
        Dim IsNewContactEntity As String
        Dim NewContactID As String
        '*********************

        '--------------------------------------------------------------------------------------
        'Update the paramter value of the SPROC
        'Add Xml nodes to the Sproc paramter collection
        With SyncInjuryInfoSprocCmd.Parameters

            'fk_User - get and convert to integer the RecorderId attribute from the Xml
            .Item(0).Value = CInt(xmlOutReportMainInfoNode.GetAttribute("RecorderId"))

            'fk_Report - Type Guid
            ReportId = New Guid(xmlOutReportMainInfoNode.GetAttribute("ReportId"))
            .Item(1).Value = ReportId

            'SurfaceType - on the xml in the attribute
            Dim tempfk_SurfaceType As String
            xmlOutSurfaceTypeNode = xmlOutInjuryInfoNode.SelectSingleNode("SurfaceType")
            tempfk_SurfaceType = xmlOutSurfaceTypeNode.GetAttribute("Id")
            If Not (tempfk_SurfaceType = "-1") And Not (tempfk_SurfaceType = "") Then
                .Item(2).Value = CInt(tempfk_SurfaceType)
            End If

            'SurfaceCondition - attribute in the sproc
            Dim tempSurfaceCondition As String
            tempSurfaceCondition = xmlOutInjuryInfoNode.SelectSingleNode("SurfaceCondition").InnerText
            If tempSurfaceCondition IsNot String.Empty Then
                .Item(3).Value = tempSurfaceCondition
            End If

            'ForeignMaterial
            Dim tempfk_ForeignMaterial As String
            tempfk_ForeignMaterial = xmlOutInjuryInfoNode.SelectSingleNode("ForeignMaterial").InnerText
            If tempfk_ForeignMaterial IsNot String.Empty Then
                .Item(4).Value = tempfk_ForeignMaterial
            End If

            'Lighting
            Dim tempfk_Lighting As String
            xmlOutLightingNode = xmlOutInjuryInfoNode.SelectSingleNode("Lighting")
            tempfk_Lighting = xmlOutLightingNode.GetAttribute("Id")
            If Not (tempfk_Lighting = "-1") And Not (tempfk_Lighting = "") Then
                .Item(5).Value = CInt(tempfk_Lighting)
            End If

            'Weather
            Dim tempfk_Weather As String
            xmlOutWeatherNode = xmlOutInjuryInfoNode.SelectSingleNode("Weather")
            tempfk_Weather = xmlOutWeatherNode.GetAttribute("Id")
            If Not (tempfk_Weather = "-1") And Not (tempfk_Weather = "") Then
                .Item(6).Value = CInt(tempfk_Weather)
            End If

            'Temperature
            Dim tempTemperature As String
            tempTemperature = xmlOutInjuryInfoNode.SelectSingleNode("Temperature").InnerText
            If tempTemperature IsNot String.Empty Then
                .Item(7).Value = tempTemperature
            End If

            'ContributingFactors
            Dim tempContributingFactors As String
            tempContributingFactors = xmlOutInjuryInfoNode.SelectSingleNode("ContributingFactors").InnerText
            If tempContributingFactors IsNot String.Empty Then
                .Item(8).Value = tempContributingFactors
            End If

            'FirstAidOfficer
            Dim tempFirstAidOfficer As String
            xmlOutFirstAidOfficerNode = xmlOutInjuryInfoNode.SelectSingleNode("FirstAidOfficer")
            tempFirstAidOfficer = xmlOutFirstAidOfficerNode.GetAttribute("Id")
            If Not (tempFirstAidOfficer = "-1") And Not (tempFirstAidOfficer = "") Then
                .Item(9).Value = CInt(tempFirstAidOfficer)
            End If

            'SceneOfficer
            Dim tempSceneOfficer As String
            xmlOutSceneOfficerNode = xmlOutInjuryInfoNode.SelectSingleNode("SceneOfficer")
            tempSceneOfficer = xmlOutSceneOfficerNode.GetAttribute("Id")
            If Not (tempSceneOfficer = "-1") And Not (tempSceneOfficer = "") Then
                .Item(10).Value = CInt(tempSceneOfficer)
            End If

            'WasWellLit
            Dim tempWasWellLit As String
            tempWasWellLit = xmlOutInjuryInfoNode.SelectSingleNode("WasWellLit").InnerText
            If tempWasWellLit = "True" Then
                .Item(11).Value = True
            Else
                .Item(11).Value = False
            End If

            'WasOffenderInvolved
            Dim tempWasOffenderInvolved As String
            xmlOutWasOffenderInvolvedNode = xmlOutInjuryInfoNode.SelectSingleNode("WasOffenderInvolved")
            tempWasOffenderInvolved = xmlOutWasOffenderInvolvedNode.GetAttribute("Id")
            If Not (tempWasOffenderInvolved = "-1") And Not (tempWasOffenderInvolved = "") Then
                .Item(12).Value = CInt(tempWasOffenderInvolved)
            End If

            'Offender 
            Dim tempfk_Offender As String
            xmlOutOffenderNode = xmlOutInjuryInfoNode.SelectSingleNode("Offender")
            tempfk_Offender = xmlOutOffenderNode.GetAttribute("Id")

            If tempfk_Offender <> "-1" Then

                '*********************************************
                'ADSYNC
                strxPath = "Contacts/Contact[@entityId ='" & tempfk_Offender & "']"
                TxmlContactNode = xmlReport.SelectSingleNode(strxPath)

                If Not TxmlContactNode Is Nothing Then

                    IsNewContactEntity = TxmlContactNode.GetAttribute("IsNewContact")
                    If IsNewContactEntity = "True" Then

                        'Set NewContactId
                        NewContactID = TxmlContactNode.GetAttribute("NewentityId")
                        If Not NewContactID Is Nothing Then
                            tempfk_Offender = NewContactID
                        End If

                    End If
                End If
                '*********************************************

                .Item(13).Value = CInt(tempfk_Offender)
            End If

            'SurfaceDamage 
            Dim tempSurfaceDamage As String
            tempSurfaceDamage = xmlOutInjuryInfoNode.SelectSingleNode("SurfaceDamage").InnerText
            If tempSurfaceDamage IsNot String.Empty Then
                .Item(14).Value = tempSurfaceDamage
            End If

            'LocationOfInjury 
            Dim tempLocationOfInjury As String
            tempLocationOfInjury = xmlOutInjuryInfoNode.SelectSingleNode("LocationOfInjury").InnerText
            If tempLocationOfInjury IsNot String.Empty Then
                .Item(15).Value = tempLocationOfInjury
            End If

            'WellLitExplanation  
            Dim tempWellLitExplanation As String
            tempWellLitExplanation = xmlOutInjuryInfoNode.SelectSingleNode("WellLitExplanation").InnerText
            If tempWellLitExplanation IsNot String.Empty Then
                .Item(16).Value = tempWellLitExplanation
            End If

            'FirstAidGiven  - FirstAidGiven
            Dim tempFirstAidGiven As String
            tempFirstAidGiven = xmlOutInjuryInfoNode.SelectSingleNode("FirstAidGiven").InnerText
            If tempFirstAidGiven IsNot String.Empty Then
                .Item(17).Value = tempFirstAidGiven
            End If

            'SceneNotExaminedExplain - SceneNotExaminedExplain
            Dim tempSceneNotExaminedExplanation As String
            tempSceneNotExaminedExplanation = xmlOutInjuryInfoNode.SelectSingleNode("SceneNotExaminedExplain").InnerText
            If tempSceneNotExaminedExplanation IsNot String.Empty Then
                .Item(18).Value = tempSceneNotExaminedExplanation
            End If

        End With

        'Execute SyncInjuryInfoSprocCmd
        Try
            Sqlconnection1.Open()
            SyncInjuryInfoSprocCmd.ExecuteNonQuery()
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
