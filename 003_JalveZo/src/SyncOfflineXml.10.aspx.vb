Imports System.Xml
Imports System.Data.SqlClient

Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

#Region "Force Xml"

    Private Sub InsertOfficerForce(ByVal xmlForce As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim SQLcmd As New SqlCommand
        Dim pk_EntityOffenderForceUsedByOfficer As String

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        SQLcmd.CommandText = "dbo.[EntityOfficerForceInsert]"
        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Connection = Sqlconnection1
        SQLcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SQLcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SQLcmd.Parameters.Add(New SqlParameter("@fk_Force", SqlDbType.Int, 4))

        'Bind properties to paramaters
        SQLcmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Select Case xmlContact.GetAttribute("IsNewContact")
            Case "False"
                SQLcmd.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Case Else
                SQLcmd.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End Select

        SQLcmd.Parameters(2).Value = CType(xmlForce.GetAttribute("fk_Force"), Integer)


        Try
            'execute query
            Sqlconnection1.Open()
            pk_EntityOffenderForceUsedByOfficer = SQLcmd.ExecuteScalar().ToString()
            Sqlconnection1.Close()
            xmlForce.SetAttribute("Id", pk_EntityOffenderForceUsedByOfficer)

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub DeleteOfficerForce(ByVal xmlForce As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim SqlCmd As New SqlCommand

        SqlCmd.CommandText = "dbo.[EntityOfficerForceDelete]"
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@pk_EntityOffenderForceUsedByOfficer", SqlDbType.Int, 4))

        SqlCmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        SqlCmd.Parameters(1).Value = CType(xmlForce.GetAttribute("Id"), Integer)

        Try
            'execute query
            Sqlconnection1.Open()
            SqlCmd.ExecuteNonQuery()

            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Injury Xml"


    Private Sub SyncInjuryXml(ByVal xmlInjuryInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SqlCmd.CommandText = "dbo.[EntityInjuryUpdate]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@IsWearingGlasses", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@IsCarryingPackages", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@NumberOfPackages", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@ShoeType", SqlDbType.VarChar, 50)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HeelType", SqlDbType.VarChar, 50)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryType", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasFamilyFriendNotified", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasSlurredSpeech", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasStaggeredGait", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasOdorOfAlcohol", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasBloodshotEyes", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_PhysicalDevice", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasMedicalOffered", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasPhysicianReferred", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@NoReferralReason", SqlDbType.VarChar, 250)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@IsWearingContacts", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HeelHeight", SqlDbType.VarChar, 10)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasTakenToHospital", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Hospital", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@TransportTime", SqlDbType.DateTime, 8))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_TransportingAgency", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@TransportingUnitNumber", SqlDbType.VarChar, 30)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@SpouseOrCompanionName", SqlDbType.VarChar, 50)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@InjuryDescription", SqlDbType.VarChar, 200)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasMedicalRefused", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryStatus", SqlDbType.Int, 4)) 'nullable para


        'Bind properties to paramaters

        SqlCmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Select Case xmlContact.GetAttribute("IsNewContact")
            Case "False"
                SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Case Else
                SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End Select

        Dim strName As String
        Dim strTime As String
        Dim strUnitNo As String
        Dim heelType As String
        Dim glasses As String
        Dim packages As String
        Dim noOfpackages As String
        Dim shoetype As String
        Dim injury As String
        Dim notified As String
        Dim slurred As String
        Dim gait As String
        Dim alcohol As String
        Dim eyes As String
        Dim injuryType As String
        Dim hasThings As String
        Dim medicalOffered As String
        Dim referred As String
        Dim taken As String
        Dim refused As String
        Dim hospital As String
        Dim transport As String
        Dim status As String

        Dim xmlIsWearing As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingGlasses")
        glasses = xmlIsWearing.GetAttribute("Id")
        If Not glasses = "-1" Then
            SqlCmd.Parameters(2).Value = CType(glasses, Integer)
        End If


        Dim xmlIfPackages As XmlElement = xmlInjuryInfo.SelectSingleNode("CarryingPackages")
        packages = xmlIfPackages.GetAttribute("Id")
        If Not packages = "-1" Then
            SqlCmd.Parameters(3).Value = CType(packages, Integer)
        End If


        noOfpackages = xmlInjuryInfo.SelectSingleNode("NoOfPackages").InnerText
        If Not noOfpackages Is String.Empty Then
            SqlCmd.Parameters(4).Value = noOfpackages
        End If


        shoetype = xmlInjuryInfo.SelectSingleNode("ShoeType").InnerText
        If Not shoetype Is String.Empty Then
            SqlCmd.Parameters(5).Value = shoetype
        End If


        heelType = xmlInjuryInfo.SelectSingleNode("HeelType").InnerText
        If Not heelType Is String.Empty Then
            SqlCmd.Parameters(6).Value = heelType
        End If


        Dim xmlInjuryType As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryType")
        injury = xmlInjuryType.GetAttribute("Id")
        If Not injury = "-1" Then
            SqlCmd.Parameters(7).Value = CType(injury, Integer)
        End If

        Dim xmlIsFamilyNotified As XmlElement = xmlInjuryInfo.SelectSingleNode("WasFamilyFriendNotified")
        notified = xmlIsFamilyNotified.GetAttribute("Id")
        If Not notified = "-1" Then
            SqlCmd.Parameters(8).Value = CType(notified, Integer)
        End If

        slurred = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/SlurredSpeech").InnerText
        If slurred = "True" Then
            SqlCmd.Parameters(9).Value = True
        Else
            SqlCmd.Parameters(9).Value = False
        End If

        gait = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/StaggeredGait").InnerText
        If gait = "True" Then
            SqlCmd.Parameters(10).Value = True
        Else
            SqlCmd.Parameters(10).Value = False
        End If

        alcohol = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/OdorOfAlcohol").InnerText
        If alcohol = "True" Then
            SqlCmd.Parameters(11).Value = True
        Else
            SqlCmd.Parameters(11).Value = False
        End If

        eyes = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/BloodShotEyes").InnerText
        If eyes = "True" Then
            SqlCmd.Parameters(12).Value = True
        Else
            SqlCmd.Parameters(12).Value = False
        End If

        Dim xmlDevices As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicalDevice")
        hasThings = xmlDevices.GetAttribute("Id")
        If Not hasThings = "-1" Then
            SqlCmd.Parameters(13).Value = CType(hasThings, Integer)
        End If

        Dim xmlMedicalOffered As XmlElement = xmlInjuryInfo.SelectSingleNode("WasTreatmentOffered")
        medicalOffered = xmlMedicalOffered.GetAttribute("Id")
        If Not medicalOffered = "-1" Then
            SqlCmd.Parameters("@WasMedicalOffered").Value = CType(medicalOffered, Integer)
        End If

        Dim xmlphysicianReferred As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicianReferred")
        referred = xmlphysicianReferred.GetAttribute("Id")
        If Not referred = "-1" Then
            SqlCmd.Parameters("@WasPhysicianReferred").Value = CType(referred, Integer)
        End If

        Dim referralReason As String = xmlInjuryInfo.SelectSingleNode("ReferredReason").InnerText
        If Not referralReason Is String.Empty Then
            SqlCmd.Parameters("@NoReferralReason").Value = referralReason
        End If

        Dim xmlWearingContacts As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingContacts")
        eyes = xmlWearingContacts.GetAttribute("Id")
        If Not eyes = "-1" Then
            SqlCmd.Parameters("@IsWearingContacts").Value = CType(eyes, Integer)
        End If

        Dim shoeHeelHeight As String = xmlInjuryInfo.SelectSingleNode("HeelHeight").InnerText
        If Not shoeHeelHeight Is String.Empty Then
            SqlCmd.Parameters("@HeelHeight").Value = shoeHeelHeight
        End If

        Dim xmlTaken As XmlElement = xmlInjuryInfo.SelectSingleNode("TakenToHospital")
        taken = xmlTaken.GetAttribute("Id")
        If Not taken = "-1" Then
            SqlCmd.Parameters("@WasTakenToHospital").Value = CType(taken, Integer)
        End If

        Dim xmlWhatHospital As XmlElement = xmlInjuryInfo.SelectSingleNode("WhatHospital")
        hospital = xmlWhatHospital.GetAttribute("Id")
        If Not hospital = "-1" Then
            SqlCmd.Parameters("@fk_Hospital").Value = CType(hospital, Integer)
        End If

        strTime = xmlInjuryInfo.SelectSingleNode("TimeOfTransport").InnerText
        strTime = CheckTimeFormat(strTime)
        If Not strTime Is String.Empty Then
            Dim parsedTime As DateTime = DateTime.Parse(strTime)
            SqlCmd.Parameters("@TransportTime").Value = parsedTime
        End If

        Dim xmlTransportAgency As XmlElement = xmlInjuryInfo.SelectSingleNode("TransportingAgency")
        transport = xmlTransportAgency.GetAttribute("Id")
        If Not transport = "-1" Then
            SqlCmd.Parameters("@fk_TransportingAgency").Value = CType(transport, Integer)
        End If

        strUnitNo = xmlInjuryInfo.SelectSingleNode("UnitNo").InnerText
        If Not strUnitNo Is String.Empty Then
            SqlCmd.Parameters("@TransportingUnitNumber").Value = strUnitNo
        End If

        strName = xmlInjuryInfo.SelectSingleNode("NameOfSpouseOrCompanion").InnerText
        If Not strName Is String.Empty Then
            SqlCmd.Parameters("@SpouseOrCompanionName").Value = strName
        End If

        injuryType = xmlInjuryInfo.SelectSingleNode("Description").InnerText
        If Not injuryType Is String.Empty Then
            SqlCmd.Parameters("@InjuryDescription").Value = injuryType
        End If

        Dim xmlWasMedicalRefused As XmlElement = xmlInjuryInfo.SelectSingleNode("Refused")
        refused = xmlWasMedicalRefused.GetAttribute("Id")
        If Not refused = "-1" Then
            SqlCmd.Parameters("@WasMedicalRefused").Value = CType(refused, Integer)
        End If

        Dim xmlInjuryStatus As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryStatus")
        status = xmlInjuryStatus.GetAttribute("Id")
        If Not status = "-1" Then
            SqlCmd.Parameters("@fk_InjuryStatus").Value = CType(status, Integer)
        End If


        Try

            Sqlconnection1.Open()
            SqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

