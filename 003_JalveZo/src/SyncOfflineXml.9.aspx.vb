Imports System.data.sqlclient
Imports System.Xml

Partial Class SyncOfflineXml
    Inherits System.Web.UI.Page

    Private Sub UpdateEntityXml(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        Dim EntityUpdateCmd As SqlCommand = New SqlCommand()
        With EntityUpdateCmd
            .CommandText = "dbo.[EntityUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_EntityType", SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))
            .Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))

            .Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))
            .Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))

            .Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Weight", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))

            .Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@timeArrived", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@TimeDeparted", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@ArrivalNote", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))
            .Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))
        End With

        Dim xmlEntity As XmlElement
        xmlEntity = xmlContact.SelectSingleNode("Entity")

        Dim EntityType As String
        EntityType = xmlEntity.GetAttribute("Type")
        Dim xmlPerson As XmlElement, xmlBusiness As XmlElement, xmlAgencyRep As XmlElement
        xmlPerson = xmlEntity.SelectSingleNode("Person")
        xmlBusiness = xmlEntity.SelectSingleNode("Business")
        xmlAgencyRep = xmlEntity.SelectSingleNode("AgencyRepresentatives")

        With EntityUpdateCmd.Parameters
            .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey

            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            'Check if It's a newly created Person
            Dim IsNewContact As String
            'If IsNewContact is true then store new PK for Contact Business and AgencyRep
            IsNewContact = xmlContact.GetAttribute("IsNewContact")

            If IsNewContact = "False" Then
                .Item(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Item(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
            Dim xmlContactType As XmlElement
            Dim ContactTypeId As String
            ' Person Contact Type  and primary key Id
            If EntityType = "100" Then
                xmlContactType = xmlPerson.SelectSingleNode("ContactType")
                ContactTypeId = xmlContactType.GetAttribute("Id")
                If ContactTypeId <> "-1" Then
                    .Item(2).Value = CInt(ContactTypeId)
                End If
            Else
                Dim xmlBusinessType As XmlElement
                Dim BusinessTypeId As String
                ' Business Primary Key PK Business Type
                If EntityType = "101" Then
                    xmlBusinessType = xmlBusiness.SelectSingleNode("Type")
                    BusinessTypeId = xmlBusinessType.GetAttribute("Id")
                    If BusinessTypeId <> "-1" Then
                        .Item(2).Value = CInt(BusinessTypeId)
                    End If
                End If
            End If
            .Item(3).Value = CInt(EntityType)

            Dim strFirstName As String = xmlPerson.SelectSingleNode("ContactInformation/Name/FirstName").InnerText
            If strFirstName IsNot String.Empty Then
                .Item(4).Value = strFirstName
            End If
            Dim strMiddleName As String = xmlPerson.SelectSingleNode("ContactInformation/Name/MiddleName").InnerText
            If strMiddleName IsNot String.Empty Then
                .Item(5).Value = strMiddleName
            End If
            Dim strLastName As String = xmlPerson.SelectSingleNode("ContactInformation/Name/LastName").InnerText
            If strLastName IsNot String.Empty Then
                .Item(6).Value = strLastName
            End If
            Dim DateOfBirth As String = xmlPerson.SelectSingleNode("ContactInformation/DateOfBirth").InnerText
            If DateOfBirth IsNot String.Empty Then
                .Item(7).Value = DateTime.Parse(DateOfBirth)
            End If

            Dim strStreetNumber As String
            strStreetNumber = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetNumber").InnerText
            If strStreetNumber IsNot String.Empty Then
                .Item(8).Value = strStreetNumber
            End If
            Dim xmlDirection As XmlElement
            Dim DirectionId As String
            xmlDirection = xmlPerson.SelectSingleNode("ContactInformation/Address/Direction")
            DirectionId = xmlDirection.GetAttribute("Id")
            If DirectionId <> "-1" AndAlso DirectionId IsNot String.Empty Then
                .Item(9).Value = CInt(DirectionId)
            End If
            Dim strStreet As String = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetName").InnerText
            If strStreet IsNot String.Empty Then
                .Item(10).Value = strStreet
            End If

            Dim xmlStreetType As XmlElement
            Dim StreetTypeId As String
            xmlStreetType = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetType")
            StreetTypeId = xmlStreetType.GetAttribute("Id")
            If StreetTypeId <> "-1" AndAlso StreetTypeId IsNot String.Empty Then
                .Item(11).Value = CInt(StreetTypeId)
            End If
            Dim strApartment As String = xmlPerson.SelectSingleNode("ContactInformation/Address/Appartment").InnerText
            If strApartment IsNot String.Empty Then
                .Item(12).Value = strApartment
            End If
            Dim strCity As String = xmlPerson.SelectSingleNode("ContactInformation/Address/City").InnerText
            If strCity IsNot String.Empty Then
                .Item(13).Value = strCity
            End If
            Dim strState As String = xmlPerson.SelectSingleNode("ContactInformation/Address/State").InnerText
            If strState IsNot String.Empty Then
                .Item(14).Value = strState
            End If
            Dim strZipCode As String = xmlPerson.SelectSingleNode("ContactInformation/Address/ZipCode").InnerText
            If strZipCode IsNot String.Empty Then
                .Item(15).Value = strZipCode
            End If

            Dim BusinessStreetNumber As String = xmlBusiness.SelectSingleNode("Address/StreetNumber").InnerText
            If BusinessStreetNumber IsNot String.Empty Then
                .Item(16).Value = BusinessStreetNumber
            End If

            Dim xmlBusinessDirection As XmlElement
            Dim BusinessDirectionId As String
            xmlBusinessDirection = xmlBusiness.SelectSingleNode("Address/Direction")

            BusinessDirectionId = xmlBusinessDirection.GetAttribute("Id")
            If BusinessDirectionId <> "-1" AndAlso BusinessDirectionId IsNot String.Empty Then
                .Item(17).Value = CInt(BusinessDirectionId)
            End If

            Dim strBusinessStreet As String = xmlBusiness.SelectSingleNode("Address/StreetName").InnerText
            If strBusinessStreet IsNot String.Empty Then
                .Item(18).Value = strBusinessStreet
            End If

            Dim xmlBussStreetType As XmlElement
            Dim BusStreetTypeId As String
            xmlBussStreetType = xmlBusiness.SelectSingleNode("Address/StreetType")

            BusStreetTypeId = xmlBussStreetType.GetAttribute("Id")
            If BusStreetTypeId <> "-1" AndAlso BusStreetTypeId IsNot String.Empty Then
                .Item(19).Value = CInt(BusStreetTypeId)
            End If

            Dim BusinessApartment As String = xmlBusiness.SelectSingleNode("Address/Apartment").InnerText
            If BusinessApartment IsNot String.Empty Then
                .Item(20).Value = BusinessApartment
            End If
            Dim strBusinessCity As String = xmlBusiness.SelectSingleNode("Address/City").InnerText
            If strBusinessCity IsNot String.Empty Then
                .Item(21).Value = strBusinessCity
            End If
            Dim strBusinessState As String = xmlBusiness.SelectSingleNode("Address/State").InnerText
            If strBusinessState IsNot String.Empty Then
                .Item(22).Value = strBusinessState
            End If
            Dim strBusinessZipCode As String = xmlBusiness.SelectSingleNode("Address/ZipCode").InnerText
            If strBusinessZipCode IsNot String.Empty Then
                .Item(23).Value = strBusinessZipCode
            End If

            Dim xmlGender As XmlElement
            Dim genderId As String
            xmlGender = xmlPerson.SelectSingleNode("Description/Gender")
            genderId = xmlGender.GetAttribute("Id")
            If genderId <> "-1" AndAlso genderId IsNot String.Empty Then
                .Item(24).Value = CInt(genderId)
            End If
            Dim xmlRace As XmlElement
            Dim raceId As String
            xmlRace = xmlPerson.SelectSingleNode("Description/Race")
            raceId = xmlRace.GetAttribute("Id")
            If raceId <> "-1" AndAlso raceId IsNot String.Empty Then
                .Item(25).Value = CInt(raceId)
            End If
            Dim xmlHairColor As XmlElement
            Dim HairColorId As String
            xmlHairColor = xmlPerson.SelectSingleNode("Description/HairColor")
            HairColorId = xmlHairColor.GetAttribute("Id")
            If HairColorId <> "-1" AndAlso HairColorId IsNot String.Empty Then
                .Item(26).Value = CInt(HairColorId)
            End If
            Dim xmlEyeColor As XmlElement
            Dim EyeColorId As String
            xmlEyeColor = xmlPerson.SelectSingleNode("Description/EyeColor")
            EyeColorId = xmlEyeColor.GetAttribute("Id")
            If EyeColorId <> "-1" AndAlso EyeColorId IsNot String.Empty Then
                .Item(27).Value = CInt(EyeColorId)
            End If
            Dim strHeight As String = xmlPerson.SelectSingleNode("Description/Height").InnerText
            If strHeight IsNot String.Empty Then
                .Item(28).Value = CInt(strHeight)
            Else
                .Item(28).Value = DBNull.Value
            End If
            Dim strWeight As String
            strWeight = xmlPerson.SelectSingleNode("Description/Weight").InnerText
            If strWeight IsNot String.Empty Then
                .Item(29).Value = CInt(strWeight)
            End If
            Dim strDriversLicenseNumber As String = xmlPerson.SelectSingleNode("Description/DriverLicense/Number").InnerText
            If strDriversLicenseNumber IsNot String.Empty Then
                .Item(30).Value = strDriversLicenseNumber
            End If
            Dim strDriverLicenseState As String = xmlPerson.SelectSingleNode("Description/DriverLicense/State").InnerText
            If strDriverLicenseState IsNot String.Empty Then
                .Item(31).Value = strDriverLicenseState
            End If
            Dim ssNumber As String = xmlPerson.SelectSingleNode("Description/DriverLicense/SocialSecurityId").InnerText
            If ssNumber IsNot String.Empty Then
                .Item("@SSNumber").Value = ssNumber
            End If
            Dim strBusinessName As String = xmlBusiness.SelectSingleNode("Name").InnerText
            If strBusinessName IsNot String.Empty Then
                .Item(32).Value = strBusinessName
            End If

            ' Agency Representative
            Dim strTitle As String = xmlAgencyRep.SelectSingleNode("Title").InnerText
            If strTitle IsNot String.Empty Then
                .Item(33).Value = strTitle
            End If
            Dim strAgencyRepFirstName As String = xmlAgencyRep.SelectSingleNode("Name/First").InnerText
            If strAgencyRepFirstName IsNot String.Empty Then
                .Item(34).Value = strAgencyRepFirstName
            End If
            Dim strAgencyRepMiddleName As String = xmlAgencyRep.SelectSingleNode("Name/Middle").InnerText
            If strAgencyRepMiddleName IsNot String.Empty Then
                .Item(35).Value = strAgencyRepMiddleName
            End If
            Dim strAgencyRepLastName As String = xmlAgencyRep.SelectSingleNode("Name/Last").InnerText
            If strAgencyRepLastName IsNot String.Empty Then
                .Item(36).Value = strAgencyRepLastName
            End If
            Dim strBadgeNumber As String = xmlAgencyRep.SelectSingleNode("BadgeNumber").InnerText
            If strBadgeNumber IsNot String.Empty Then
                .Item(37).Value = strBadgeNumber
            End If

            Dim xmlAgencyNumber As XmlElement
            Dim AgencyNumberId As String
            xmlAgencyNumber = xmlAgencyRep.SelectSingleNode("Agency")
            AgencyNumberId = xmlAgencyNumber.GetAttribute("Id")
            If AgencyNumberId <> "-1" AndAlso AgencyNumberId IsNot String.Empty Then
                .Item(38).Value = CInt(AgencyNumberId)
            End If

            ' Arrested Tab, ForcedUsed Element
            Dim xmlArrestedElmt As XmlElement
            xmlArrestedElmt = xmlContact.SelectSingleNode("Arrested")

            Dim xmlInjuryInfoElmt As XmlElement
            xmlInjuryInfoElmt = xmlContact.SelectSingleNode("InjuryInfo")

            Dim xmlTressPasserInfoElmt As XmlElement
            xmlTressPasserInfoElmt = xmlContact.SelectSingleNode("TressPasserInfo")

            Dim xmlRestrainingInfoElmt As XmlElement
            xmlRestrainingInfoElmt = xmlContact.SelectSingleNode("RestrainingInfo")

            Dim xmlForceUsedByOffender As XmlElement
            xmlForceUsedByOffender = xmlArrestedElmt.SelectSingleNode("OffenderForceUsed/ForceUsedByOffender")

            Dim ForceUsedByOffenderId As String
            ForceUsedByOffenderId = xmlForceUsedByOffender.GetAttribute("Id")
            If ForceUsedByOffenderId <> "-1" AndAlso ForceUsedByOffenderId IsNot String.Empty Then
                .Item(39).Value = CInt(ForceUsedByOffenderId)
            End If

            Dim strForceComments As String = xmlArrestedElmt.SelectSingleNode("ForceComment").InnerText
            If strForceComments IsNot String.Empty Then
                .Item("@ForceComments").Value = strForceComments
            Else
                .Item("@ForceComments").Value = DBNull.Value
            End If

            Dim HasInjuryInfo As String
            HasInjuryInfo = xmlInjuryInfoElmt.GetAttribute("HasInjuryInfo")
            If HasInjuryInfo = "True" Then
                .Item(43).Value = True
            Else
                .Item(43).Value = False
            End If
            Dim HasArrestedInfo As String
            HasArrestedInfo = xmlArrestedElmt.GetAttribute("HasArrestedInfo")
            If HasArrestedInfo = "True" Then
                .Item(44).Value = True
            Else
                .Item(44).Value = False
            End If
            Dim HasForcedInfo As String
            HasForcedInfo = xmlArrestedElmt.GetAttribute("HasForcedInfo")
            If HasForcedInfo = "True" Then
                .Item(45).Value = True
            Else
                .Item(45).Value = False
            End If
            Dim HasTressPasserInfo As String
            HasTressPasserInfo = xmlTressPasserInfoElmt.GetAttribute("HasTressPasserInfo")
            If HasTressPasserInfo = "True" Then
                .Item("@IsTrespasser").Value = True
            Else
                .Item("@IsTrespasser").Value = False
            End If

            Dim HasRestrainingInfo As String
            HasRestrainingInfo = xmlRestrainingInfoElmt.GetAttribute("HasRestrainingInfo")
            If HasRestrainingInfo = "True" Then
                .Item("@IsRestrained").Value = True
            Else
                .Item("@IsRestrained").Value = False
            End If
        End With

        Try
            Sqlconnection1.Open()
            EntityUpdateCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub DeleteEntity(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim EntityDeleteCmd As SqlCommand = New SqlCommand()
        With EntityDeleteCmd
            .CommandText = "dbo.[EntityDelete]"
            Sqlconnection1.ConnectionString = Application("SQLConnectionString")
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))
        End With
        With EntityDeleteCmd.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

            Dim IsNewContact As String
            'If IsNewContact is true then store new PK for Contact Business and AgencyRep
            IsNewContact = xmlContact.GetAttribute("IsNewContact")

            If IsNewContact = "False" Then
                .Item(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Item(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With

        Try
            Sqlconnection1.Open()
            EntityDeleteCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SyncArrestXml(ByVal xmlArrested As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim EntityArrestUpdateCmd As SqlCommand = New SqlCommand()
        With EntityArrestUpdateCmd
            .CommandText = "dbo.[EntityArrestUpdate]"
            Sqlconnection1.ConnectionString = Application("SQLConnectionString")
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@ArrestReason", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@ArrestResisted", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@ArrestHandcuffsUsed", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@ArrestTime", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@Arrested", SqlDbType.Bit, 1))
        End With

        With EntityArrestUpdateCmd.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim IsNewContact As String
            'If IsNewContact is true then store new PK for Contact Business and AgencyRep
            IsNewContact = xmlContact.GetAttribute("IsNewContact")

            If IsNewContact = "False" Then
                .Item(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Item(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With

        Dim xmlArrestInfo As XmlElement
        xmlArrestInfo = xmlArrested.SelectSingleNode("ArrestInfo")

        Dim strReasonForArrest As String
        strReasonForArrest = xmlArrestInfo.SelectSingleNode("ReasonForArrest").InnerText

        If strReasonForArrest IsNot String.Empty Then
            EntityArrestUpdateCmd.Parameters.Item(2).Value = strReasonForArrest
        End If

        Dim subjectResistId As String
        Dim xmlSubjectResist As XmlElement
        xmlSubjectResist = xmlArrestInfo.SelectSingleNode("SubjectResist")

        subjectResistId = xmlSubjectResist.GetAttribute("Id")

        If subjectResistId <> "-1" Then
            EntityArrestUpdateCmd.Parameters.Item(3).Value = CInt(subjectResistId)
        End If

        Dim handCuffsId As String
        Dim xmlHandCuffsUsed As XmlElement
        xmlHandCuffsUsed = xmlArrestInfo.SelectSingleNode("HandcuffsUsed")

        handCuffsId = xmlHandCuffsUsed.GetAttribute("Id")

        If handCuffsId <> "-1" Then
            EntityArrestUpdateCmd.Parameters.Item(4).Value = CInt(handCuffsId)
        End If

        Dim paramSmallDateTime As Object
        Dim xmlDayOfArrest As XmlElement
        xmlDayOfArrest = xmlArrestInfo.SelectSingleNode("DateOfArrest")

        Dim strDate As String
        strDate = xmlDayOfArrest.SelectSingleNode("Date").InnerText

        Dim strTime As String
        strTime = xmlDayOfArrest.SelectSingleNode("Time").InnerText

        strTime = CheckTimeFormat(strTime)

        If strDate IsNot String.Empty AndAlso strTime IsNot String.Empty Then
            Dim strDateTime As String = strDate + " " + strTime
            paramSmallDateTime = DateTime.Parse(strDateTime)
            EntityArrestUpdateCmd.Parameters.Item(5).Value = paramSmallDateTime
        ElseIf strDate IsNot String.Empty Then
            Dim strDateTime As String = strDate
            paramSmallDateTime = DateTime.Parse(strDateTime)
            EntityArrestUpdateCmd.Parameters.Item(5).Value = paramSmallDateTime
        End If

        Dim isArrested As String
        Dim xmlWasSubjectArrested As XmlElement
        xmlWasSubjectArrested = xmlArrestInfo.SelectSingleNode("WasSubjectArrested")

        isArrested = xmlWasSubjectArrested.GetAttribute("Id")

        If isArrested <> "-1" Then
            EntityArrestUpdateCmd.Parameters.Item(6).Value = CInt(isArrested)
        End If

        Try
            Sqlconnection1.Open()
            EntityArrestUpdateCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        SyncOfficerForceUsed(xmlArrested, xmlContact, xmlReportMainInfo)
    End Sub

    Private Sub SyncOfficerForceUsed(ByVal xmlArrested As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim xmlOfficerForceElmt As XmlElement
        xmlOfficerForceElmt = xmlArrested.SelectSingleNode("OfficerForceUsed")

        Dim xmlListForce As XmlNodeList
        xmlListForce = xmlOfficerForceElmt.SelectNodes("Force")

        Dim iCouExp As Object = xmlListForce.Count
        Dim iCou As Integer
        For iCou = 0 To iCouExp - 1
            Dim xmlForce As XmlElement
            xmlForce = xmlListForce.Item(iCou)

            Dim IsUpdateDB As String
            IsUpdateDB = xmlForce.GetAttribute("IsUpdatedDB")

            Dim bIsDeleted As String
            bIsDeleted = xmlForce.GetAttribute("IsDeleted")

            If IsUpdateDB = "False" Then
                InsertOfficerForce(xmlForce, xmlContact, xmlReportMainInfo)
            End If

            If bIsDeleted = "True" Then
                DeleteOfficerForce(xmlForce, xmlReportMainInfo)
            End If
        Next
    End Sub


End Class
