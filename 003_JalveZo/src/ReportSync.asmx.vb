' Copies the contacts of a report XML document into SQL Server through stored procedures.
' SyncContactsXml walks each Contact under the report's Contacts element. It inserts the entity
' when the contact is flagged new, then always updates it, then hands person-only sections and the
' phone and address lists to per-section sync methods, and deletes the entity last when flagged.
' InsertEntityXml fills one EntityInsert call from the contact and from ReportMainInfo, and stamps
' the returned id onto the same XML element that UpdateEntityXml then receives. Report-wide values
' such as RecorderId, ReportId and RecordDate come from ReportMainInfo, which is passed unchanged
' to every call.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml
Imports com.hs2000.Encryption
Imports wnvProjectModule
Imports log4net
Imports JalveZo.Functions
Imports ZENMERELExtensibility.Enums
Imports System.Globalization
Imports System.Threading
Imports RdlToHtml
Imports System.Xml.Xsl
Imports System.Web
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Data.SqlClient
Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "SyncContactsXML"
    ''' <summary>
    ''' Expects xmlReport to have ReportMainInfo and Contacts children. A missing Contacts element
    ''' makes SelectNodes run on Nothing and throw before any contact is processed, and an exception
    ''' from any contact stops the loop for the rest.
    ''' </summary>
    Private Sub SyncContactsXml(ByVal xmlReport As XmlElement)

        Dim xmlMainInfo As XmlElement = CType(xmlReport.SelectSingleNode("ReportMainInfo"), XmlElement)
        Dim xmlContacts As XmlElement = CType(xmlReport.SelectSingleNode("Contacts"), XmlElement)
        Dim xmlContactList As XmlNodeList = xmlContacts.SelectNodes("Contact")
        Dim xmlContact As XmlElement
        Dim int_ContactCount As Integer = xmlContactList.Count
        Dim i As Integer
        For i = 0 To int_ContactCount - 1
            xmlContact = CType(xmlContactList(i), XmlElement)
            ' Every flag in this method counts only when it is exactly the string "True"; "true",
            ' "1" or a missing attribute (GetAttribute gives an empty string) all act as false.
            Dim id As String = xmlContact.GetAttribute("entityId")
            Dim isNewContact As String = xmlContact.GetAttribute("IsNewContact")
            Dim bol_deleted As String = xmlContact.GetAttribute("IsDeleted")
            ' Each contact must have an Entity child, since its Type attribute is read without a
            ' null check.
            Dim xmlEntity As XmlElement = CType(xmlContact.SelectSingleNode("Entity"), XmlElement)
            Dim entityType As String = xmlEntity.GetAttribute("Type")
            Dim xmlArrested As XmlElement
            Dim xmlInjuryInfo As XmlElement
            Dim xmlAdditionalInfo As XmlElement
            Dim xmlTressPasserInfo As XmlElement
            Dim xmlEntityDistinguishingFeature As XmlElement
            Dim xmlEntityKnownAssociate As XmlElement
            Dim xmlEntityCaution As XmlElement
            Dim xmlEntityNickName As XmlElement
            Dim xmlEntityIdNumbers As XmlElement
            Dim xmlEntityRestrainingInfo As XmlElement
            Dim xmlEntityPhone As Object
            Dim xmlEntityAddress As Object
            ' A new contact is inserted and then still goes through UpdateEntityXml in the same
            ' pass. InsertEntityXml has already written NewentityId onto xmlContact by the time
            ' the update runs.
            If isNewContact = "True" Then
                InsertEntityXml(xmlContact, xmlMainInfo)

            End If
            UpdateEntityXml(xmlContact, xmlMainInfo)
            ' Type "100" is handled as a person (Person paths) and "101" as a business (Business
            ' paths). Any other type gets only the insert, update and delete steps.
            If entityType = "100" Then
                Dim isArrested As String
                Dim hasinjuryInfo As String
                Dim hastressPasserInfo As String
                Dim hasrestrainingInfo As String
                ' For a person, all four flag elements and AdditionalInfo must exist, because
                ' their attributes and children are read directly without null checks.
                xmlArrested = CType(xmlContact.SelectSingleNode("Arrested"), XmlElement)
                xmlInjuryInfo = CType(xmlContact.SelectSingleNode("InjuryInfo"), XmlElement)
                xmlTressPasserInfo = CType(xmlContact.SelectSingleNode("TressPasserInfo"), XmlElement)
                xmlEntityRestrainingInfo = CType(xmlContact.SelectSingleNode("RestrainingInfo"), XmlElement)
                xmlAdditionalInfo = CType(xmlContact.SelectSingleNode("AdditionalInfo"), XmlElement)
                hasinjuryInfo = xmlInjuryInfo.GetAttribute("HasInjuryInfo")
                ' Each optional section is synced only when its own Has... attribute is "True", so
                ' a section whose flag is missing or false is left untouched in the database.
                If hasinjuryInfo = "True" Then
                    SyncInjuryXml(xmlInjuryInfo, xmlContact, xmlMainInfo)
                End If
                'Update or Insert Arrest Information
                isArrested = xmlArrested.GetAttribute("HasArrestedInfo")
                If isArrested = "True" Then
                    SyncArrestXml(xmlArrested, xmlContact, xmlMainInfo)
                End If
                'Insert or Update TressPasser Information
                hastressPasserInfo = xmlTressPasserInfo.GetAttribute("HasTressPasserInfo")
                If hastressPasserInfo = "True" Then
                    SyncTressPasserXml(xmlTressPasserInfo, xmlContact, xmlMainInfo)
                End If
                'Insert or Update RestrainingInfo
                hasrestrainingInfo = xmlEntityRestrainingInfo.GetAttribute("HasRestrainingInfo")
                If hasrestrainingInfo = "True" Then
                    SyncRestrainingXml(xmlEntityRestrainingInfo, xmlContact, xmlMainInfo)
                End If
                ' The five additional-info lists are passed on without checking their flags; a
                ' child missing from AdditionalInfo arrives at its sync method as Nothing.
                xmlEntityDistinguishingFeature = CType(xmlAdditionalInfo.SelectSingleNode("DistinguishingFeatures"), XmlElement)
                xmlEntityKnownAssociate = CType(xmlAdditionalInfo.SelectSingleNode("KnownAssociates"), XmlElement)
                xmlEntityCaution = CType(xmlAdditionalInfo.SelectSingleNode("Cautions"), XmlElement)

                xmlEntityNickName = CType(xmlAdditionalInfo.SelectSingleNode("NickNames"), XmlElement)

                xmlEntityIdNumbers = CType(xmlAdditionalInfo.SelectSingleNode("OtherIdNumbers"), XmlElement)

                SyncEntityDistinguishingFeature(xmlEntityDistinguishingFeature, xmlContact, xmlMainInfo)
                'EntityKnownAssociates
                SyncKnownAssociates(xmlEntityKnownAssociate, xmlContact, xmlMainInfo)
                'EntityCaution
                SyncEntityCautions(xmlEntityCaution, xmlContact, xmlMainInfo)
                'EntityNickName
                SyncEntityNickName(xmlEntityNickName, xmlContact, xmlMainInfo)
                'EntityIdNumber
                SyncEntityIdNumbers(xmlEntityIdNumbers, xmlContact, xmlMainInfo)
            End If
            ' Phones live under Person/ContactInformation for persons but directly under Business
            ' for businesses, so the XPath is chosen by entity type before the shared phone sync
            ' runs.
            If entityType = "100" Then
                xmlEntityPhone = xmlEntity.SelectSingleNode("Person/ContactInformation/Phones")
                SyncEntityPhoneXml(CType(xmlEntityPhone, XmlElement), xmlContact, xmlMainInfo)
            ElseIf entityType = "101" Then
                xmlEntityPhone = xmlEntity.SelectSingleNode("Business/Phones")
                SyncEntityPhoneXml(CType(xmlEntityPhone, XmlElement), xmlContact, xmlMainInfo)

            End If
            ' Addresses follow the same split as phones: the person path goes through
            ' ContactInformation and the business path does not.
            If entityType = "100" Then
                xmlEntityAddress = xmlEntity.SelectSingleNode("Person/ContactInformation/Addresses")
                SyncEntityAddressXml(CType(xmlEntityAddress, XmlElement), xmlContact, xmlMainInfo)
            ElseIf entityType = "101" Then
                xmlEntityAddress = xmlEntity.SelectSingleNode("Business/Addresses")
                SyncEntityAddressXml(CType(xmlEntityAddress, XmlElement), xmlContact, xmlMainInfo)

            End If
            ' Deletion runs after insert, update and every child sync. A contact that is both new
            ' and deleted is therefore still inserted and filled in before DeleteEntity is called.
            If bol_deleted = "True" Then
                DeleteEntity(xmlContact, xmlMainInfo)
            End If
        Next

    End Sub
#End Region


#Region "InsertEntityXml"
    Private Sub InsertEntityXml(ByVal xmlContact As XmlElement, _
                      ByVal xmlReportMainInfo As XmlElement)

        Dim mSelectCMD As New SqlCommand
        ' The connection string is reloaded from application state on each call, and the page's
        ' shared Sqlconnection1 is reused for the command.
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        mSelectCMD.CommandText = "dbo.[EntityInsert]"
        mSelectCMD.Parameters.Clear()
        mSelectCMD.CommandType = Data.CommandType.StoredProcedure
        mSelectCMD.Connection = Sqlconnection1
        ' Parameters that are never given a value below keep a value of Nothing. ADO.NET leaves
        ' such parameters out of the stored procedure call, so the procedure's own defaults apply
        ' to them. This includes all the address parameters, indexes 11 to 26.
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_EntityType", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))
        mSelectCMD.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))
        mSelectCMD.Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))
        mSelectCMD.Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))
        mSelectCMD.Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16))
        mSelectCMD.Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))
        mSelectCMD.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))
        mSelectCMD.Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))
        mSelectCMD.Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))
        mSelectCMD.Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))
        mSelectCMD.Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))
        mSelectCMD.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))
        mSelectCMD.Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))
        mSelectCMD.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
        mSelectCMD.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))

        ' The Person, Business and AgencyRepresentatives elements are all read later whatever the
        ' entity type, so each must be present even when it does not match the type.
        Dim xmlEntity As XmlElement = CType(xmlContact.SelectSingleNode("Entity"), XmlElement)
        Dim entityType As String = xmlEntity.GetAttribute("Type")
        Dim xmlPerson As XmlElement = CType(xmlEntity.SelectSingleNode("Person"), XmlElement)
        Dim xmlBusiness As XmlElement = CType(xmlEntity.SelectSingleNode("Business"), XmlElement)
        Dim xmlRep As XmlElement = CType(xmlEntity.SelectSingleNode("AgencyRepresentatives"), XmlElement)
        'Dependent parameters
        Dim AgencyId As String
        Dim Title As String
        Dim BadgeNumber As String
        Dim ArrestedForceUsed As String
        Dim IsForce As String
        Dim HasInjuryInfo As String
        Dim hasArrestedInfo As String
        Dim hastressPasserInfo As String
        Dim hasrestrainingInfo As String
        Dim DateOfBirth As String
        Dim LastName As String
        Dim MiddleName As String
        Dim FirstName As String
        Dim Gender As String
        Dim Race As String
        Dim EyeColor As String
        Dim HairColor As String
        Dim Height As String
        Dim Weight As String
        Dim DLState As String
        Dim Business As String
        Dim DLNumber As String
        Dim SSNumber As String
        Dim First As String
        Dim Middle As String
        Dim Last As String
        Dim xmlOffenderForce As XmlElement
        Dim xmlInjuryInfo As XmlElement
        Dim xmlArrestInfo As XmlElement
        Dim xmlTressPasserInfo As XmlElement
        Dim xmlRestrainingInfo As XmlElement

        With mSelectCMD.Parameters
            ' @RecordDate is set only when ReportMainInfo carries a non-empty RecordDate;
            ' otherwise it stays unassigned.
            If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then
                ' When DateFormatOverride is configured, the date is first parsed as en-US. It is
                ' then rewritten in the override pattern and parsed again under a culture whose
                ' day and month order matches that pattern.
                If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
                    Dim currentCulture As New CultureInfo("en-US")
                    ' These assignments change the culture of the current thread for the rest of
                    ' its work, not just this block. The DateOfBirth parse further down therefore
                    ' runs under whichever culture is set here.
                    Thread.CurrentThread.CurrentCulture = currentCulture
                    Thread.CurrentThread.CurrentUICulture = currentCulture

                    Dim dtTemp As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))
                    Dim toCulture As String = Nothing
                    ' "d/M/yyyy" selects en-AU (day first). The three month-before-day patterns
                    ' select en-US.
                    If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                        toCulture = "en-AU"
                    ElseIf Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                        toCulture = "en-US"
                    End If
                    ' Any override value other than the four patterns leaves toCulture as Nothing,
                    ' and the CultureInfo constructor rejects that with an exception.
                    Dim ukCulture As New CultureInfo(toCulture)
                    Thread.CurrentThread.CurrentCulture = ukCulture
                    Thread.CurrentThread.CurrentUICulture = ukCulture

                    ' None of the override patterns contains a time, so the round trip through the
                    ' formatted string keeps the calendar date but drops the time of day.
                    .Item("@RecordDate").Value = Convert.ToDateTime(dtTemp.ToString(Page.Application("DateFormatOverride")))
                Else
                    ' With no override, the attribute is parsed under the thread's current
                    ' culture.
                    .Item("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
                End If
            End If

            .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
            ' Indexes 0 and 1 are @fk_User and @fk_Report. RecorderId must be integer text and
            ' ReportId must be GUID text, or CInt or the Guid constructor throws before the
            ' database is touched.
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            Dim g_contypeId As String
            Dim g_entitytype As String
            ' Index 2, @fk_ContactType, comes from Person/ContactType for persons and from
            ' Business/Type for businesses. An Id of "-1" or an empty Id leaves it unassigned.
            If entityType = "100" Then
                Dim xmlContactType As XmlElement = CType(xmlPerson.SelectSingleNode("ContactType"), XmlElement)
                g_contypeId = xmlContactType.GetAttribute("Id")

                If g_contypeId <> "-1" And g_contypeId <> "" Then
                    .Item(2).Value = CInt(g_contypeId)

                End If
            End If
            If entityType = "101" Then

                Dim xmlType As XmlElement = CType(xmlBusiness.SelectSingleNode("Type"), XmlElement)
                g_entitytype = xmlType.GetAttribute("Id")
                If g_entitytype <> "-1" And g_entitytype <> "" Then
                    .Item(2).Value = CInt(g_entitytype)

                End If
            End If
            ' Index 3, @fk_EntityType, is the raw Type attribute, so it must be numeric text for
            ' CInt to succeed.
            .Item(3).Value = CInt(entityType)
            'get first Name-Required
            First = xmlPerson.SelectSingleNode("ContactInformation/Name/FirstName").InnerText
            .Item(4).Value = First
            'get Middle Name

            Middle = xmlPerson.SelectSingleNode("ContactInformation/Name/MiddleName").InnerText
            .Item(5).Value = Middle
            'get last Name

            Last = xmlPerson.SelectSingleNode("ContactInformation/Name/LastName").InnerText
            .Item(6).Value = Last
            'get DOB
            DateOfBirth = xmlPerson.SelectSingleNode("ContactInformation/DateOfBirth").InnerText
            ' An empty DateOfBirth leaves the parameter unassigned. Otherwise it is parsed with
            ' the thread culture, which may already have been switched by the RecordDate logic
            ' above.
            If DateOfBirth <> String.Empty Then
                .Item(7).Value = DateTime.Parse(DateOfBirth)
            End If
            'Agency For the Second Name-Required
            First = xmlRep.SelectSingleNode("Name/First").InnerText
            .Item(8).Value = First

            'Middle
            Middle = xmlRep.SelectSingleNode("Name/Middle").InnerText
            .Item(9).Value = Middle
            'Last
            Last = xmlRep.SelectSingleNode("Name/Last").InnerText
            .Item(10).Value = Last

            ' Each lookup below (gender, race, hair, eye) treats an Id of "-1" as no selection and
            ' leaves its parameter unassigned; other Ids must be integer text.
            Dim xmlGender As XmlElement = CType(xmlPerson.SelectSingleNode("Description/Gender"), XmlElement)
            Gender = xmlGender.GetAttribute("Id")
            If Not Gender = "-1" AndAlso Gender IsNot String.Empty Then
                .Item(27).Value = CInt(Gender)
            End If
            Dim xmlRace As XmlElement = CType(xmlPerson.SelectSingleNode("Description/Race"), XmlElement)
            Race = xmlRace.GetAttribute("Id")
            If Not Race = "-1" AndAlso Race IsNot String.Empty Then
                .Item(28).Value = CInt(Race)
            End If
            'Hair Color
            Dim xmlHairColor As XmlElement = CType(xmlPerson.SelectSingleNode("Description/HairColor"), XmlElement)
            HairColor = xmlHairColor.GetAttribute("Id")
            If Not HairColor = "-1" AndAlso HairColor IsNot String.Empty Then
                .Item(29).Value = CInt(HairColor)
            End If
            Dim xmlEyeColor As XmlElement = CType(xmlPerson.SelectSingleNode("Description/EyeColor"), XmlElement)
            EyeColor = xmlEyeColor.GetAttribute("Id")
            If Not EyeColor = "-1" AndAlso EyeColor IsNot String.Empty Then
                .Item(30).Value = CInt(EyeColor)
            End If
            'Height
            Height = xmlPerson.SelectSingleNode("Description/Height").InnerText
            ' Height that is not numeric becomes DBNull instead of failing the insert. CInt on
            ' text parses it as a number and rounds, so "70.6" is sent as 71 and "tall" as DBNull.
            If Height IsNot String.Empty Then
                Try
                    .Item(31).Value = CInt(Height)
                Catch
                    .Item(31).Value = DBNull.Value
                End Try
            Else
                .Item(31).Value = DBNull.Value
            End If

            Weight = xmlPerson.SelectSingleNode("Description/Weight").InnerText
            ' Weight follows the same numeric rule as Height, but an empty Weight leaves the
            ' parameter unassigned rather than setting it to DBNull.
            If Weight IsNot String.Empty Then
                Try
                    .Item(32).Value = CInt(Weight)
                Catch
                    .Item(32).Value = DBNull.Value
                End Try
            End If
            'DL Number
            DLNumber = xmlPerson.SelectSingleNode("Description/DriverLicense/Number").InnerText
            If DLNumber IsNot String.Empty Then
                .Item(33).Value = DLNumber
            End If
            DLState = xmlPerson.SelectSingleNode("Description/DriverLicense/State").InnerText
            If DLState IsNot String.Empty Then
                .Item(34).Value = DLState
            End If
            ' The SSNumber value is read from inside the DriverLicense element and is assigned by
            ' name, @SSNumber, instead of by index.
            SSNumber = xmlPerson.SelectSingleNode("Description/DriverLicense/SocialSecurityId").InnerText
            If SSNumber IsNot String.Empty Then
                .Item("@SSNumber").Value = SSNumber
            End If
            ' Indexes 33 to 37 receive their text only when it is non-empty; otherwise they stay
            ' unassigned.
            Business = xmlBusiness.SelectSingleNode("Name").InnerText
            If Business IsNot String.Empty Then
                .Item(35).Value = Business
            End If

            Title = xmlRep.SelectSingleNode("Title").InnerText
            If Title IsNot String.Empty Then
                .Item(36).Value = Title
            End If

            'BadgeNumber
            BadgeNumber = xmlRep.SelectSingleNode("BadgeNumber").InnerText
            If BadgeNumber IsNot String.Empty Then
                .Item(37).Value = BadgeNumber
            End If

            'get agency id
            Dim xmlAgency As XmlElement = CType(xmlRep.SelectSingleNode("Agency"), XmlElement)
            AgencyId = xmlAgency.GetAttribute("Id")
            ' Index 38 is @fk_Agency, taken from the representative's Agency Id with the same "-1"
            ' rule as the other lookups.
            If AgencyId <> "-1" AndAlso AgencyId IsNot String.Empty Then
                .Item(38).Value = CInt(AgencyId)
            End If
            ' Index 39, @ProxyID, gets a fresh GUID on every insert and is not written back to the
            ' XML.
            .Item(39).Value = Guid.NewGuid
            'OffenderForce
            xmlArrestInfo = CType(xmlContact.SelectSingleNode("Arrested"), XmlElement)
            xmlInjuryInfo = CType(xmlContact.SelectSingleNode("InjuryInfo"), XmlElement)

            xmlTressPasserInfo = CType(xmlContact.SelectSingleNode("TressPasserInfo"), XmlElement)
            xmlRestrainingInfo = CType(xmlContact.SelectSingleNode("RestrainingInfo"), XmlElement)

            ' The offender-force Id is read from the Arrested element even when HasArrestedInfo is
            ' not "True", so that path must exist for every contact.
            xmlOffenderForce = CType(xmlArrestInfo.SelectSingleNode("OffenderForceUsed/ForceUsedByOffender"), XmlElement)
            ArrestedForceUsed = xmlOffenderForce.GetAttribute("Id")
            ' "-1" and an empty Id are skipped here.
            If Not ArrestedForceUsed = "-1" AndAlso ArrestedForceUsed <> "" Then
                .Item(40).Value = CInt(ArrestedForceUsed)
            End If
            ' IsForce holds the force comment text here and is later reused for the HasForcedInfo
            ' flag; an empty comment is sent as DBNull.
            IsForce = xmlArrestInfo.SelectSingleNode("ForceComment").InnerText
            If IsForce IsNot String.Empty Then
                .Item("@ForceComments").Value = IsForce
            Else
                .Item("@ForceComments").Value = DBNull.Value
            End If
            'Injury exists
            HasInjuryInfo = xmlInjuryInfo.GetAttribute("HasInjuryInfo")
            ' The five flag parameters (indexes 41 to 45) are always set to True or False and
            ' never left unassigned, unlike the lookup parameters above.
            If HasInjuryInfo = "True" Then
                .Item(41).Value = True
            Else : .Item(41).Value = False
            End If
            ' override if arrest exist
            hasArrestedInfo = xmlArrestInfo.GetAttribute("HasArrestedInfo")
            If hasArrestedInfo = "True" Then
                .Item(42).Value = True
            Else : .Item(42).Value = False
            End If

            IsForce = xmlArrestInfo.GetAttribute("HasForcedInfo")
            If IsForce = "True" Then
                .Item(43).Value = True
            Else : .Item(43).Value = False
            End If
            ' tressPasser 
            hastressPasserInfo = xmlTressPasserInfo.GetAttribute("HasTressPasserInfo")
            If hastressPasserInfo = "True" Then
                .Item("@IsTrespasser").Value = True
            Else : .Item("@IsTrespasser").Value = False
            End If

            ' Restrained
            hasrestrainingInfo = xmlRestrainingInfo.GetAttribute("HasRestrainingInfo")
            If hasrestrainingInfo = "True" Then
                .Item("@IsRestrained").Value = True
            Else : .Item("@IsRestrained").Value = False
            End If

        End With
        ' The first column of the procedure's first row is taken as the new entity id. If no row
        ' comes back, CInt(Nothing) yields 0 and "0" is written to the XML.
        Try
            Sqlconnection1.Open()
            Dim id As Integer = CInt(mSelectCMD.ExecuteScalar())
            ' The id is stored twice, as NewentityId on the contact and NewId on the entity. These
            ' attributes are how the following UpdateEntityXml call in the same loop sees the
            ' inserted row.
            xmlContact.SetAttribute("NewentityId", CStr(id))
            xmlEntity.SetAttribute("NewId", CStr(id))
            Sqlconnection1.Close()
        Finally
            ' The Finally block closes the shared connection if an exception left it open; the
            ' exception itself still propagates to SyncContactsXml, which does not catch it.
            If Sqlconnection1.State = Data.ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
#End Region

End Class