#End Region

#Region "Trespass Xml"

    Private Sub SyncTressPasserXml(ByVal xmlTressPasserInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With SqlCmd
            .CommandText = "dbo.[EntityTrespassUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@BarredFrom", SqlDbType.VarChar, 50)) 'nullable para
            .Parameters.Add(New SqlParameter("@PoliceRefNum", SqlDbType.VarChar, 50)) 'nullable para
            .Parameters.Add(New SqlParameter("@PoliceOfficer", SqlDbType.VarChar, 50)) 'nullable para
            .Parameters.Add(New SqlParameter("@Reason", SqlDbType.Int, 4)) 'nullable para
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200)) 'nullable para
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            'Bind properties to paramaters
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            Dim strIsNewContact As String = xmlContact.GetAttribute("IsNewContact")
            If strIsNewContact = "False" Then
                .Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Else
                .Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
            End If

            Dim strDates As String = xmlTressPasserInfo.SelectSingleNode("ExpireDate").InnerText
            If Not strDates Is String.Empty Then
                Dim parsedBeatDateTime As DateTime = DateTime.Parse(strDates)
                .Parameters(2).Value = parsedBeatDateTime
            End If

            Dim beatGUID As New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Parameters(8).Value = beatGUID

            Dim barred As String
            barred = xmlTressPasserInfo.SelectSingleNode("BarredFrom").InnerText
            If Not barred Is String.Empty Then
                .Parameters(3).Value = barred
            End If

            Dim refNo As String
            refNo = xmlTressPasserInfo.SelectSingleNode("PoliceReferencedNo").InnerText
            If Not refNo Is String.Empty Then
                .Parameters(4).Value = refNo
            End If

            Dim oficcer As String
            oficcer = xmlTressPasserInfo.SelectSingleNode("PrimaryPoliceOfficer").InnerText
            If Not oficcer Is String.Empty Then
                .Parameters(5).Value = oficcer
            End If

            Dim xmlEntityTrespassReason As XmlElement = xmlTressPasserInfo.SelectSingleNode("ReasonForBarring")
            Dim strEntityTrespassReason As String = xmlEntityTrespassReason.GetAttribute("Id")
            If Not strEntityTrespassReason = "-1" Then
                .Parameters(6).Value = CType(strEntityTrespassReason, Integer)
            End If

            Dim additionalCmnt As String
            additionalCmnt = xmlTressPasserInfo.SelectSingleNode("AdditionalComments").InnerText
            If Not additionalCmnt Is String.Empty Then
                .Parameters(7).Value = additionalCmnt
            End If

            Try
                'execute query
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()

            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try


        End With


    End Sub

