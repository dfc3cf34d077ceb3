Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Xml
Imports log4net

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "Update Report Info"

#Region "Injury Info"
    Private Sub SyncInjuryXml(ByVal xmlInjuryInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
#Region "Instential variables"
        Dim sqlCmd = New SqlCommand
        Dim sSuspectIsNew As String
        '========Victim Injuries Xml Node Variables ======================
        Dim sGlasses As String
        Dim sPackages As String
        Dim sNoOfPackages As String
        Dim sShoeType As String
        Dim sHeelType As String
        Dim sInjuryType As String
        Dim sWasFamilyFriendNotified As String
        Dim sSlurredSpeech As String
        Dim sStaggeredGait As String
        Dim sOdor As String
        Dim sEye As String
        Dim sPhysicalDevice As String
        Dim sWasOffered As String
        Dim sWasReferred As String
        Dim sRefusReason As String
        Dim sContact As String
        Dim sHeelHeight As String
        Dim sTransported As String
        Dim sTransportedto As String
        Dim sTransportTime As String
        Dim sTransportedAgency As String
        Dim sUnitNum As String
        Dim sSpouseName As String
        Dim sDescription As String
        Dim sRefused As String
        Dim sStatus As String
#End Region
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.CommandText = "dbo.[EntityInjuryUpdate]"
        sqlCmd.Parameters.Clear()
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = Sqlconnection1

        '========== Add Common Input Parameters ==============
        '====================================================
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@IsWearingGlasses", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@IsCarryingPackages", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@NumberOfPackages", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@ShoeType", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlParameter("@HeelType", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryType", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@WasFamilyFriendNotified", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasSlurredSpeech", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasStaggeredGait", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasOdorOfAlcohol", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasBloodshotEyes", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_PhysicalDevice", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@WasMedicalOffered", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@WasPhysicianReferred", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@NoReferralReason", SqlDbType.VarChar, 250))
        sqlCmd.Parameters.Add(New SqlParameter("@IsWearingContacts", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HeelHeight", SqlDbType.VarChar, 10))
        sqlCmd.Parameters.Add(New SqlParameter("@WasTakenToHospital", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Hospital", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@TransportTime", SqlDbType.DateTime, 8))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_TransportingAgency", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@TransportingUnitNumber", SqlDbType.VarChar, 30))
        sqlCmd.Parameters.Add(New SqlParameter("@SpouseOrCompanionName", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlParameter("@InjuryDescription", SqlDbType.VarChar, 200))
        sqlCmd.Parameters.Add(New SqlParameter("@WasMedicalRefused", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryStatus", SqlDbType.Int, 4))

        sqlCmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        sSuspectIsNew = xmlContact.GetAttribute("IsNewContact")
        If sSuspectIsNew = "False" Then
            sqlCmd.Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
        Else
            sqlCmd.Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
        End If

        '============== Parse Victim Information =================
        '=========================================================
        Dim iWearingGlasses As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingGlasses")
        sGlasses = iWearingGlasses.GetAttribute("Id")
        If Not sGlasses = "-1" Then
            sqlCmd.Parameters(2).Value = CInt(sGlasses)
        End If

        Dim iCarryingPackages As XmlElement = xmlInjuryInfo.SelectSingleNode("CarryingPackages")
        sPackages = iCarryingPackages.GetAttribute("Id")
        If Not sPackages = "-1" Then
            sqlCmd.Parameters(3).Value = CInt(sPackages)
        End If

        sNoOfPackages = xmlInjuryInfo.SelectSingleNode("NoOfPackages").InnerText
        If Not sNoOfPackages Is String.Empty Then
            sqlCmd.Parameters(4).Value = sNoOfPackages
        End If

        sShoeType = xmlInjuryInfo.SelectSingleNode("ShoeType").InnerText
        If Not sShoeType Is String.Empty Then
            sqlCmd.Parameters(5).Value = sShoeType
        End If
        sHeelType = xmlInjuryInfo.SelectSingleNode("HeelType").InnerText
        If Not sHeelType Is String.Empty Then
            sqlCmd.Parameters(6).Value = sHeelType
        End If
        Dim iInjuryType As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryType")
        sInjuryType = iInjuryType.GetAttribute("Id")
        If Not sInjuryType = "-1" Then
            sqlCmd.Parameters(7).Value = CInt(sInjuryType)
        End If
        Dim iWasFamilyFriendNotified As XmlElement = xmlInjuryInfo.SelectSingleNode("WasFamilyFriendNotified")
        sWasFamilyFriendNotified = iWasFamilyFriendNotified.GetAttribute("Id")
        If Not sWasFamilyFriendNotified = "-1" Then
            sqlCmd.Parameters(8).Value = CInt(sWasFamilyFriendNotified)
        End If
        sSlurredSpeech = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/SlurredSpeech").InnerText
        If sSlurredSpeech = "True" Then
            sqlCmd.Parameters(9).Value = True
        Else
            sqlCmd.Parameters(9).Value = False
        End If
        sStaggeredGait = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/StaggeredGait").InnerText
        If sStaggeredGait = "True" Then
            sqlCmd.Parameters(10).Value = True
        Else
            sqlCmd.Parameters(10).Value = False
        End If

        sOdor = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/OdorOfAlcohol").InnerText
        If sOdor = "True" Then
            sqlCmd.Parameters(11).Value = True
        Else
            sqlCmd.Parameters(11).Value = False
        End If

        sEye = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/BloodShotEyes").InnerText
        If sEye = "True" Then
            sqlCmd.Parameters(12).Value = True
        Else
            sqlCmd.Parameters(12).Value = False
        End If

        Dim iPhysicalDevice As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicalDevice")
        sPhysicalDevice = iPhysicalDevice.GetAttribute("Id")
        If Not sPhysicalDevice = "-1" Then
            sqlCmd.Parameters(13).Value = CInt(sPhysicalDevice)
        End If
        Dim iWasOffered As XmlElement = xmlInjuryInfo.SelectSingleNode("WasTreatmentOffered")
        sContact = iWasOffered.GetAttribute("Id")
        If Not sContact = "-1" Then
            sqlCmd.Parameters("@WasMedicalOffered").Value = CInt(sContact)
        End If
        Dim iWasReferred As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicianReferred")
        sWasReferred = iWasReferred.GetAttribute("Id")
        If Not sWasReferred = "-1" Then
            sqlCmd.Parameters("@WasPhysicianReferred").Value = CInt(sWasReferred)
        End If
        sRefusReason = xmlInjuryInfo.SelectSingleNode("ReferredReason").InnerText
        If Not sRefusReason Is String.Empty Then
            sqlCmd.Parameters("@NoReferralReason").Value = sRefusReason
        End If
        Dim iWearingContacts As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingContacts")
        sWasOffered = iWearingContacts.GetAttribute("Id")
        If Not sWasOffered = "-1" Then
            sqlCmd.Parameters("@IsWearingContacts").Value = CInt(sWasOffered)
        End If
        sHeelHeight = xmlInjuryInfo.SelectSingleNode("HeelHeight").InnerText
        If Not sHeelHeight Is String.Empty Then
            sqlCmd.Parameters("@HeelHeight").Value = sHeelHeight
        End If
        Dim iTakenToHospital As XmlElement = xmlInjuryInfo.SelectSingleNode("TakenToHospital")
        sTransported = iTakenToHospital.GetAttribute("Id")
        If Not sTransported = "-1" Then
            sqlCmd.Parameters("@WasTakenToHospital").Value = CInt(sTransported)
        End If
        Dim iWhatHospital As XmlElement = xmlInjuryInfo.SelectSingleNode("WhatHospital")
        sTransportedto = iWhatHospital.GetAttribute("Id")
        If Not sTransportedto = "-1" Then
            sqlCmd.Parameters("@fk_Hospital").Value = CInt(sTransportedto)
        End If
        sTransportTime = xmlInjuryInfo.SelectSingleNode("TimeOfTransport").InnerText
        sTransportTime = CheckTimeFormat(sTransportTime)
        If Not sTransportTime Is String.Empty Then
            Dim oAdmitTime As Object = DateTime.Parse(sTransportTime)
            sqlCmd.Parameters("@TransportTime").Value = oAdmitTime
        End If
        Dim iTransportedAgency As XmlElement = xmlInjuryInfo.SelectSingleNode("TransportingAgency")
        sTransportedAgency = iTransportedAgency.GetAttribute("Id")
        If Not sTransportedAgency = "-1" Then
            sqlCmd.Parameters("@fk_TransportingAgency").Value = CInt(sTransportedAgency)
        End If
        sUnitNum = xmlInjuryInfo.SelectSingleNode("UnitNo").InnerText
        If Not sUnitNum Is String.Empty Then
            sqlCmd.Parameters("@TransportingUnitNumber").Value = sUnitNum
        End If
        sSpouseName = xmlInjuryInfo.SelectSingleNode("NameOfSpouseOrCompanion").InnerText
        If Not sSpouseName Is String.Empty Then
            sqlCmd.Parameters("@SpouseOrCompanionName").Value = sSpouseName
        End If
        sDescription = xmlInjuryInfo.SelectSingleNode("Description").InnerText
        If Not sDescription Is String.Empty Then
            sqlCmd.Parameters("@InjuryDescription").Value = sDescription
        End If
        Dim iRefused As XmlElement = xmlInjuryInfo.SelectSingleNode("Refused")
        sRefused = iRefused.GetAttribute("Id")
        If Not sRefused = "-1" Then
            sqlCmd.Parameters("@WasMedicalRefused").Value = CInt(sRefused)
        End If
        Dim iStatus As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryStatus")
        sStatus = iStatus.GetAttribute("Id")
        If Not sStatus = "-1" Then
            sqlCmd.Parameters("@fk_InjuryStatus").Value = CInt(sStatus)
        End If
        '=================== Execute Sqlcommand =================
        '========================================================

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
        '=====================================================================================================================================================================
    End Sub

#End Region

#Region "Trespass Info"
    Private Sub SyncTressPasserXml(ByVal xmlTressPasserInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
#Region "Instential variables"
        Dim sqlCmd = New SqlCommand
        '========Trespass Xml Node Variables ======================
        Dim sExpirationDate As String
        Dim sBarredFrom As String
        Dim sPoliceRefNum As String
        Dim sPrimaryPoliceOfficer As String
        Dim sReasonForBarring As String
        Dim sAdditionalComments As String
#End Region
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityTrespassUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            '========== Add Common Input Parameters ==============
            '====================================================
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@BarredFrom", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PoliceRefNum", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PoliceOfficer", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Reason", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim entityIsNew As String
            entityIsNew = xmlContact.GetAttribute("IsNewContact")
            If entityIsNew = "False" Then
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With
        '============== Parse Trespass Information =================
        '=========================================================
        ' Change Expire date
        sExpirationDate = xmlTressPasserInfo.SelectSingleNode("ExpireDate").InnerText
        If Not sExpirationDate Is String.Empty Then
            Dim dateExpire As Object = DateTime.Parse(sExpirationDate)
            sqlCmd.Parameters(2).Value = dateExpire
        End If

        sqlCmd.Parameters(8).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        sBarredFrom = xmlTressPasserInfo.SelectSingleNode("BarredFrom").InnerText
        If Not sBarredFrom Is String.Empty Then
            sqlCmd.Parameters(3).Value = sBarredFrom
        End If
        sPoliceRefNum = xmlTressPasserInfo.SelectSingleNode("PoliceReferencedNo").InnerText
        If Not sPoliceRefNum Is String.Empty Then
            sqlCmd.Parameters(4).Value = sPoliceRefNum
        End If
        sPrimaryPoliceOfficer = xmlTressPasserInfo.SelectSingleNode("PrimaryPoliceOfficer").InnerText
        If Not sPrimaryPoliceOfficer Is String.Empty Then
            sqlCmd.Parameters(5).Value = sPrimaryPoliceOfficer
        End If
        Dim iReasonForBarring As XmlElement = xmlTressPasserInfo.SelectSingleNode("ReasonForBarring")
        sReasonForBarring = iReasonForBarring.GetAttribute("Id")
        If Not sReasonForBarring = "-1" Then
            sqlCmd.Parameters(6).Value = CInt(sReasonForBarring)
        End If
        sAdditionalComments = xmlTressPasserInfo.SelectSingleNode("AdditionalComments").InnerText
        If Not sAdditionalComments Is String.Empty Then
            sqlCmd.Parameters(7).Value = sAdditionalComments
        End If
        '=================== Execute Sqlcommand =================
        '========================================================

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        '=====================================================================================================================================================================
    End Sub

#End Region

#Region "Restraint Info"
    Private Sub SyncRestrainingXml(ByVal xmlRestrainingInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
#Region "Instential variables"
        Dim sqlCmd = New SqlCommand
        '========Restraining Order Xml Node Variables ======================
        Dim sRestrainingConditions As String
        Dim sExpirationDate As String
        Dim sRestrainingOrderNo As String
        Dim sIssuingCourt As String
        Dim sRestrainingOrderIssued As String
        Dim sVictimNewOrReturning As String
#End Region
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityRestrainUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            '========== Add Common Input Parameters ==============
            '====================================================
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@HasRestrainingOrder", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IssuingCourt", SqlDbType.VarChar, 30))
            .Parameters.Add(New SqlParameter("@OrderNumber", SqlDbType.VarChar, 30))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@fk_Victim", SqlDbType.Int, 4))

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim entityIsNew As String
            entityIsNew = xmlContact.GetAttribute("IsNewContact")
            If entityIsNew = "False" Then
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With
        '============== Parse Restraining Order Information =================
        '=========================================================
        Dim iRestrainingOrderIssued As XmlElement = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderIssued")
        sRestrainingOrderIssued = iRestrainingOrderIssued.GetAttribute("Id")
        If Not sRestrainingOrderIssued = "-1" Then
            sqlCmd.Parameters(2).Value = CInt(sRestrainingOrderIssued)
        End If

        sIssuingCourt = xmlRestrainingInfo.SelectSingleNode("IssuingCourt").InnerText
        If Not sIssuingCourt Is String.Empty Then
            sqlCmd.Parameters(3).Value = sIssuingCourt
        End If
        '   restoring order num change

        sRestrainingOrderNo = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderNo").InnerText
        If Not sRestrainingOrderNo Is String.Empty Then
            sqlCmd.Parameters(4).Value = sRestrainingOrderNo
        End If


        ' expiration date change
        sExpirationDate = xmlRestrainingInfo.SelectSingleNode("DateRestrainingExpire").InnerText
        If Not sExpirationDate Is String.Empty Then
            Dim dateExpire As Object = DateTime.Parse(sExpirationDate)
            sqlCmd.Parameters(5).Value = dateExpire

        End If


        sRestrainingConditions = xmlRestrainingInfo.SelectSingleNode("ConditionsOfRestainingOrder").InnerText
        If Not sRestrainingConditions Is String.Empty Then
            sqlCmd.Parameters(6).Value = sRestrainingConditions
        End If
        Dim Victim As XmlElement = xmlRestrainingInfo.SelectSingleNode("Victim")
        sVictimNewOrReturning = Victim.GetAttribute("Id")
        If Not sVictimNewOrReturning = "-1" Then
            sqlCmd.Parameters(7).Value = CInt(sVictimNewOrReturning)
        End If

        '=================== Execute Sqlcommand =================
        '========================================================

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        '=====================================================================================================================================================================
    End Sub

#End Region

#End Region

#Region "Update Suspect Info"

#Region "Phone Info"
    Private Sub SyncEntityPhoneXml(ByVal xmlPhones As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim i, countPhones As Integer
        Dim xmlPhone As XmlElement
        Dim phoneNodes As XmlNodeList = xmlPhones.SelectNodes("Phone")
        countPhones = phoneNodes.Count
        For i = 0 To countPhones - 1
            Dim isDeleted, isUpdatedDB As String
            xmlPhone = phoneNodes.Item(i)
            isUpdatedDB = xmlPhone.GetAttribute("IsUpdatedDB")
            isDeleted = xmlPhone.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then
                Me.InsertPhoneXml(xmlPhone, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then
                Me.DeleteEntityPhone(xmlPhone, xmlReportMainInfo)
            End If
        Next
    End Sub
    Private Sub SyncEntityAddressXml(ByVal xmlAddresses As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim i, countAddresses As Integer
        Dim xmlAddress As XmlElement
        Dim addressesNodes As XmlNodeList = xmlAddresses.SelectNodes("Address")
        countAddresses = addressesNodes.Count
        For i = 0 To countAddresses - 1
            Dim isDeleted, isUpdatedDB As String
            xmlAddress = addressesNodes.Item(i)
            isUpdatedDB = xmlAddress.GetAttribute("IsUpdatedDB")
            isDeleted = xmlAddress.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then
                Me.InsertAddressXml(xmlAddress, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then
                Me.DeleteAddressXml(xmlAddress, xmlReportMainInfo)
            End If
        Next
    End Sub

    Private Sub InsertPhoneXml(ByVal xmlPhone As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCmd = New SqlCommand
        Dim phoneId As String
        Dim phoneNumber, phoneExtension, telephonyType As String

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityPhoneInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1

            '========== Add Common Input Parameters for Stored procedure =============
            '========================================================================
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_PhoneType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@PhoneNumber", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@Extension", SqlDbType.VarChar, 10))

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim entityIsNew As String
            entityIsNew = xmlContact.GetAttribute("IsNewContact")
            If entityIsNew = "False" Then
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With

        Dim iTelephonyType As XmlElement = xmlPhone.SelectSingleNode("Type")
        telephonyType = iTelephonyType.GetAttribute("Id")
        If Not telephonyType = "-1" Then
            sqlCmd.Parameters(2).Value = CInt(telephonyType)
        End If
        phoneNumber = xmlPhone.SelectSingleNode("Number").InnerText
        If Not phoneNumber Is String.Empty Then
            sqlCmd.Parameters(3).Value = phoneNumber
        End If
        phoneExtension = xmlPhone.SelectSingleNode("Extension").InnerText
        If Not phoneExtension Is String.Empty Then
            sqlCmd.Parameters(4).Value = phoneExtension
        End If

        Try
            Sqlconnection1.Open()
            phoneId = sqlCmd.ExecuteScalar.ToString
            xmlPhone.SetAttribute("Id", phoneId)
            xmlPhone.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub


    Private Sub DeleteEntityPhone(ByVal xmlPhone As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCmd As New SqlCommand
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityPhoneDelete]"
            .CommandType = CommandType.StoredProcedure
            Sqlconnection1.ConnectionString = Application("SQLConnectionString")
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_EntityPhone", SqlDbType.Int, 4))
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = CInt(xmlPhone.GetAttribute("Id"))
        End With

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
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
