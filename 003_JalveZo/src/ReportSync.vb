Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Net.Mail
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports ZENMERELConnections
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Web
Imports CrystalDecisions.Shared
Imports CESIconstants.Constants
Imports ZENMEREL.Extensions
Imports System.Web.UI.Page
Imports System.Data
Imports System.Globalization
Imports System.Threading
Imports System.Linq

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "Entity Sync Code"


    ''' <summary>
    ''' Pushes one contact's entity data from the report XML into the database through the
    ''' EntityUpdate procedure. It builds the full parameter list first, then fills values by
    ''' reading the contact's Entity element and its Person, Business and AgencyRepresentatives
    ''' children, plus the contact's Arrested, InjuryInfo, TressPasserInfo and RestrainingInfo
    ''' children. A parameter given no Value is sent as default, so the procedure's own default
    ''' applies. Each of these child nodes must be present, because the code calls members on them
    ''' without checking for Nothing.
    ''' </summary>
    Private Sub UpdateEntityXml(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        ' Sqlconnection1 is shared by every method here, so each method resets its connection
        ' string before use. That is only allowed while the connection is closed, which is why
        ' every method closes it before returning.
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        Dim sContactType As String
        Dim cmd As New SqlClient.SqlCommand
        cmd.Parameters.Clear()

        ' Values are later assigned by position, so the order of these Add calls fixes the meaning
        ' of each index: 0 is @fk_User, 1 @pk_entity, 24 @fk_Gender, 28 @Height, 32 @Business, 38
        ' @fk_Agency, 39 @fk_OffenderForce and 43 to 45 the injured, arrested and force-used
        ' flags. Inserting or moving a parameter shifts every index after it and silently sends
        ' values to the wrong fields.
        With cmd

            .CommandText = "dbo.[EntityUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1


            .Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_entity", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_ContactType", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_EntityType", System.Data.SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@FirstName", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@MiddleName", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@LastName", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@DateOfBirth", System.Data.SqlDbType.VarChar, 50))

            .Parameters.Add(New SqlParameter("@StreetNumber", System.Data.SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@fk_Direction", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Street", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@fk_StreetType", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Apartment", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@City", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@State", System.Data.SqlDbType.VarChar, 5))
            .Parameters.Add(New SqlParameter("@ZIP", System.Data.SqlDbType.VarChar, 20))


            .Parameters.Add(New SqlParameter("@BusinessStreetNumber", System.Data.SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@Businessfk_Direction", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@BusinessStreet", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Businessfk_StreetType", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@BusinessApartment", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BusinessCity", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BusinessState", System.Data.SqlDbType.VarChar, 5))
            .Parameters.Add(New SqlParameter("@BusinessZIP", System.Data.SqlDbType.VarChar, 20))


            .Parameters.Add(New SqlParameter("@fk_Gender", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Race", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_HairColor", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_EyeColor", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Height", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Weight", System.Data.SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@DriversLicenseNumber", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@DriversLicenseState", System.Data.SqlDbType.VarChar, 50))

            .Parameters.Add(New SqlParameter("@Business", System.Data.SqlDbType.VarChar, 50))

            .Parameters.Add(New SqlParameter("@Title", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyFirstName", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyMiddleName", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyLastName", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BadgeNumber", System.Data.SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@fk_Agency", System.Data.SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@fk_OffenderForce", System.Data.SqlDbType.Int, 4))


            .Parameters.Add(New SqlParameter("@timeArrived", System.Data.SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@TimeDeparted", System.Data.SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@ArrivalNote", System.Data.SqlDbType.VarChar, 500))

            .Parameters.Add(New SqlParameter("@IsInjured", System.Data.SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsArrested", System.Data.SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsForceUsed", System.Data.SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsTrespasser", System.Data.SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsRestrained", System.Data.SqlDbType.Bit, 1))

            .Parameters.Add(New SqlParameter("@SSNumber", System.Data.SqlDbType.VarChar, 40))

            .Parameters.Add(New SqlParameter("@ForceComments", System.Data.SqlDbType.VarChar, 500))

            .Parameters.Add(New SqlParameter("@EncryptionKey", System.Data.SqlDbType.VarChar, 50))

        End With

        ' Fill Values for @fk_ContactType

        Dim xmlPerson, xmlBusiness, xmlAgencyRepresentatives As XmlElement
        Dim elmEntity As XmlElement

        ' The Type attribute of the Entity element is the entity type code. It decides which node
        ' supplies the contact type, and it is also sent as @pk_EntityType.
        elmEntity = xmlContact.SelectSingleNode("Entity")
        sContactType = elmEntity.GetAttribute("Type")

        xmlPerson = elmEntity.SelectSingleNode("Person")
        xmlBusiness = elmEntity.SelectSingleNode("Business")
        xmlAgencyRepresentatives = elmEntity.SelectSingleNode("AgencyRepresentatives")

        With cmd.Parameters

            ' Fill Values for Encryption key

            .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
            ' RecorderId from ReportMainInfo identifies the user who made the change. It must be
            ' numeric, or CType throws before any database work.
            .Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            ' Contacts created offline carry their key in NewentityId, and existing ones carry it
            ' in entityId. Only the exact text "False" selects entityId. A missing attribute reads
            ' as an empty string and falls through to NewentityId.
            Dim bExists As String = xmlContact.GetAttribute("IsNewContact")
            If bExists = "False" Then
                .Item(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Else
                .Item(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
            End If

            ' Type "100" takes the contact type from Person/ContactType. Type "101" takes it from
            ' Business/Type. For any other type code, @fk_ContactType gets no value.
            If sContactType = "100" Then

                Dim xmlContactType As XmlElement = xmlPerson.SelectSingleNode("ContactType")
                Dim sconTactTypeId As String = xmlContactType.GetAttribute("Id")
                ' An Id of "-1" or empty means nothing was chosen in the list, so the parameter
                ' stays unset instead of sending -1.
                If Not sconTactTypeId = "-1" And Not sconTactTypeId = "" Then
                    .Item(2).Value = CType(sconTactTypeId, Integer)
                End If

            End If

            If sContactType = "101" Then
                Dim xmlContactType As XmlElement = xmlBusiness.SelectSingleNode("Type")
                Dim sconTactTypeId As String = xmlContactType.GetAttribute("Id")
                If Not sconTactTypeId = "-1" And Not sconTactTypeId = "" Then
                    .Item(2).Value = CType(sconTactTypeId, Integer)
                End If
            End If

            ' The type code is converted as a whole, so "101" becomes 101. A non-numeric Type
            ' attribute throws InvalidCastException at this point.
            .Item(3).Value = CType(sContactType, Integer)

            Dim sFirstName, sLastName, sMiddleName As String
            ' Person name fields are read for every entity type, so the Person node and its
            ' ContactInformation/Name children must exist even for a business contact.
            sFirstName = xmlPerson.SelectSingleNode("ContactInformation/Name/FirstName").InnerText
            If sFirstName IsNot String.Empty Then .Item(4).Value = sFirstName

            sMiddleName = xmlPerson.SelectSingleNode("ContactInformation/Name/MiddleName").InnerText
            If sMiddleName IsNot String.Empty Then .Item(5).Value = sMiddleName

            sLastName = xmlPerson.SelectSingleNode("ContactInformation/Name/LastName").InnerText
            If sLastName IsNot String.Empty Then .Item(6).Value = sLastName

            Dim sDateOfBirth As String = xmlPerson.SelectSingleNode("ContactInformation/DateOfBirth").InnerText
            ' The date of birth is parsed with the current thread culture. Text the culture cannot
            ' read throws FormatException, and the database call never runs.
            If sDateOfBirth IsNot String.Empty Then .Item(7).Value = DateTime.Parse(sDateOfBirth)



            ' Gender
            Dim elmItem As XmlElement = xmlPerson.SelectSingleNode("Description/Gender")
            Dim sID As String = elmItem.GetAttribute("Id")
            ' Gender, race, hair and eye colour all follow the same rule: the list Id goes into
            ' its positional parameter, except the "-1" no-selection value or an empty Id.
            If Not sID = "-1" AndAlso sID IsNot String.Empty Then
                .Item(24).Value = CType(sID, Integer)

            End If

            ' Race
            elmItem = xmlPerson.SelectSingleNode("Description/Race")
            Dim sRace As String = elmItem.GetAttribute("Id")
            If Not sRace = "-1" AndAlso sRace IsNot String.Empty Then
                .Item(25).Value = CType(sRace, Integer)
            End If

            ' HairColor
            elmItem = xmlPerson.SelectSingleNode("Description/HairColor")
            sID = elmItem.GetAttribute("Id")
            If Not sID = "-1" AndAlso sID IsNot String.Empty Then
                .Item(26).Value = CType(sID, Integer)
            End If

            'EyeColor
            elmItem = xmlPerson.SelectSingleNode("Description/EyeColor")
            Dim sEyeColor As String = elmItem.GetAttribute("Id")
            If Not sEyeColor = "-1" AndAlso sEyeColor IsNot String.Empty Then
                .Item(27).Value = CType(sEyeColor, Integer)
            End If

            ' Height goes through CType. Text that is not numeric, such as text containing feet
            ' and inches marks, is caught and sent as DBNull. Numeric text like "175" is sent as
            ' 175.
            Dim sHeight As String = xmlPerson.SelectSingleNode("Description/Height").InnerText
            If sHeight IsNot String.Empty Then
                Try
                    .Item(28).Value = CType(sHeight, Integer)
                Catch
                    .Item(28).Value = DBNull.Value
                End Try
            Else
                .Item(28).Value = DBNull.Value
            End If

            ' Weight uses the same conversion and falls back to DBNull on failure. With empty text
            ' it gets no value at all, unlike Height, which sends DBNull.
            Dim sWeight As String = xmlPerson.SelectSingleNode("Description/Weight").InnerText
            If sWeight IsNot String.Empty Then
                Try
                    .Item(29).Value = CType(sWeight, Integer)
                Catch
                    .Item(29).Value = DBNull.Value
                End Try
            End If

            Dim sLicenseNumber As String = xmlPerson.SelectSingleNode("Description/DriverLicense/Number").InnerText
            If sLicenseNumber IsNot String.Empty Then .Item(30).Value = sLicenseNumber

            Dim sLicenseState As String = xmlPerson.SelectSingleNode("Description/DriverLicense/State").InnerText
            If sLicenseState IsNot String.Empty Then .Item(31).Value = sLicenseState

            ' The social security number comes from under DriverLicense in the XML and is assigned
            ' by name, not by index.
            Dim sSSNumber As String = xmlPerson.SelectSingleNode("Description/DriverLicense/SocialSecurityId").InnerText
            If sSSNumber IsNot String.Empty Then .Item("@SSNumber").Value = sSSNumber

            ' The business name and the agency representative fields are read for every contact.
            ' The Business and AgencyRepresentatives nodes therefore have to exist in all cases.
            Dim sBusiness As String = xmlBusiness.SelectSingleNode("Name").InnerText
            If sBusiness IsNot String.Empty Then .Item(32).Value = sBusiness

            Dim sTitle As String = xmlAgencyRepresentatives.SelectSingleNode("Title").InnerText
            If sTitle IsNot String.Empty Then .Item(33).Value = sTitle

            Dim sFirst As String = xmlAgencyRepresentatives.SelectSingleNode("Name/First").InnerText
            If sFirst IsNot String.Empty Then .Item(34).Value = sFirst

            Dim sMiddle As String = xmlAgencyRepresentatives.SelectSingleNode("Name/Middle").InnerText
            If sMiddle IsNot String.Empty Then .Item(35).Value = sMiddle

            Dim sLast As String = xmlAgencyRepresentatives.SelectSingleNode("Name/Last").InnerText
            If sLast IsNot String.Empty Then .Item(36).Value = sLast

            Dim sBadgeNumber As String = xmlAgencyRepresentatives.SelectSingleNode("BadgeNumber").InnerText
            If sBadgeNumber IsNot String.Empty Then .Item(37).Value = sBadgeNumber

            ' Agency uses the same "-1" or empty sentinel as the other list fields, and it lands
            ' in @fk_Agency at index 38.
            elmItem = CType(xmlAgencyRepresentatives.SelectSingleNode("Agency"), XmlElement)
            Dim sAgencyID As String = elmItem.GetAttribute("Id")
            If Not sAgencyID = "-1" AndAlso sAgencyID IsNot String.Empty Then
                .Item(38).Value = CType(sAgencyID, Integer)
            End If

            'Added Fo Interviewee Arrested Info
            Dim xmlArrest As XmlElement = xmlContact.SelectSingleNode("Arrested")
            ' These four child elements of the contact supply the force details and the injured,
            ' arrested, trespasser and restrained flags. Each must be present, or the attribute
            ' reads below throw NullReferenceException.
            Dim xmlInjury As XmlElement = xmlContact.SelectSingleNode("InjuryInfo")
            Dim xmlTresspasser As XmlElement = xmlContact.SelectSingleNode("TressPasserInfo")
            Dim xmlRestraining As XmlElement = xmlContact.SelectSingleNode("RestrainingInfo")
            ' The offender's force type is a list Id taken from
            ' Arrested/OffenderForceUsed/ForceUsedByOffender, and it goes to @fk_OffenderForce at
            ' index 39.
            elmItem = xmlArrest.SelectSingleNode("OffenderForceUsed/ForceUsedByOffender")
            sID = elmItem.GetAttribute("Id")
            If Not sID = "-1" AndAlso sID IsNot String.Empty Then
                .Item(39).Value = CType(sID, Integer)
            End If
            ' Force comments are cleared explicitly with DBNull when empty, so a previously saved
            ' comment is overwritten rather than left to the procedure's default.
            Dim sComments As String = xmlArrest.SelectSingleNode("ForceComment").InnerText
            If sComments IsNot String.Empty Then
                .Item("@ForceComments").Value = sComments
            Else
                .Item("@ForceComments").Value = DBNull.Value
            End If
            ' Each flag is a Bit that becomes True only for the exact attribute text "True".
            ' "true", "1" or a missing attribute all give False.
            Dim sIsInjured As String = xmlInjury.GetAttribute("HasInjuryInfo")
            If sIsInjured = "True" Then
                .Item(43).Value = True
            Else
                .Item(43).Value = False
            End If
            Dim sIsArrested As String = xmlArrest.GetAttribute("HasArrestedInfo")
            If sIsArrested = "True" Then
                .Item(44).Value = True
            Else
                .Item(44).Value = False
            End If
            Dim sIsForceUsed As String = xmlArrest.GetAttribute("HasForcedInfo")
            If sIsForceUsed = "True" Then
                .Item(45).Value = True
            Else
                .Item(45).Value = False
            End If

            Dim sIsTrespasser As String = xmlTresspasser.GetAttribute("HasTressPasserInfo")
            If sIsTrespasser = "True" Then
                .Item("@IsTrespasser").Value = True
            Else
                .Item("@IsTrespasser").Value = False
            End If
            Dim sIsRestrained As String = xmlRestraining.GetAttribute("HasRestrainingInfo")
            If sIsRestrained = "True" Then
                .Item("@IsRestrained").Value = True
            Else
                .Item("@IsRestrained").Value = False
            End If

        End With

        ' The connection is opened only for the single call. Finally closes it if ExecuteNonQuery
        ' threw, which leaves the shared connection closed for the next method either way.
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

    ''' <summary>
    ''' Removes the contact's entity row through EntityDelete. It uses the same user and entity-key
    ''' rules as UpdateEntityXml: RecorderId for the user, and entityId or NewentityId depending on
    ''' IsNewContact.
    ''' </summary>
    Private Sub DeleteEntity(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[EntityDelete]"
        cmd.Parameters.Clear()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Sqlconnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Entity", System.Data.SqlDbType.Int, 4))

        cmd.Parameters.Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Dim bExists As String = xmlContact.GetAttribute("IsNewContact")
        ' Only "False" picks the stored entityId. Any other value, including an empty one, uses
        ' NewentityId, which must then hold an integer.
        If bExists = "False" Then
            cmd.Parameters.Item(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
        Else
            cmd.Parameters.Item(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End If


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


    ''' <summary>
    ''' Saves the arrest details of one contact through EntityArrestUpdate, then syncs the officer
    ''' force rows for the same contact. The arrest fields come from the Arrested/ArrestInfo
    ''' element, which must exist.
    ''' </summary>
    Private Sub SyncArrestXml(ByVal xmlArrested As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[EntityArrestUpdate]"
        cmd.Parameters.Clear()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Sqlconnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", System.Data.SqlDbType.Int, 4))

        cmd.Parameters.Add(New SqlParameter("@ArrestReason", System.Data.SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@ArrestResisted", System.Data.SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@ArrestHandcuffsUsed", System.Data.SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@ArrestTime", System.Data.SqlDbType.SmallDateTime, 4))
        cmd.Parameters.Add(New SqlParameter("@Arrested", System.Data.SqlDbType.Bit, 1))

        cmd.Parameters.Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Dim bExists As String = xmlContact.GetAttribute("IsNewContact")
        If bExists = "False" Then
            cmd.Parameters.Item(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
        Else
            cmd.Parameters.Item(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End If


        ' ArrestInfo must contain ReasonForArrest, SubjectResist, HandcuffsUsed, DateOfArrest with
        ' Date and Time, and WasSubjectArrested. A missing one makes the member call on Nothing
        ' throw.
        Dim xmlArrestinfo As XmlElement = xmlArrested.SelectSingleNode("ArrestInfo")
        Dim sReasonFArrest As String = xmlArrestinfo.SelectSingleNode("ReasonForArrest").InnerText
        If sReasonFArrest IsNot String.Empty Then
            cmd.Parameters.Item(2).Value = sReasonFArrest
        End If

        Dim xmlSubjectResist As XmlElement = xmlArrestinfo.SelectSingleNode("SubjectResist")
        Dim sSubjectResist As String = xmlSubjectResist.GetAttribute("Id")
        ' Resisted, handcuffs and arrested are list Ids converted to integers for Bit parameters.
        ' The "-1" or empty no-selection value leaves the parameter unset.
        If sSubjectResist <> "-1" AndAlso sSubjectResist <> "" Then
            cmd.Parameters.Item(3).Value = CType(sSubjectResist, Integer)
        End If

        Dim xmlHandCuffsUsed As XmlElement = xmlArrestinfo.SelectSingleNode("HandcuffsUsed")
        Dim sHandCuffsUsed As String = xmlHandCuffsUsed.GetAttribute("Id")

        If sHandCuffsUsed <> "-1" AndAlso sHandCuffsUsed <> "" Then
            cmd.Parameters.Item(4).Value = CType(sHandCuffsUsed, Integer)
        End If


        Dim xmlDateOfArrest As XmlElement = xmlArrestinfo.SelectSingleNode("DateOfArrest")
        Dim sDate As String = xmlDateOfArrest.SelectSingleNode("Date").InnerText
        Dim sTime As String = xmlDateOfArrest.SelectSingleNode("Time").InnerText
        ' The time is normalised before the date check, so a four-digit time such as "1430"
        ' becomes an hour and minute string with AM or PM before being joined to the date.
        sTime = CheckTimeFormat(sTime)
        ' Date and time together are parsed as one value. A date alone is parsed without a time. A
        ' time with no date leaves @ArrestTime unset, because there is nothing to attach it to.
        If sDate IsNot String.Empty AndAlso sTime IsNot String.Empty Then
            Dim sDateTime As String = sDate & " " & sTime
            ' Date.Parse uses the current thread culture, so the order of day and month in the
            ' Date text must match that culture.
            cmd.Parameters.Item(5).Value = Date.Parse(sDateTime)

        ElseIf sDate IsNot String.Empty Then

            Dim s2 As String = sDate

            cmd.Parameters.Item(5).Value = Date.Parse(s2)

        End If

        Dim xmlWaSSubjArrested As XmlElement = xmlArrestinfo.SelectSingleNode("WasSubjectArrested")
        Dim sWaSsubjArrested As String = xmlWaSSubjArrested.GetAttribute("Id")
        If sWaSsubjArrested <> "-1" AndAlso sWaSsubjArrested <> "" Then
            cmd.Parameters.Item(6).Value = CType(sWaSsubjArrested, Integer)
        End If


        Try
            Sqlconnection1.Open()
            cmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()
            End If
        End Try

        ' This is called only after the connection has been closed. SyncOfficerForceUsed reuses
        ' the same Sqlconnection1 and would fail to reset its connection string while it was still
        ' open.
        SyncOfficerForceUsed(xmlArrested, xmlContact, xmlReportMainInfo)
    End Sub

    ''' <summary>
    ''' Walks every Force element under Arrested/OfficerForceUsed and applies its pending change.
    ''' Rows not yet saved are inserted, and rows marked deleted are removed. An empty list runs the
    ''' loop zero times.
    ''' </summary>
    Private Sub SyncOfficerForceUsed(ByVal xmlArrested As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim xmlOfficerForce As XmlElement = xmlArrested.SelectSingleNode("OfficerForceUsed")
        Dim xmlForceNodeList As XmlNodeList = xmlOfficerForce.SelectNodes("Force")
        Dim RowCount As Object = xmlForceNodeList.Count
        Dim i As Integer

        ' RowCount is the node count, so with 3 Force elements the loop visits indexes 0, 1 and 2.
        ' With none it runs from 0 to -1 and does nothing.
        For i = 0 To RowCount - 1

            Dim xmlForce As XmlElement = xmlForceNodeList.Item(i)
            Dim sIsUpdatedDb As String = xmlForce.GetAttribute("IsUpdatedDB")
            Dim sIsDeleted As String = xmlForce.GetAttribute("IsDeleted")
            ' Insert runs before delete on purpose. A row that is both unsaved and deleted is
            ' first inserted, which writes its new database Id into the element, and then deleted
            ' by that same Id.
            If sIsUpdatedDb = "False" Then
                InsertOfficerForce(xmlForce, xmlContact, xmlReportMainInfo)
            End If
            If sIsDeleted = "True" Then
                DeleteOfficerForce(xmlForce, xmlReportMainInfo)
            End If

        Next

    End Sub



    ''' <summary>
    ''' Inserts one officer force row for the contact through EntityOfficerForceInsert. It records
    ''' the key the procedure returns back onto the Force element.
    ''' </summary>
    Private Sub InsertOfficerForce(ByVal xmlForce As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmd As New SqlClient.SqlCommand


        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.CommandText = "dbo.[EntityOfficerForceInsert]"

        cmd.Parameters.Clear()

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Sqlconnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Force", System.Data.SqlDbType.Int, 4))

        cmd.Parameters.Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Dim bExists As String = xmlContact.GetAttribute("IsNewContact")

        If bExists = "False" Then
            cmd.Parameters.Item(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
        Else
            cmd.Parameters.Item(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End If

        ' fk_Force must be an integer attribute on the Force element, or CType throws before the
        ' insert.
        cmd.Parameters.Item(2).Value = CType(xmlForce.GetAttribute("fk_Force"), Integer)

        Try
            Sqlconnection1.Open()
            ' The procedure must return a value as its first column. If ExecuteScalar returns
            ' Nothing, ToString throws, the Id attribute is not written, and Finally still closes
            ' the connection.
            Dim sOffenderForceId As String = cmd.ExecuteScalar.ToString
            Sqlconnection1.Close()
            ' Writing the new key into Id is what lets DeleteOfficerForce, called right after for
            ' deleted rows, find this row.
            xmlForce.SetAttribute("Id", sOffenderForceId)

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one officer force row by the key held in the Force element's Id attribute. An empty
    ''' or non-numeric Id throws InvalidCastException before the database is reached.
    ''' </summary>
    Private Sub DeleteOfficerForce(ByVal xmlForce As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[EntityOfficerForceDelete]"
        cmd.Parameters.Clear()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Sqlconnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_EntityOffenderForceUsedByOfficer", System.Data.SqlDbType.Int, 4))

        cmd.Parameters.Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        cmd.Parameters.Item(1).Value = CType(xmlForce.GetAttribute("Id"), Integer)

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



    'XML Method
    Friend Sub InsertDigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
        ' Inserts one digital media file from the report XML through DigitalMediaInsert. Along the
        ' way it works out the record date in the configured format, the media key, and the
        ' database id of the owning vehicle, property, entity, animal or report.
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim sqlCommand As New SqlCommand
        Dim fk_DigitalMedia As Guid = Guid.NewGuid
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        With sqlCommand
            .CommandText = "dbo.[DigitalMediaInsert]"
            .Parameters.Clear()
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@extension", SqlDbType.VarChar, 4))
            .Parameters.Add(New SqlParameter("@parentID", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Detail", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@fk_itemType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Contenttype", SqlDbType.VarChar, 150))
            .Parameters.Add(New SqlParameter("@title", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@FormerFileName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
            .Parameters.Add(New SqlParameter("@DefaultText", SqlDbType.VarChar, 50))

            ' If RecordDate is empty or missing, @RecordDate gets no value and the procedure's
            ' default applies.
            If Not ((xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing) Or (xmlReportMainInfo.GetAttribute("RecordDate") = "")) Then

                '*************************************  GetDateFormatByApplication    *******
                If (Me.Page.Application("DateFormatOverride") <> Nothing And Me.Page.Application("DateFormatOverride") <> "") Then

                    '************************    GetCulture Info – Current Date     ***********************************
                    Dim CurrentC As CultureInfo = New CultureInfo("en-US")
                    ' The thread culture is first forced to en-US so that the stored RecordDate
                    ' text is read month first, whatever culture the request started with.
                    Thread.CurrentThread.CurrentCulture = CurrentC
                    Thread.CurrentThread.CurrentUICulture = CurrentC
                    Dim dtRecordDate As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))

                    Dim DateFormat As String
                    ' Only four override strings are mapped: "d/M/yyyy" gives en-AU, and
                    ' "M/d/yyyy", "yyyy/MM/dd" and "yyyy/M/d" give en-US. These cultures are then
                    ' used both to write and to re-read the date.
                    If Me.Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                        DateFormat = "en-AU"


                    Else
                        If Me.Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                            DateFormat = "en-US"
                        End If
                    End If

                    '************************    Make Specific Culture Info with specific DateFormatOverride    **************
                    Dim C As CultureInfo = New CultureInfo(DateFormat)
                    ' The thread culture stays set to this culture after the method returns. Later
                    ' parsing on the same thread therefore uses it too.
                    Thread.CurrentThread.CurrentCulture = C
                    Thread.CurrentThread.CurrentUICulture = C

                    ' The date is formatted with the override pattern and parsed back under the
                    ' matching culture. With "d/M/yyyy", a date read as month 3 day 4 is written
                    ' day first under en-AU and read back day first, so it keeps month 3 day 4.
                    .Parameters("@RecordDate").Value = Convert.ToDateTime(dtRecordDate.ToString(Me.Page.Application("DateFormatOverride")))

                Else
                    ' With no override configured, the attribute is parsed directly with the
                    ' current thread culture.
                    .Parameters("@RecordDate").Value = DateTime.Parse((xmlReportMainInfo.GetAttribute("RecordDate")))

                End If

            End If
            ' These fixed values fill @DefaultText and, below, @Contenttype and @FormerFileName.
            ' They do not depend on the file element.
            .Parameters("@DefaultText").Value = "No Title"
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            ' The media key is the FileName attribute when present, otherwise Id. Either must be
            ' GUID text, or the Guid constructor throws FormatException.
            If xmlFile.GetAttribute("FileName") IsNot String.Empty Then
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("FileName"))
            Else
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("Id"))
            End If

            .Parameters(2).Value = xmlFile.GetAttribute("Extension")
            Dim ParentId As String = xmlFile.GetAttribute("ParentId")
            ' The parent is whichever element anywhere in the report has an Id equal to the file's
            ' ParentId. With several matches, the first in document order wins.
            Dim xParent As XmlElement = xmlReport.SelectSingleNode("//*[@Id = '" & ParentId & "']")
            Dim digitalMediaCategory As String = xmlFile.GetAttribute("ItemType")
            Dim isNewVehicle, isNewProperty, isNewEntity, isNewAnimal As String
            If Not xParent Is Nothing Then
                ' ItemType picks which flag to check: 104 uses IsNewVehicle, 105 IsNewProperty,
                ' 106 IsNewEntity and 121 IsNewAnimal. A parent created offline is sent by its
                ' NewId, and an existing one by its Id.
                Select Case digitalMediaCategory
                    Case 104
                        isNewVehicle = xParent.GetAttribute("IsNewVehicle")
                        If isNewVehicle = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    Case 105
                        isNewProperty = xParent.GetAttribute("IsNewProperty")
                        If isNewProperty = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    Case 106
                        isNewEntity = xParent.GetAttribute("IsNewEntity")
                        If isNewEntity = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    Case 121
                        isNewAnimal = xParent.GetAttribute("IsNewAnimal")
                        If isNewAnimal = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    ' For item type 107 the parent is the report itself, so its ReportId attribute
                    ' is sent as the parent id.
                    Case 107
                        ParentId = xParent.GetAttribute("ReportId")

                End Select
            Else
                ' When no element has a matching Id, the lookup is retried by ReportId. ParentId
                ' itself is left unchanged and is sent as given in the file element.
                xParent = xmlReport.SelectSingleNode("//*[@ReportId = '" & ParentId & "']")
            End If
            .Parameters(3).Value = ParentId
            .Parameters(4).Value = xmlFile.GetAttribute("Description")
            ' ItemType must be numeric. "104" becomes 104 for @fk_itemType, and an empty value
            ' throws here.
            .Parameters(5).Value = CType(digitalMediaCategory, Integer)
            .Parameters(6).Value = "image/pjpeg"
            .Parameters(7).Value = xmlFile.GetAttribute("Title")
            .Parameters(8).Value = ""

            Try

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
    ''' <summary>
    ''' Updates the description and title of an existing media file through DigitalMediaUpdate. It
    ''' uses the same FileName-or-Id GUID key as the insert, so both resolve the same row.
    ''' </summary>
    Friend Sub UpdatedigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandText = "dbo.[DigitalMediaUpdate]"
            .Parameters.Clear()
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@Detail", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@title", SqlDbType.VarChar, 50))


            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            ' FileName wins over Id when it is not empty. The chosen text must be GUID text.
            If xmlFile.GetAttribute("FileName") IsNot String.Empty Then
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("FileName"))
            Else
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("Id"))
            End If
            .Parameters(2).Value = xmlFile.GetAttribute("Description")
            .Parameters(3).Value = xmlFile.GetAttribute("Title")

            Try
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
    ''' <summary>
    ''' Removes a media file through DigitalMediaDelete, using the same FileName-or-Id GUID key and
    ''' RecorderId user as the insert and update.
    ''' </summary>
    Friend Sub DeleteDigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim newConnection As New SqlConnection
        Dim sqlCommand As New SqlCommand
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)

        With sqlCommand
            .CommandText = "dbo.[DigitalMediaDelete]"
            .Parameters.Clear()
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            If xmlFile.GetAttribute("FileName") IsNot String.Empty Then
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("FileName"))
            Else
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("Id"))
            End If


            Try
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

    ''' <summary>
    ''' Saves the report's whole CustomFields element as one XML string through CustomFieldSave. It
    ''' is keyed by group, user and report, so every custom field value is sent in one call.
    ''' </summary>
    Private Sub SyncCustomFieldXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlCustomField As XmlElement = xmlReport.SelectSingleNode("CustomFields")
        ' A report without a CustomFields element skips the save entirely. No command is built and
        ' the connection is not touched.
        If Not xmlCustomField Is Nothing Then
            'Get Custom Fields XML to Save
            Dim strXML As String = xmlCustomField.OuterXml

            'Set up connection and command
            Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
            Dim sqlCommand As New SqlCommand
            ' ReportId must be GUID text and GroupId an integer. Both are converted before the
            ' connection opens, so bad values throw without any database work.
            Dim rprtId As New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            Dim grpId As Integer = CType(xmlReportMainInfo.GetAttribute("GroupId"), Integer)

            With sqlCommand
                'SQL Command Structure
                .CommandText = "[dbo].[CustomFieldSave]"
                .Parameters.Clear()
                .CommandType = CommandType.StoredProcedure
                .Connection = Sqlconnection1

                'Paramaters
                .Parameters.Add(New SqlParameter("@GroupId", SqlDbType.Int, 4))
                .Parameters.Add(New SqlParameter("@UserId", SqlDbType.Int, 4))
                .Parameters.Add(New SqlParameter("@ReportId", SqlDbType.UniqueIdentifier))
                .Parameters.Add(New SqlParameter("@strXML", SqlDbType.NText))

                'items
                Dim sqlParams As SqlParameterCollection = .Parameters
                sqlParams(0).Value = grpId
                sqlParams(1).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                sqlParams(2).Value = rprtId
                ' OuterXml includes the CustomFields element itself, not just its children, so the
                ' procedure receives the complete fragment with its root tag.
                sqlParams(3).Value = strXML
                sqlParams = Nothing

                ' There is no Close inside the try. Finally closes the connection on both success
                ' and failure.
                Try
                    Sqlconnection1.Open()
                    .ExecuteNonQuery()
                Finally
                    If Sqlconnection1.State = ConnectionState.Open Then
                        Sqlconnection1.Close()
                    End If
                End Try
            End With
        End If
    End Sub

    ''' <summary>
    ''' Walks Narratives/Nodes/Narrative in document order and saves each narrative. If Narratives
    ''' or Nodes is missing, nothing is done.
    ''' </summary>
    Private Sub SyncNarrativeXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim xmlNarratives As XmlElement = xmlReport.SelectSingleNode("Narratives")
        If Not xmlNarratives Is Nothing Then
            Dim xmlNodes As XmlElement = xmlNarratives.SelectSingleNode("Nodes")
            If Not xmlNodes Is Nothing Then
                Dim xmlNarrativeList As XmlNodeList = xmlNodes.SelectNodes("Narrative")
                Dim NodeCount As Integer = xmlNarrativeList.Count
                For index As Integer = 0 To NodeCount - 1
                    Dim xmlNarrative As XmlElement = xmlNarrativeList(index)
                    Dim IsUpdatedDB As String = xmlNarrative.GetAttribute("IsUpdatedDB")
                    Dim IsDeleted As String = xmlNarrative.GetAttribute("IsDeleted")
                    ' Only the exact "False" value of IsUpdatedDB inserts. Any other value,
                    ' including "True" or a missing attribute, is sent as an update.
                    If IsUpdatedDB = "False" Then
                        InsertNarrativeXml(xmlNarrative, xmlReportMainInfo)
                    Else
                        UpdateNarrativeXml(xmlNarrative, xmlReportMainInfo)
                    End If

                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts one narrative for the report through ReportNarrativeInsertOffline. It sends the
    ''' user, the report key, the narrative text and the narrative's record date.
    ''' </summary>
    Private Sub InsertNarrativeXml(ByVal xmlNarrative As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCommand As New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportNarrativeInsertOffline]"
        sqlCommand.Parameters.Clear()
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Sqlconnection1
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        ' The size Integer.MaxValue lets the full narrative text through without truncation on the
        ' client side.
        sqlCommand.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
        sqlCommand.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime))
        sqlCommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        sqlCommand.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        ' RecordDate must exist as a child element even when it is empty. Empty text leaves
        ' @RecordDate unset.
        If Not (xmlNarrative.SelectSingleNode("RecordDate").InnerText Is Nothing Or xmlNarrative.SelectSingleNode("RecordDate").InnerText = "") Then

            '*******************************     GetDateFormatByApplication    ********************************
            If (Me.Page.Application("DateFormatOverride") <> Nothing And Me.Page.Application("DateFormatOverride") <> "") Then

                '* FirstGetCultureInfo – Current Date             ********************
                Dim CurrentC As CultureInfo = New CultureInfo("en-US")
                Thread.CurrentThread.CurrentCulture = CurrentC
                Thread.CurrentThread.CurrentUICulture = CurrentC
                ' The record date is read under en-US before the target culture is chosen, just as
                ' in InsertDigitalMedia, and it follows the same four-pattern mapping.
                Dim dtRecordDate As DateTime = Convert.ToDateTime(xmlNarrative.SelectSingleNode("RecordDate").InnerText)

                Dim DateFormat As String
                If Me.Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                    DateFormat = "en-AU"


                Else
                    If Me.Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                        DateFormat = "en-US"
                    End If
                End If

                '' *** Then Second Determine Culture for DateFormat and then Insert to Params*******

                Dim C As CultureInfo = New CultureInfo(DateFormat)
                ' From here on the thread runs in the chosen culture. The date is written in the
                ' override pattern and read back under that culture, so day and month keep their
                ' meaning.
                Thread.CurrentThread.CurrentCulture = C
                Thread.CurrentThread.CurrentUICulture = C

                ' @RecordDate

                sqlCommand.Parameters(3).Value = Convert.ToDateTime(dtRecordDate.ToString(Me.Page.Application("DateFormatOverride")))

            Else
                ' Without an override, the narrative's date text is parsed with whatever culture
                ' the thread currently has.
                sqlCommand.Parameters(3).Value = DateTime.Parse(xmlNarrative.SelectSingleNode("RecordDate").InnerText)
            End If
        End If
        ' NarrativeText is sent as is. An empty element sends an empty string, not DBNull.
        sqlCommand.Parameters(2).Value = xmlNarrative.SelectSingleNode("NarrativeText").InnerText

        Try
            Sqlconnection1.Open()
            sqlCommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Updates one saved narrative through ReportNarrativeUpdateOffline. The narrative is
    ''' identified by the report key and its number.
    ''' </summary>
    Private Sub UpdateNarrativeXml(ByVal xmlNarrative As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCommand As New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportNarrativeUpdateOffline]"
        sqlCommand.Parameters.Clear()
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Sqlconnection1
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlCommand.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
        sqlCommand.Parameters.Add(New SqlParameter("@Version", SqlDbType.Int, 4))

        sqlCommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        sqlCommand.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        sqlCommand.Parameters(2).Value = xmlNarrative.SelectSingleNode("NarrativeText").InnerText

        ' The narrative's Id attribute is sent as @Version and must be an integer. An empty Id
        ' throws InvalidCastException before the database call.
        Dim strNarrativeId As String = xmlNarrative.GetAttribute("Id")
        sqlCommand.Parameters(3).Value = CType(strNarrativeId, Integer)

        Try
            Sqlconnection1.Open()
            sqlCommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turns a time typed as bare digits, with no colon, into an hour:minute text with AM or PM.
    ''' Text that already contains a colon is returned unchanged, and empty text returns
    ''' String.Empty.
    ''' </summary>
    Friend Function CheckTimeFormat(ByVal strTime As String) As String
        Dim Index As Integer = -1
        Dim sFormatTime As String = String.Empty
        Dim AMPM As String
        If strTime IsNot String.Empty Then

            Index = strTime.IndexOf(":")
            ' IndexOf returns -1 when there is no colon, and only then is the text split. For
            ' example, "14:30" is returned as given.
            If Index = -1 Then
                ' The last two characters are the minutes and the rest is the hour. Input shorter
                ' than two characters gives Left a negative length, which throws.
                Dim strHour As String = Left(strTime, strTime.Length - 2)
                Dim strMinute As String = Right(strTime, 2)
                ' Hours of 12 or more subtract 12 and become PM. "1430" gives hour 2, so the
                ' result is "2:30: 00 PM". "1200" gives hour 0 PM.
                If Val(strHour) >= 12 Then
                    strHour = CType((Val(strHour) - 12), String)
                    AMPM = "PM"
                Else
                    AMPM = "AM"
                    ' Midnight written as "00" becomes 12 AM. "0005" gives "12:05: 00 AM", while a
                    ' single "0" hour from "005" stays "0".
                    If strHour = "00" Then
                        strHour = "12"
                    End If

                End If
                ' The result always has the shape hour, colon, minutes, ": 00 ", then AM or PM.
                ' For example, "905" gives "9:05: 00 AM".
                sFormatTime = strHour & ":" & strMinute & ": 00 " & AMPM
            Else
                sFormatTime = strTime
            End If
        End If
        Return sFormatTime
    End Function
    ''' <summary>
    ''' Adds one address for a contact through InsertEntityAddress. It then records the new key on
    ''' the address element and marks the element as stored.
    ''' </summary>
    Private Sub InsertAddressXml(ByVal xmlAddress As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCommand As New SqlCommand
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlCommand.CommandText = "dbo.[InsertEntityAddress]"
        sqlCommand.Parameters.Clear()
        sqlCommand.CommandType = CommandType.StoredProcedure

        sqlCommand.Connection = Sqlconnection1
        ' Unlike the other entity methods, the entity key is parameter 0 and the user is parameter
        ' 1 here, so the positional assignments below follow this order.
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@StreetName", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@StreetType", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@Direction", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 10))
        sqlCommand.Parameters.Add(New SqlParameter("@Zip", SqlDbType.VarChar, 20))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_AddressType", SqlDbType.Int))
        sqlCommand.Parameters.Add(New SqlParameter("@Caution", SqlDbType.VarChar, 200))

        sqlCommand.Parameters(1).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        ' Despite its name, entityId holds the IsNewContact flag. As elsewhere, only "False"
        ' selects the stored entityId.
        Dim entityId As String = xmlContact.GetAttribute("IsNewContact")

        If entityId = "False" Then
            sqlCommand.Parameters(0).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
        Else
            sqlCommand.Parameters(0).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End If

        Dim StreetNumber As String = xmlAddress.SelectSingleNode("StreetNumber").InnerText
        Dim StreetName As String = xmlAddress.SelectSingleNode("StreetName").InnerText
        Dim xTemp As XmlElement
        xTemp = xmlAddress.SelectSingleNode("StreetType")
        Dim StreetType As String = xTemp.GetAttribute("Id")
        xTemp = xmlAddress.SelectSingleNode("Direction")
        Dim Direction As String = xTemp.GetAttribute("Id")
        Dim Apartment As String = xmlAddress.SelectSingleNode("Apartment").InnerText
        Dim City As String = xmlAddress.SelectSingleNode("City").InnerText
        Dim State As String = xmlAddress.SelectSingleNode("State").InnerText
        xTemp = xmlAddress.SelectSingleNode("AddressType")
        Dim AddressType As String = xTemp.GetAttribute("Id")

        ' The ZIP is taken from the Id attribute of the Zip element, not from its text. The other
        ' text fields come from InnerText.
        xTemp = xmlAddress.SelectSingleNode("Zip")
        Dim Zip As String = xTemp.GetAttribute("Id")

        Dim Caution As String = xmlAddress.SelectSingleNode("Caution").InnerText

        If StreetNumber IsNot String.Empty Then sqlCommand.Parameters(2).Value = StreetNumber
        If StreetName IsNot String.Empty Then sqlCommand.Parameters(3).Value = StreetName
        ' Street type, direction and address type use the "-1" or empty no-selection rule. Text
        ' fields are sent only when they pass the empty check.
        If (StreetType <> "-1") And (StreetType <> "") Then sqlCommand.Parameters(4).Value = CType(StreetType, Integer)
        If (Direction <> "-1") And (Direction <> "") Then sqlCommand.Parameters(5).Value = CType(Direction, Integer)
        If Apartment IsNot String.Empty Then sqlCommand.Parameters(6).Value = Apartment
        If City IsNot String.Empty Then sqlCommand.Parameters(7).Value = City
        If State IsNot String.Empty Then sqlCommand.Parameters(8).Value = State
        If Zip IsNot String.Empty Then sqlCommand.Parameters(9).Value = Zip
        If (AddressType <> "-1") And (AddressType <> "") Then sqlCommand.Parameters(10).Value = CType(AddressType, Integer)
        If Caution IsNot String.Empty Then sqlCommand.Parameters(11).Value = Caution

        Try
            Sqlconnection1.Open()
            ' The procedure must return the new address key. It is written to the element's Id
            ' before IsUpdatedDB is set to "True", so an address is never marked stored without
            ' its key.
            Dim strAddressId As String = sqlCommand.ExecuteScalar().ToString
            xmlAddress.SetAttribute("Id", strAddressId)
            ' If ExecuteScalar returns Nothing, ToString throws before either attribute is set,
            ' and the element keeps its unsaved state.
            xmlAddress.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

End Class