#End Region

#Region "Restraining Order Xml"

    Private Sub SyncRestrainingXml(ByVal xmlRestrainingInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With SqlCmd
            .CommandText = "dbo.[EntityRestrainUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@HasRestrainingOrder", SqlDbType.Bit, 1)) 'nullable para
            .Parameters.Add(New SqlParameter("@IssuingCourt", SqlDbType.VarChar, 30)) 'nullable para
            .Parameters.Add(New SqlParameter("@OrderNumber", SqlDbType.VarChar, 30)) 'nullable para
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200)) 'nullable para
            .Parameters.Add(New SqlParameter("@fk_Victim", SqlDbType.Int, 4))


            'Bind properties to paramaters

            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            Dim strIsNewContact As String = xmlContact.GetAttribute("IsNewContact")
            If strIsNewContact = "False" Then
                .Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Else
                .Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
            End If

            Dim issued As String
            Dim xmlRestraining As XmlElement = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderIssued")
            issued = xmlRestraining.GetAttribute("Id")
            If Not issued = "-1" Then
                .Parameters(2).Value = CType(issued, Integer)
            End If
            Dim issuing As String
            issuing = xmlRestrainingInfo.SelectSingleNode("IssuingCourt").InnerText
            If Not issuing Is String.Empty Then
                .Parameters(3).Value = issuing
            End If


            Dim orderNumber As String
            orderNumber = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderNo").InnerText
            If Not orderNumber Is String.Empty Then
                .Parameters(4).Value = orderNumber
            End If

            Dim expiredDate As String
            expiredDate = xmlRestrainingInfo.SelectSingleNode("DateRestrainingExpire").InnerText
            If Not expiredDate Is String.Empty Then
                Dim parsedTime As DateTime = DateTime.Parse(expiredDate)
                .Parameters(5).Value = parsedTime
            End If

            Dim conditions As String
            conditions = xmlRestrainingInfo.SelectSingleNode("ConditionsOfRestainingOrder").InnerText
            If Not conditions Is String.Empty Then
                .Parameters(6).Value = conditions
            End If

            Dim victim As String 'last para
            Dim xmlVictim As XmlElement = xmlRestrainingInfo.SelectSingleNode("Victim")
            victim = xmlVictim.GetAttribute("Id")
            If Not victim = "-1" Then
                .Parameters(7).Value = CType(victim, Integer)
            End If


            Try
                'execute query
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()

            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try

        End With

    End Sub

