Imports System.Xml
Imports System.Web.Mail
Imports ZENMEREL.WebPublishing
Imports ZENMEREL.Extensibility
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Data
Imports System.Data.SqlClient

Imports log4net
Imports log4net.Config
Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page


    Private Sub InsertEntityXml(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim strEntityType As String

        Dim sqlcmd As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlcmd.CommandText = "dbo.[EntityInsert]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_EntityType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))
        sqlcmd.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))

        sqlcmd.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))

        sqlcmd.Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
        sqlcmd.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))

        Dim xmlEntity As XmlElement
        xmlEntity = CType(xmlContact.SelectSingleNode("Entity"), XmlElement)
        strEntityType = xmlEntity.GetAttribute("Type")

        Dim xmlPerson As XmlElement
        xmlPerson = CType(xmlEntity.SelectSingleNode("Person"), XmlElement)

        Dim xmlBusiness As XmlElement
        xmlBusiness = CType(xmlEntity.SelectSingleNode("Business"), XmlElement)

        Dim xmlAgencyRepresentative As XmlElement
        xmlAgencyRepresentative = CType(xmlEntity.SelectSingleNode("AgencyRepresentatives"), XmlElement)

        Dim intEntityId As Integer

        With sqlcmd.Parameters
            Dim xmlInjuryInfo As XmlElement
            Dim xmlArrestedInfo As XmlElement
            Dim xmlTressPasserInfo As XmlElement
            Dim xmlRestrainingInfo As XmlElement

            Dim strBadgeNumber As String
            Dim strAgencyID As String
            Dim strTitle As String
            Dim strEntityBusinessName As String
            Dim strBusinessState As String
            Dim strBusinessZip As String
            Dim strBusinessCity As String
            Dim strBusinessAppartment As String
            Dim strBusinessStreetType As String
            Dim strBusinessStreet As String
            Dim strBusinessDirection As String
            Dim strBusinessStreetNumber As String
            Dim strZipCode As String
            Dim strCity As String
            Dim strState As String
            Dim strApartment As String
            Dim strStreetType As String
            Dim strStreet As String
            Dim strDirection As String
            Dim strStreetNumber As String
            Dim strGenderId As String

            Dim strDOB As String
            Dim strStateId As String
            Dim strSSNumber As String
            Dim strEyeColorId As String
            Dim strHairColorId As String
            Dim strHeight As String
            Dim strWeight As String
            Dim strRaceId As String
            Dim strDriverLicense As String

            Dim strFirstName As String
            Dim strLastName As String
            Dim strMiddleName As String
            Dim strAgencyFirstName As String
            Dim strAgencyLastName As String
            Dim strAgencyMiddleName As String

            Dim strIsForcedUsed As String
            Dim strIsArrested As String
            Dim strIsInjured As String
            Dim strIsTrespasser As String
            Dim strIsRestrained As String

            Dim strForceUsedID As String

            'necessary fields 
            .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
            .Item("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            'fk_ContactType (internal/external)
            If strEntityType = "100" Then
                Dim xmlContactType As XmlElement
                xmlContactType = CType(xmlPerson.SelectSingleNode("ContactType"), XmlElement)

                Dim intContactTypeID As String
                intContactTypeID = xmlContactType.GetAttribute("Id")
                If intContactTypeID <> "-1" Then
                    .Item(2).Value = CInt(intContactTypeID)
                End If
            End If

            'fk_ContactType (internal/external)
            If strEntityType = "101" Then
                Dim xmlBusinessType As XmlElement
                xmlBusinessType = CType(xmlBusiness.SelectSingleNode("Type"), XmlElement)

                Dim intBusinessTypeID As String
                intBusinessTypeID = xmlBusinessType.GetAttribute("Id")

                If intBusinessTypeID <> "-1" Then
                    .Item(2).Value = CInt(intBusinessTypeID)

                End If
            End If

            .Item(3).Value = CInt(strEntityType)

            strFirstName = xmlPerson.SelectSingleNode("ContactInformation/Name/FirstName").InnerText

            If strFirstName IsNot String.Empty Then
                .Item(4).Value = strFirstName
            End If

            strMiddleName = xmlPerson.SelectSingleNode("ContactInformation/Name/MiddleName").InnerText
            If strMiddleName IsNot String.Empty Then
                .Item(5).Value = strMiddleName
            End If

            strLastName = xmlPerson.SelectSingleNode("ContactInformation/Name/LastName").InnerText
            If strLastName IsNot String.Empty Then
                .Item(6).Value = strLastName
            End If

            strDOB = xmlPerson.SelectSingleNode("ContactInformation/DateOfBirth").InnerText
            If strDOB IsNot String.Empty Then
                .Item(7).Value = DateTime.Parse(strDOB)
            End If

            strAgencyFirstName = xmlAgencyRepresentative.SelectSingleNode("Name/First").InnerText
            If strAgencyFirstName IsNot String.Empty Then
                .Item(8).Value = strAgencyFirstName
            End If

            strAgencyMiddleName = xmlAgencyRepresentative.SelectSingleNode("Name/Middle").InnerText
            If strAgencyMiddleName IsNot String.Empty Then
                .Item(9).Value = strAgencyMiddleName
            End If

            strAgencyLastName = xmlAgencyRepresentative.SelectSingleNode("Name/Last").InnerText
            If strAgencyLastName IsNot String.Empty Then
                .Item(10).Value = strAgencyLastName
            End If

            strStreetNumber = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetNumber").InnerText
            If strStreetNumber IsNot String.Empty Then
                .Item(11).Value = strStreetNumber
            End If

            Dim xmlDirection As XmlElement
            xmlDirection = CType(xmlPerson.SelectSingleNode("ContactInformation/Address/Direction"), XmlElement)
            strDirection = xmlDirection.GetAttribute("Id")

            If strDirection <> "-1" AndAlso Not strDirection Is String.Empty Then
                .Item(12).Value = CInt(strDirection)
            End If

            strStreet = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetName").InnerText
            If strStreet IsNot String.Empty Then
                .Item(13).Value = strStreet
            End If

            Dim xmlStreetType As XmlElement
            xmlStreetType = CType(xmlPerson.SelectSingleNode("ContactInformation/Address/StreetType"), XmlElement)
            strStreetType = xmlStreetType.GetAttribute("Id")

            If strStreetType <> "-1" AndAlso Not strStreetType Is String.Empty Then
                .Item(14).Value = CInt(strStreetType)
            End If

            strApartment = xmlPerson.SelectSingleNode("ContactInformation/Address/Appartment").InnerText
            If strApartment IsNot String.Empty Then
                .Item(15).Value = strApartment
            End If

            strCity = xmlPerson.SelectSingleNode("ContactInformation/Address/City").InnerText
            If strCity IsNot String.Empty Then
                .Item(16).Value = strCity
            End If

            strState = xmlPerson.SelectSingleNode("ContactInformation/Address/State").InnerText
            If strState IsNot String.Empty Then
                .Item(17).Value = strState
            End If

            strZipCode = xmlPerson.SelectSingleNode("ContactInformation/Address/ZipCode").InnerText
            If strZipCode IsNot String.Empty Then
                .Item(18).Value = strZipCode
            End If

            'Business address
            strBusinessStreetNumber = xmlBusiness.SelectSingleNode("Address/StreetNumber").InnerText
            If strBusinessStreetNumber IsNot String.Empty Then
                .Item(19).Value = strBusinessStreetNumber
            End If

            Dim xmlBusinessDirection As XmlElement
            xmlBusinessDirection = CType(xmlBusiness.SelectSingleNode("Address/Direction"), XmlElement)
            strBusinessDirection = xmlBusinessDirection.GetAttribute("Id")

            If strBusinessDirection <> "-1" AndAlso Not strBusinessDirection Is String.Empty Then
                .Item(20).Value = CInt(strBusinessDirection)
            End If

            strBusinessStreet = xmlBusiness.SelectSingleNode("Address/StreetName").InnerText
            If strBusinessStreet IsNot String.Empty Then
                .Item(21).Value = strBusinessStreet
            End If

            Dim xmlBusinessStreetType As XmlElement
            xmlBusinessStreetType = CType(xmlBusiness.SelectSingleNode("Address/StreetType"), XmlElement)
            strBusinessStreetType = xmlBusinessStreetType.GetAttribute("Id")

            If strBusinessStreetType <> "-1" AndAlso Not strBusinessStreetType Is String.Empty Then
                .Item(22).Value = CInt(strBusinessStreetType)
            End If

            strBusinessAppartment = xmlBusiness.SelectSingleNode("Address/Apartment").InnerText
            If strBusinessAppartment IsNot String.Empty Then
                .Item(23).Value = strBusinessAppartment
            End If

            strBusinessCity = xmlBusiness.SelectSingleNode("Address/City").InnerText
            If strBusinessCity IsNot String.Empty Then
                .Item(24).Value = strBusinessCity
            End If

            strBusinessState = xmlBusiness.SelectSingleNode("Address/State").InnerText
            If strBusinessState IsNot String.Empty Then
                .Item(25).Value = strBusinessState
            End If

            strBusinessZip = xmlBusiness.SelectSingleNode("Address/ZipCode").InnerText
            If strBusinessZip IsNot String.Empty Then
                .Item(26).Value = strBusinessZip
            End If


            Dim xmlGenderId As XmlElement
            xmlGenderId = CType(xmlPerson.SelectSingleNode("Description/Gender"), XmlElement)
            strGenderId = xmlGenderId.GetAttribute("Id")

            If strGenderId <> "-1" AndAlso Not strGenderId Is String.Empty Then
                .Item(27).Value = CInt(strGenderId)
            End If

            Dim xmlRaceId As XmlElement
            xmlRaceId = CType(xmlPerson.SelectSingleNode("Description/Race"), XmlElement)
            strRaceId = xmlRaceId.GetAttribute("Id")

            If strRaceId <> "-1" AndAlso Not strRaceId Is String.Empty Then
                .Item(28).Value = CInt(strRaceId)
            End If

            Dim xmlHairColorId As XmlElement
            xmlHairColorId = CType(xmlPerson.SelectSingleNode("Description/HairColor"), XmlElement)
            strHairColorId = xmlHairColorId.GetAttribute("Id")

            If strHairColorId <> "-1" AndAlso Not strHairColorId Is String.Empty Then
                .Item(29).Value = CInt(strHairColorId)
            End If

            Dim xmlEyeColorId As XmlElement
            xmlEyeColorId = CType(xmlPerson.SelectSingleNode("Description/EyeColor"), XmlElement)
            strEyeColorId = xmlEyeColorId.GetAttribute("Id")

            If strEyeColorId <> "-1" AndAlso Not strEyeColorId Is String.Empty Then
                .Item(30).Value = CInt(strEyeColorId)
            End If

            strHeight = xmlPerson.SelectSingleNode("Description/Height").InnerText
            If strHeight IsNot String.Empty Then
                .Item(31).Value = CInt(strHeight)
            Else
                .Item(31).Value = DBNull.Value
            End If

            strWeight = xmlPerson.SelectSingleNode("Description/Weight").InnerText
            If strWeight IsNot String.Empty Then
                .Item(32).Value = CInt(strWeight)
            End If

            strDriverLicense = xmlPerson.SelectSingleNode("Description/DriverLicense/Number").InnerText
            If strDriverLicense IsNot String.Empty Then
                .Item(33).Value = strDriverLicense
            End If

            strStateId = xmlPerson.SelectSingleNode("Description/DriverLicense/State").InnerText
            If strStateId IsNot String.Empty Then
                .Item(34).Value = strStateId
            End If

            strSSNumber = xmlPerson.SelectSingleNode("Description/DriverLicense/SocialSecurityId").InnerText
            If strSSNumber IsNot String.Empty Then
                .Item("@SSNumber").Value = strSSNumber
            End If

            'Business name
            strEntityBusinessName = xmlBusiness.SelectSingleNode("Name").InnerText
            If strEntityBusinessName IsNot String.Empty Then
                .Item(35).Value = strEntityBusinessName
            End If

            strTitle = xmlAgencyRepresentative.SelectSingleNode("Title").InnerText
            If strTitle IsNot String.Empty Then
                .Item(36).Value = strTitle
            End If

            strBadgeNumber = xmlAgencyRepresentative.SelectSingleNode("BadgeNumber").InnerText
            If strBadgeNumber IsNot String.Empty Then
                .Item(37).Value = strBadgeNumber
            End If

            Dim xmlAgencyId As XmlElement
            xmlAgencyId = CType(xmlAgencyRepresentative.SelectSingleNode("Agency"), XmlElement)
            strAgencyID = xmlAgencyId.GetAttribute("Id")

            If strAgencyID <> "-1" AndAlso Not strAgencyID Is String.Empty Then
                .Item(38).Value = CInt(strAgencyID)
            End If

            .Item(39).Value = System.Guid.NewGuid

            xmlArrestedInfo = CType(xmlContact.SelectSingleNode("Arrested"), XmlElement)
            xmlInjuryInfo = CType(xmlContact.SelectSingleNode("InjuryInfo"), XmlElement)
            xmlTressPasserInfo = CType(xmlContact.SelectSingleNode("TressPasserInfo"), XmlElement)
            xmlRestrainingInfo = CType(xmlContact.SelectSingleNode("RestrainingInfo"), XmlElement)

            Dim xmlForceUsed As XmlElement
            xmlForceUsed = CType(xmlArrestedInfo.SelectSingleNode("OffenderForceUsed/ForceUsedByOffender"), XmlElement)
            strForceUsedID = xmlForceUsed.GetAttribute("Id")

            If strForceUsedID <> "-1" Then
                .Item(40).Value = CInt(strForceUsedID)
            End If

            Dim strForceComment As String
            strForceComment = xmlArrestedInfo.SelectSingleNode("ForceComment").InnerText

            If strForceComment IsNot String.Empty Then
                .Item("@ForceComments").Value = strForceComment
            Else
                .Item("@ForceComments").Value = DBNull.Value
            End If

            strIsInjured = xmlInjuryInfo.GetAttribute("HasInjuryInfo")
            If strIsInjured = "True" Then
                .Item(41).Value = True
            Else : .Item(41).Value = False
            End If

            strIsArrested = xmlArrestedInfo.GetAttribute("HasArrestedInfo")
            If strIsArrested = "True" Then
                .Item(42).Value = True
            Else : .Item(42).Value = False
            End If

            strIsForcedUsed = xmlArrestedInfo.GetAttribute("HasForcedInfo")
            If strIsForcedUsed = "True" Then
                .Item(43).Value = True
            Else : .Item(43).Value = False
            End If

            strIsTrespasser = xmlTressPasserInfo.GetAttribute("HasTressPasserInfo")
            If strIsTrespasser = "True" Then
                .Item("@IsTrespasser").Value = True
            Else : .Item("@IsTrespasser").Value = False
            End If

            strIsRestrained = xmlRestrainingInfo.GetAttribute("HasRestrainingInfo")
            If strIsRestrained = "True" Then
                .Item("@IsRestrained").Value = True
            Else : .Item("@IsRestrained").Value = False
            End If

        End With


        Try
            Sqlconnection1.Open()

            intEntityId = CInt(sqlcmd.ExecuteScalar())
            xmlContact.SetAttribute("NewentityId", CStr(intEntityId))

            xmlEntity.SetAttribute("NewId", CStr(intEntityId))

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

End Class