#End Region

#Region "Phone Xml"


    Private Sub SyncEntityPhoneXml(ByVal xmlPhones As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim xmlPhone As XmlElement
        Dim i As Integer
        Dim xmlPhoneList As XmlNodeList = xmlPhones.SelectNodes("Phone")
        Dim pCount = xmlPhoneList.Count

        For i = 0 To pCount - 1

            xmlPhone = xmlPhoneList(i)

            Dim bIsNewPhone As String = xmlPhone.GetAttribute("IsUpdatedDB")
            Dim bIsDeleted As String = xmlPhone.GetAttribute("IsDeleted")

            If bIsNewPhone = "False" Then
                InsertPhoneXml(xmlPhone, xmlContact, xmlReportMainInfo)
            End If

            If bIsDeleted = "True" Then
                DeleteEntityPhone(xmlPhone, xmlReportMainInfo)
            End If
        Next

    End Sub

    Private Sub InsertPhoneXml(ByVal xmlPhone As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SqlCmd.CommandText = "dbo.[EntityPhoneInsert]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_PhoneType", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@PhoneNumber", SqlDbType.VarChar, 20)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@Extension", SqlDbType.VarChar, 10)) 'nullable para


        'Bind properties to paramaters

        SqlCmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Dim pkReturned As String
        Dim pNumber As String
        Dim pType As String
        Dim pExt As String


        Dim strIsNewContact As String = xmlContact.GetAttribute("IsNewContact")
        If strIsNewContact = "False" Then
            SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
        Else
            SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End If

        Dim xmlType As XmlElement = xmlPhone.SelectSingleNode("Type")
        pType = xmlType.GetAttribute("Id")
        If Not pType = "-1" Then
            SqlCmd.Parameters(2).Value = CType(pType, Integer)
        End If


        pNumber = xmlPhone.SelectSingleNode("Number").InnerText
        If Not pNumber Is String.Empty Then
            SqlCmd.Parameters(3).Value = pNumber
        End If

        pExt = xmlPhone.SelectSingleNode("Extension").InnerText
        If Not pExt Is String.Empty Then
            SqlCmd.Parameters(4).Value = pExt
        End If

        Try
            'execute query
            Sqlconnection1.Open()

            pkReturned = SqlCmd.ExecuteScalar().ToString()
            xmlPhone.SetAttribute("Id", pkReturned)
            xmlPhone.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

#End Region

End Class
