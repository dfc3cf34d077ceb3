Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CuteWebUI
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class MasterPagePopup
    Inherits System.Web.UI.MasterPage
    Dim Sqlconnection3 As SqlConnection
    Dim Sqlconnection4 As SqlConnection

    Private LoggedInuser As JalteNor.ZENMERELPermissions

    ''' <summary>
    ''' Returns an ExternalAgencyInformations element with one ExternalAgencyInfo per agency row. No
    ''' rows gives an empty root element.
    ''' </summary>
    Public Function LoadExternalAgencyXml(ByVal ReportId As String) As String
        Dim Command1 As New SqlCommand
        Dim Reader As SqlDataReader = Nothing


        ' We need to generated the XML
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        Command1.CommandText = "dbo.[ReportAgencyList]"
        Command1.CommandType = CommandType.StoredProcedure
        Command1.Connection = Sqlconnection1

        Command1.Parameters.Clear()

        Command1.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        ' Parsing runs before the connection opens, so an id that is not a GUID throws
        ' FormatException without leaving the connection open.
        Command1.Parameters(0).Value = New Guid(ReportId)

        Dim xmlDocument1 As New XmlDocument
        Dim xmlExternalAgencyInformations As XmlElement = xmlDocument1.CreateElement("ExternalAgencyInformations")

        Dim xmlExternalAgencyInfo As XmlElement
        Dim xmlExternalAgency As XmlElement

        Dim xmlContactedDate As XmlElement
        Dim xmlContacted As XmlElement
        Dim xmlContactedTime As XmlElement

        Dim xmlArrivedDate As XmlElement
        Dim xmlArrived As XmlElement
        Dim xmlArrivedTime As XmlElement

        Dim xmlClearedDate As XmlElement
        Dim xmlCleared As XmlElement
        Dim xmlClearedTime As XmlElement

        Dim xmlPersonContacted As XmlElement
        Dim xmlBadgeNumber As XmlElement

        Dim xmlReferencedExternalReportNumber As XmlElement
        Dim xmlNote As XmlElement
        Dim xmlSpecificInformation As XmlElement

        Sqlconnection1.Open()
        Reader = Command1.ExecuteReader

        Do While Reader.Read

            xmlExternalAgencyInfo = xmlDocument1.CreateElement("ExternalAgencyInfo")
            If Not (Reader.Item("pk_ReportAgency") Is System.DBNull.Value) Then xmlExternalAgencyInfo.SetAttribute("Id", Reader.Item("pk_ReportAgency"))
            ' Every entry is marked as already stored and not deleted.
            xmlExternalAgencyInfo.SetAttribute("IsUpdatedDB", "True")
            xmlExternalAgencyInfo.SetAttribute("IsDeleted", "False")

            xmlExternalAgency = xmlDocument1.CreateElement("ExternalAgency")
            If Not (Reader.Item("FK_AGENCY") Is System.DBNull.Value) Then xmlExternalAgency.SetAttribute("Id", Reader.Item("FK_AGENCY"))

            xmlExternalAgencyInfo.AppendChild(xmlExternalAgency)

            xmlContacted = xmlDocument1.CreateElement("Contacted")
            xmlContactedDate = xmlDocument1.CreateElement("Date")
            xmlContactedTime = xmlDocument1.CreateElement("Time")
            ' Date and Time are always emitted, and are empty for a null time. Time is TimeOfDay,
            ' so 2:05 PM gives "14:05:00"; Date follows the server's short date format.
            If Not (Reader.Item("ContactTime") Is System.DBNull.Value) Then
                xmlContactedDate.InnerText = DateTime.Parse(Reader.Item("ContactTime")).ToShortDateString
                xmlContactedTime.InnerText = DateTime.Parse(Reader.Item("ContactTime")).TimeOfDay.ToString
            End If
            xmlContacted.AppendChild(xmlContactedDate)
            xmlContacted.AppendChild(xmlContactedTime)
            xmlExternalAgencyInfo.AppendChild(xmlContacted)

            xmlArrived = xmlDocument1.CreateElement("Arrived")
            xmlArrivedDate = xmlDocument1.CreateElement("Date")
            xmlArrivedTime = xmlDocument1.CreateElement("Time")
            If Not (Reader.Item("ArrivalTime") Is System.DBNull.Value) Then
                xmlArrivedDate.InnerText = DateTime.Parse(Reader.Item("ArrivalTime")).ToShortDateString
                xmlArrivedTime.InnerText = DateTime.Parse(Reader.Item("ArrivalTime")).TimeOfDay.ToString
            End If

            xmlArrived.AppendChild(xmlArrivedDate)
            xmlArrived.AppendChild(xmlArrivedTime)
            xmlExternalAgencyInfo.AppendChild(xmlArrived)

            xmlCleared = xmlDocument1.CreateElement("Cleared")
            xmlClearedDate = xmlDocument1.CreateElement("Date")
            xmlClearedTime = xmlDocument1.CreateElement("Time")
            If Not (Reader.Item("ClearedTime") Is System.DBNull.Value) Then
                xmlClearedDate.InnerText = DateTime.Parse(Reader.Item("ClearedTime")).ToShortDateString
                xmlClearedTime.InnerText = DateTime.Parse(Reader.Item("ClearedTime")).TimeOfDay.ToString
            End If

            xmlCleared.AppendChild(xmlClearedDate)
            xmlCleared.AppendChild(xmlClearedTime)
            xmlExternalAgencyInfo.AppendChild(xmlCleared)

            xmlPersonContacted = xmlDocument1.CreateElement("PersonContacted")
            If Not (Reader.Item("ContactName") Is System.DBNull.Value) Then xmlPersonContacted.InnerText = Reader.Item("ContactName")
            xmlExternalAgencyInfo.AppendChild(xmlPersonContacted)

            xmlBadgeNumber = xmlDocument1.CreateElement("BadgeNumber")
            If Not (Reader.Item("ContactId") Is System.DBNull.Value) Then xmlBadgeNumber.InnerText = Reader.Item("ContactId")
            xmlExternalAgencyInfo.AppendChild(xmlBadgeNumber)

            xmlReferencedExternalReportNumber = xmlDocument1.CreateElement("ReferencedExternalReportNumber")
            If Not (Reader.Item("CaseNumber") Is System.DBNull.Value) Then xmlReferencedExternalReportNumber.InnerText = Reader.Item("CaseNumber")
            xmlExternalAgencyInfo.AppendChild(xmlReferencedExternalReportNumber)

            xmlNote = xmlDocument1.CreateElement("Note")
            If Not (Reader.Item("Note") Is System.DBNull.Value) Then xmlNote.InnerText = Reader.Item("Note")
            xmlExternalAgencyInfo.AppendChild(xmlNote)

            xmlSpecificInformation = xmlDocument1.CreateElement("SpecificInformation")
            ' Always empty; it is kept so every entry has the same children.
            xmlSpecificInformation.InnerText = ""
            xmlExternalAgencyInfo.AppendChild(xmlSpecificInformation)
            xmlExternalAgencyInformations.AppendChild(xmlExternalAgencyInfo)


        Loop
        Reader.Close()
        Sqlconnection1.Close()
        Return xmlExternalAgencyInformations.OuterXml

    End Function

    ''' <summary>
    ''' Builds Clerydata from five result sets of ReportCleryInfoGet, read strictly in order.
    ''' </summary>
    Public Function LoadCleryDataXml(ByVal ReportId As String) As String


        Dim Command1 As New SqlCommand
        Dim Reader As SqlDataReader = Nothing


        ' We need to generated the XML
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        Command1.CommandText = "dbo.[ReportCleryInfoGet]"
        Command1.CommandType = CommandType.StoredProcedure
        Command1.Connection = Sqlconnection1

        Command1.Parameters.Clear()

        Command1.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        Command1.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        ' The user comes from Session "userguid" and is sent as an Int parameter.
        Command1.Parameters(0).Value = Me.Session.Item("userguid")
        Command1.Parameters(1).Value = New Guid(ReportId)

        Dim xmlDocument1 As New XmlDocument
        ' Clerydata
        Dim xmlClery As XmlElement = xmlDocument1.CreateElement("Clerydata")
        Dim xmlNoClery As XmlElement = xmlDocument1.CreateElement("NoClery")
        Dim xmlYesClery As XmlElement = xmlDocument1.CreateElement("YesClery")
        Dim xmlLocationCode As XmlElement = xmlDocument1.CreateElement("LocationData")
        Dim xmlIsStudentHousing As XmlElement = xmlDocument1.CreateElement("IsStudentHousing")
        Dim xml_IsOther As XmlElement = xmlDocument1.CreateElement("Other")

        Dim xmglRace As XmlElement = xmlDocument1.CreateElement("Race")
        Dim xmglGender As XmlElement = xmlDocument1.CreateElement("Gender")
        Dim xmglRelegion As XmlElement = xmlDocument1.CreateElement("Religion")
        Dim xmglSexualorientation As XmlElement = xmlDocument1.CreateElement("SexualOrientation")
        Dim xmglEthinicity As XmlElement = xmlDocument1.CreateElement("Ethinicity")
        Dim xmglDisability As XmlElement = xmlDocument1.CreateElement("Disability")
        Dim xmlCrimesList As XmlElement = xmlDocument1.CreateElement("CrimeList")
        Dim xmlOffenderList As XmlElement = xmlDocument1.CreateElement("OffenderList")
        Dim xmlTotalOffences As XmlElement = xmlDocument1.CreateElement("TotalOffences")
        Dim xmlAlchoholOffence As XmlElement = xmlDocument1.CreateElement("AlcoholOffence")
        Dim xmlAlchoholOffenceArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
        Dim xmlAlchoholOffenceRfered As XmlElement = xmlDocument1.CreateElement("Referred")
        Dim xmlDrugOffence As XmlElement = xmlDocument1.CreateElement("DrugOffence")
        Dim xmlDrugOffenceArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
        Dim xmlDrugOffenceRfered As XmlElement = xmlDocument1.CreateElement("Referred")
        Dim xmlWeaponOffence As XmlElement = xmlDocument1.CreateElement("WeaponOffence")
        Dim xmlWeaponOffenceArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
        Dim xmlWeaponOffenceRfered As XmlElement = xmlDocument1.CreateElement("Referred")
        Dim xmlMarkCleryInformedtion As XmlElement = xmlDocument1.CreateElement("MarkCleryInformation")
        '''' new usercontrol --CleryDisciplineUserControl
        Dim xmlOffender As XmlElement
        ''''
        Dim xnlCrimeData As XmlElement
        Dim x As Integer

        Sqlconnection1.Open()
        Reader = Command1.ExecuteReader

        ' The first result set is skipped. The second one must have a row: Read is not checked,
        ' and reading a column with no current row throws InvalidOperationException.
        Reader.NextResult()
        Reader.Read()

        ' Convert.ToBoolean accepts only "True" or "False" here. A bit column prints as one of
        ' those, but a null prints as "" and throws FormatException.
        xmlMarkCleryInformedtion.InnerText = Convert.ToBoolean(Reader("IsCleryReviewed").ToString)

        ' Or does not short-circuit, which is harmless because DBNull.ToString gives "". A null or
        ' empty incident means not Clery reportable and no Id attribute.
        If Reader("fk_CleryIncident") Is System.DBNull.Value Or Reader("fk_CleryIncident").ToString = "" Then
            xmlNoClery.InnerText = "True"
            xmlYesClery.InnerText = "False"
        Else
            ' -1 is treated like no incident, but the Id attribute is still set to -1 below.
            If CInt(Reader.Item("fk_CleryIncident")) = -1 Then ' a user manually click Clery Reportable
                xmlNoClery.InnerText = "True"
                xmlYesClery.InnerText = "False"
            Else
                xmlNoClery.InnerText = "False"
                xmlYesClery.InnerText = "True"
            End If
            xmlClery.SetAttribute("Id", Reader("fk_CleryIncident"))
        End If
        Reader.NextResult()

        ' The third result set is optional. With no row, the six bias flags, IsStudentHousing and
        ' Other stay empty, and LocationData gets no Id.
        If Reader.Read Then
            xmglRace.InnerText = Convert.ToBoolean(Reader("IsRaceRelated").ToString)
            xmglSexualorientation.InnerText = Convert.ToBoolean(Reader("IsSexualOrientRelated").ToString)
            xmglGender.InnerText = Convert.ToBoolean(Reader("IsGenderRelated").ToString)
            xmglEthinicity.InnerText = Convert.ToBoolean(Reader("IsEthnicityRelated").ToString)
            xmglRelegion.InnerText = Convert.ToBoolean(Reader("IsReligionRelated").ToString)
            xmglDisability.InnerText = Convert.ToBoolean(Reader("IsDisabilityRelated").ToString)

            xmlLocationCode.SetAttribute("Id", Reader("LocationCode"))

            xmlIsStudentHousing.InnerText = Convert.ToBoolean(Reader("IsStudentHousing").ToString)

            xml_IsOther.InnerText = Convert.ToBoolean(Reader("IsOther").ToString)
        End If
        Reader.NextResult()
        ' Offenders are named by their position in the fourth result set: the first row becomes
        ' "Person 1" and the third becomes "Person 3".
        x = 1

        Do While Reader.Read

            'Offender list
            xmlOffender = xmlDocument1.CreateElement("Person")

            xmlOffender.SetAttribute("Id", Reader("pk_CleryIncidentOffender"))
            xmlOffender.SetAttribute("IsUpdatedDB", "True")
            xmlOffender.SetAttribute("IsDeleted", "False")

            Dim xmlOffenderName As XmlElement = xmlDocument1.CreateElement("Name")
            xmlOffenderName.InnerText = "Person " + x.ToString
            xmlOffender.AppendChild(xmlOffenderName)

            Dim xmlOffenderAlcohol As XmlElement = xmlDocument1.CreateElement("Alcohol")
            Dim xmlOffenderAlcohlArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
            Dim xmlOffenderAlcohlRefered As XmlElement = xmlDocument1.CreateElement("Referred")
            xmlOffenderAlcohlArrested.InnerText = Convert.ToBoolean(Reader("IsAlchArrest").ToString)
            xmlOffenderAlcohlRefered.InnerText = Convert.ToBoolean(Reader("IsAlchRefer").ToString)

            xmlOffenderAlcohol.AppendChild(xmlOffenderAlcohlArrested)
            xmlOffenderAlcohol.AppendChild(xmlOffenderAlcohlRefered)
            xmlOffender.AppendChild(xmlOffenderAlcohol)

            Dim xmlOffenderDrug As XmlElement = xmlDocument1.CreateElement("Drug")
            Dim xmlOffenderDrugArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
            Dim xmlOffenderDrugRefered As XmlElement = xmlDocument1.CreateElement("Referred")
            xmlOffenderDrugArrested.InnerText = Convert.ToBoolean(Reader("IsDrugArrest").ToString)
            xmlOffenderDrugRefered.InnerText = Convert.ToBoolean(Reader("IsDrugRefer").ToString)

            xmlOffenderDrug.AppendChild(xmlOffenderDrugArrested)
            xmlOffenderDrug.AppendChild(xmlOffenderDrugRefered)
            xmlOffender.AppendChild(xmlOffenderDrug)

            Dim xmlOffenderWeapon As XmlElement = xmlDocument1.CreateElement("Weapon")
            Dim xmlOffenderWeaponArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
            Dim xmlOffenderWeaponRefered As XmlElement = xmlDocument1.CreateElement("Referred")
            xmlOffenderWeaponArrested.InnerText = Convert.ToBoolean(Reader("IsWeaponArrest").ToString)
            xmlOffenderWeaponRefered.InnerText = Convert.ToBoolean(Reader("IsWeaponRefer").ToString)

            xmlOffenderWeapon.AppendChild(xmlOffenderWeaponArrested)
            xmlOffenderWeapon.AppendChild(xmlOffenderWeaponRefered)
            xmlOffender.AppendChild(xmlOffenderWeapon)

            xmlOffenderList.AppendChild(xmlOffender)
            x = x + 1
        Loop

        Dim xmlCrimeCode As XmlElement
        Dim xmlCrimeDesc As XmlElement

        ' The fifth result set holds the crimes.
        Reader.NextResult()
        Do While Reader.Read
            xnlCrimeData = xmlDocument1.CreateElement("Crime")

            xnlCrimeData.SetAttribute("Id", Reader("pk_CleryIncidentCrime"))
            xnlCrimeData.SetAttribute("IsUpdatedDB", "True")
            xnlCrimeData.SetAttribute("IsDeleted", "False")


            xmlCrimeCode = xmlDocument1.CreateElement("CrimeCode")
            xmlCrimeDesc = xmlDocument1.CreateElement("CrimeDesc")

            xmlCrimeCode.InnerText = Reader("CrimeCodeDesc")
            xmlCrimeCode.SetAttribute("Id", Reader("CrimeCode"))
            xmlCrimeDesc.InnerText = Reader("CrimeDesc")

            xnlCrimeData.AppendChild(xmlCrimeCode)
            xnlCrimeData.AppendChild(xmlCrimeDesc)

            xmlCrimesList.AppendChild(xnlCrimeData)
        Loop
        Reader.Close()
        Sqlconnection1.Close()


        ' Child order is fixed here, independent of read order: CrimeList comes before
        ' OffenderList even though offenders are read first.
        xmlClery.AppendChild(xmlNoClery)
        xmlClery.AppendChild(xmlYesClery)
        xmlClery.AppendChild(xmlLocationCode)
        xmlClery.AppendChild(xmlIsStudentHousing)
        xmlClery.AppendChild(xml_IsOther)
        xmlClery.AppendChild(xmglRace)
        xmlClery.AppendChild(xmglGender)
        xmlClery.AppendChild(xmglRelegion)
        xmlClery.AppendChild(xmglSexualorientation)
        xmlClery.AppendChild(xmglEthinicity)
        xmlClery.AppendChild(xmglDisability)
        xmlClery.AppendChild(xmlCrimesList)
        xmlClery.AppendChild(xmlOffenderList)

        '''alcohol offence
        xmlAlchoholOffence.AppendChild(xmlAlchoholOffenceArrested)
        xmlAlchoholOffence.AppendChild(xmlAlchoholOffenceRfered)
        xmlTotalOffences.AppendChild(xmlAlchoholOffence)


        '''drug offence
        xmlDrugOffence.AppendChild(xmlDrugOffenceArrested)
        xmlDrugOffence.AppendChild(xmlDrugOffenceRfered)
        xmlTotalOffences.AppendChild(xmlDrugOffence)

        '''weapon offence
        xmlWeaponOffence.AppendChild(xmlWeaponOffenceArrested)
        xmlWeaponOffence.AppendChild(xmlWeaponOffenceRfered)
        xmlTotalOffences.AppendChild(xmlWeaponOffence)

        ''Total offences
        xmlClery.AppendChild(xmlTotalOffences)
        '' Cleryinfo information
        xmlClery.AppendChild(xmlMarkCleryInformedtion)

        Return xmlClery.OuterXml
    End Function

    ''Animal Info
    Public Function LoadAnimalXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String

        ' Builds an Animals element with one Animal per row of ReportAnimalList, and adds each
        ' animal's media to xmlDigitalMedia.
        Dim Command1 As New SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim Command2 As New SqlCommand
        Dim Reader1 As SqlDataReader = Nothing
        Dim Command3 As New SqlCommand
        Dim Reader2 As SqlDataReader = Nothing

        ' We need to generated the XML
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        ' One connection per nesting level, because the list reader on Sqlconnection1 stays open
        ' through the whole loop.
        Sqlconnection2.ConnectionString = Me.Application("SQLConnectionString")
        Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        Command1.CommandText = "dbo.[ReportAnimalList]"
        Command1.CommandType = CommandType.StoredProcedure
        Command1.Connection = Sqlconnection1

        Command1.Parameters.Clear()

        Command1.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        Command1.Parameters(0).Value = New Guid(ReportId)

        Dim xmlDocument1 As New XmlDocument
        Dim xmlAnimals As XmlElement = xmlDocument1.CreateElement("Animals")

        Dim xmlAnimal As XmlElement
        Dim xmlAnimalName As XmlElement
        Dim xmlAnimalType As XmlElement
        Dim xmlAnimalBreed As XmlElement
        Dim xmlHairLength As XmlElement
        Dim xmlAnimalHairColor As XmlElement
        Dim xmlSex As XmlElement
        Dim xmlAltered As XmlElement
        Dim xmlTattoo As XmlElement
        Dim xmlHasChipProvider As XmlElement
        Dim xmlHasOffense As XmlElement
        Dim xmlChipProviderName As XmlElement
        Dim xmlChipNumber As XmlElement
        Dim xmlOwner As XmlElement
        Dim xmlTreatment As XmlElement

        'Ticket Offense
        Dim xmlTicketOffense As XmlElement
        Dim xmlTicketNumber As XmlElement
        Dim xmlTicketDateTime As XmlElement
        Dim xmlTicketDate As XmlElement
        Dim xmlTicketTime As XmlElement
        Dim xmlCaution As XmlElement

        Sqlconnection1.Open()
        Reader = Command1.ExecuteReader

        Do While Reader.Read

            Command2.CommandText = "dbo.[AnimalGetByEntityId]"
            Command2.CommandType = CommandType.StoredProcedure
            Command2.Connection = Sqlconnection2

            ' Opened once per animal and closed after the animal is built. Open on a connection
            ' that is already open throws, so the close at the end of the loop body must run
            ' before the next row.
            Sqlconnection2.Open()
            Command2.Parameters.Clear()
            Command2.Parameters.Add(New SqlParameter("@AnimalId", SqlDbType.Int, 4))
            Command2.Parameters(0).Value = Reader.Item("pk_Animal")
            Reader1 = Command2.ExecuteReader
            xmlAnimal = xmlDocument1.CreateElement("Animal")

            xmlAnimalName = xmlDocument1.CreateElement("Name")
            xmlTattoo = xmlDocument1.CreateElement("Tag")
            xmlAnimalType = xmlDocument1.CreateElement("AnimalType")
            xmlAnimalBreed = xmlDocument1.CreateElement("AnimalBreed")
            xmlHairLength = xmlDocument1.CreateElement("HairLength")
            xmlAnimalHairColor = xmlDocument1.CreateElement("AnimalHairColor")
            xmlSex = xmlDocument1.CreateElement("Sex")
            xmlAltered = xmlDocument1.CreateElement("Altered")
            xmlTreatment = xmlDocument1.CreateElement("Tattoo")
            xmlHasChipProvider = xmlDocument1.CreateElement("HasChipProvider")
            xmlChipProviderName = xmlDocument1.CreateElement("ChipProviderName")
            xmlChipNumber = xmlDocument1.CreateElement("ChipNumber")
            xmlOwner = xmlDocument1.CreateElement("Owner")
            '' newly added xmlHasOffense
            xmlHasOffense = xmlDocument1.CreateElement("HasOffense")
            xmlTicketOffense = xmlDocument1.CreateElement("TicketOffense")
            xmlTicketNumber = xmlDocument1.CreateElement("TicketNumber")
            xmlTicketDateTime = xmlDocument1.CreateElement("TicketDateTime")
            xmlTicketDate = xmlDocument1.CreateElement("Date")
            xmlTicketTime = xmlDocument1.CreateElement("Time")

            xmlCaution = xmlDocument1.CreateElement("Cautions")

            ' When AnimalGetByEntityId returns no row, the Animal element is still appended,
            ' without Id or flags and with empty children, and its media is still loaded.
            If Reader1.Read() Then
                ' The Id comes from the outer list row, not the detail row.
                xmlAnimal.SetAttribute("Id", Reader.Item("pk_Animal").ToString())
                xmlAnimal.SetAttribute("IsNewAnimal", "False")
                xmlAnimal.SetAttribute("IsDeleted", "False")
                xmlAnimal.SetAttribute("ImageId", "")

                If Not (Reader1.Item("fk_AnimalType") Is System.DBNull.Value) Then xmlAnimalType.SetAttribute("Id", Reader1.Item("fk_AnimalType"))
                If Not (Reader1.Item("fk_AnimalBreed") Is System.DBNull.Value) Then xmlAnimalBreed.SetAttribute("Id", Reader1.Item("fk_AnimalBreed"))
                If Not (Reader1.Item("fk_AnimalHairColor") Is System.DBNull.Value) Then xmlAnimalHairColor.SetAttribute("Id", Reader1.Item("fk_AnimalHairColor"))
                If Not (Reader1.Item("fk_HairLength") Is System.DBNull.Value) Then xmlHairLength.SetAttribute("Id", Reader1.Item("fk_HairLength"))
                If Not (Reader1.Item("fk_Sex") Is System.DBNull.Value) Then xmlSex.SetAttribute("Id", Reader1.Item("fk_Sex"))
                If Not (Reader1.Item("Altered") Is System.DBNull.Value) Then xmlAltered.SetAttribute("Id", Reader1.Item("Altered"))
                If Not (Reader1.Item("Name") Is System.DBNull.Value) Then xmlAnimalName.InnerText = Reader1.Item("Name")
                If Not (Reader1.Item("Tag") Is System.DBNull.Value) Then xmlTattoo.InnerText = Reader1.Item("Tag")
                ' Element names follow the columns, not the variable names: the Tag column goes to
                ' xmlTattoo as Tag, and the Tattoo column goes to xmlTreatment as Tattoo.
                If Not (Reader1.Item("Tattoo") Is System.DBNull.Value) Then xmlTreatment.InnerText = Reader1.Item("Tattoo")
                If Not (Reader1.Item("HasChipProvidor") Is System.DBNull.Value) Then xmlHasChipProvider.SetAttribute("Id", Reader1.Item("HasChipProvidor"))
                If Not (Reader1.Item("ChipNumber") Is System.DBNull.Value) Then xmlChipNumber.InnerText = Reader1.Item("ChipNumber")
                If Not (Reader1.Item("ChipProvidorName") Is System.DBNull.Value) Then xmlChipProviderName.InnerText = Reader1.Item("ChipProvidorName")
                If Not (Reader1.Item("Owner") Is System.DBNull.Value) Then xmlOwner.InnerText = Reader1.Item("Owner")
                If Not (Reader1.Item("Offence") Is System.DBNull.Value) Then xmlHasOffense.SetAttribute("Id", Reader1.Item("Offence"))

                If Not (Reader1.Item("TicketOffense") Is System.DBNull.Value) Then xmlTicketOffense.InnerText = Reader1.Item("TicketOffense")
                If Not (Reader1.Item("TicketNumber") Is System.DBNull.Value) Then xmlTicketNumber.InnerText = Reader1.Item("TicketNumber")
                If Not (Reader1.Item("TicketDateTime") Is System.DBNull.Value) Then
                    xmlTicketDate.InnerText = DateTime.Parse(Reader1.Item("TicketDateTime")).ToShortDateString
                    xmlTicketTime.InnerText = DateTime.Parse(Reader1.Item("TicketDateTime")).TimeOfDay.ToString
                End If
                ' To get the Animal Caution
                Command3.CommandText = "dbo.[AnimalCautionGet]"
                Command3.Connection = Sqlconnection3
                Command3.CommandType = CommandType.StoredProcedure

                Command3.Parameters.Clear()

                Command3.Parameters.Add(New SqlParameter("@AnimalId", SqlDbType.Int, 4))
                ' Cautions are keyed by the outer list's pk_Animal, the same key as the detail
                ' lookup.
                Command3.Parameters(0).Value = Reader.Item("pk_Animal")
                Dim xmlNAnimalcaution As XmlElement

                Sqlconnection3.Open()
                Reader2 = Command3.ExecuteReader()
                Do While Reader2.Read
                    xmlNAnimalcaution = xmlDocument1.CreateElement("Caution")
                    xmlNAnimalcaution.SetAttribute("Id", Reader2.Item("AnimalUseCautionId"))
                    xmlNAnimalcaution.SetAttribute("IsUpdatedDB", "True")
                    xmlNAnimalcaution.SetAttribute("IsDeleted", "False")
                    xmlNAnimalcaution.InnerText = Reader2.Item("Note")
                    xmlCaution.AppendChild(xmlNAnimalcaution)
                Loop
                Reader2.Close()
                Sqlconnection3.Close()
            End If
            'Modified the order. Added HasChipProviedor and ChipProvidorName, Added the Tattoo fields and Renamed Tattoo field to Treatment 
            Reader1.Close()
            Sqlconnection2.Close()
            xmlAnimal.AppendChild(xmlAnimalName)
            xmlAnimal.AppendChild(xmlTattoo)
            xmlAnimal.AppendChild(xmlAnimalType)
            xmlAnimal.AppendChild(xmlAnimalBreed)
            xmlAnimal.AppendChild(xmlHairLength)
            xmlAnimal.AppendChild(xmlAnimalHairColor)
            xmlAnimal.AppendChild(xmlSex)
            xmlAnimal.AppendChild(xmlAltered)
            xmlAnimal.AppendChild(xmlTreatment)
            xmlAnimal.AppendChild(xmlHasChipProvider)
            xmlAnimal.AppendChild(xmlChipProviderName)
            xmlAnimal.AppendChild(xmlChipNumber)
            xmlAnimal.AppendChild(xmlOwner)
            xmlAnimal.AppendChild(xmlHasOffense)
            xmlAnimal.AppendChild(xmlTicketOffense)
            xmlAnimal.AppendChild(xmlTicketNumber)
            xmlTicketDateTime.AppendChild(xmlTicketDate)
            xmlTicketDateTime.AppendChild(xmlTicketTime)
            xmlAnimal.AppendChild(xmlTicketDateTime)
            xmlAnimal.AppendChild(xmlCaution)

            xmlAnimals.AppendChild(xmlAnimal)

            ' This runs while the list reader still holds Sqlconnection1, which is why
            ' LoadDigitalMedia uses Sqlconnection4. Each animal adds its own Files element to
            ' xmlDigitalMedia, even when it has no media.
            LoadDigitalMedia(Reader.Item("pk_Animal").ToString.ToString(), 121, xmlDigitalMedia)
        Loop
        Reader.Close()
        Sqlconnection1.Close()

        Return xmlAnimals.OuterXml
    End Function
    ''' <summary>
    ''' Reads the media for one parent and appends exactly one Files element to xmlDigitalMedia,
    ''' even when no rows come back.
    ''' </summary>
    Public Sub LoadDigitalMedia(ByVal ParentId As String, ByVal ItemType As Integer, ByVal xmlDigitalMedia As System.Xml.XmlElement)
        Dim cmd As New SqlCommand

        Sqlconnection4.ConnectionString = Me.Application("SQLConnectionString")

        Dim Reader As SqlDataReader

        cmd.CommandText = "dbo.[DigitalMediaGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Sqlconnection4

        cmd.Parameters.Clear()

        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@parentID", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@fk_ItemType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@GetLastItem", SqlDbType.Bit, 1))

        cmd.Parameters(0).Value = Me.Session.Item("userguid")
        cmd.Parameters(1).Value = ParentId
        cmd.Parameters(2).Value = ItemType
        cmd.Parameters(3).Value = 0
        Try
            Sqlconnection4.Open()
            Reader = cmd.ExecuteReader()

            ' Files and File elements are created from LoadXmlDocument, so xmlDigitalMedia must
            ' belong to that same document. AppendChild throws ArgumentException for a node
            ' created by another document.
            Dim xmlListofFiles As XmlElement = Me.LoadXmlDocument.CreateElement("Files")
            xmlListofFiles.SetAttribute("ParentId", ParentId)
            xmlListofFiles.SetAttribute("ItemType", ItemType)
            While (Reader.Read)

                Dim xmlFile As XmlElement = Me.LoadXmlDocument.CreateElement("File")
                xmlFile.SetAttribute("Id", Reader.Item("pk_DigitalMedia").ToString)
                ' FileName is left empty; the file content travels as the element's inner text.
                xmlFile.SetAttribute("FileName", "")
                xmlFile.SetAttribute("Extension", Reader.Item("Extension").ToString)
                xmlFile.SetAttribute("ItemType", ItemType)
                xmlFile.SetAttribute("Title", Reader.Item("Title"))
                xmlFile.SetAttribute("IsDeleted", "False")
                xmlFile.SetAttribute("IsNew", "False")
                xmlFile.SetAttribute("Description", Reader.Item("Detail"))

                ' The stored name is the key plus the extension, so 42 and "jpg" give "42.jpg". If
                ' xmlDigitalMedia has no GroupId attribute, GetAttribute returns "". Base64 grows
                ' content by a third: a 3 MB file becomes about 4 MB of text in the element.
                Dim strBase64 As String = GetBase64FromFile(Reader.Item("pk_DigitalMedia").ToString() + "." + Reader.Item("Extension").ToString, xmlDigitalMedia.GetAttribute("GroupId"))
                xmlFile.InnerText = strBase64

                xmlListofFiles.AppendChild(xmlFile)
            End While

            ' The list is appended only after every file is read, so an exception mid-loop
            ' attaches no partial list.
            xmlDigitalMedia.AppendChild(xmlListofFiles)

            Reader.Close()

        Finally
            ' Reader stays Nothing if Open or ExecuteReader throws.
            If (Not Reader Is Nothing) Then
                If Not Reader.IsClosed Then
                    Reader.Close()
                End If
            End If
            If Sqlconnection4.State = ConnectionState.Open Then ' An exception occurred.
                Sqlconnection4.Close() ' Release the connection.
            End If

        End Try
        Return

    End Sub
    ''' <summary>
    ''' Returns a CustomFields element with one Field per value row for the user's group and the
    ''' report.
    ''' </summary>
    Public Function LoadCustomFieldXml(ByVal strReportId As String) As String
        Dim cmd As New SqlCommand
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        Dim Reader As SqlDataReader
        Dim groupid As Integer
        ' A bad id throws here, before the connection opens.
        Dim yid = New Guid(strReportId)
        Dim x As Object = yid
        ' Session "LoggedInUser" must hold the permissions object. Without it, GetGroupID is
        ' called on Nothing and throws NullReferenceException.
        LoggedInuser = Me.Session("LoggedInUser")
        groupid = LoggedInuser.GetGroupID(x)
        With cmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[dbo].[CustomFieldValuesGet]"
            .Parameters.Add("@GroupId", SqlDbType.Int, 4)
            .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)
            .Parameters(0).Value = groupid
            .Parameters(1).Value = x
        End With
        Dim xmlDoc As New XmlDocument
        Dim xmlFields As XmlElement = xmlDoc.CreateElement("CustomFields")
        Dim xmlField As XmlElement
        Dim strType As String
        Try

            Sqlconnection1.Open()
            Reader = cmd.ExecuteReader

            Do While Reader.Read
                xmlField = xmlDoc.CreateElement("Field")
                xmlField.SetAttribute("Id", Reader.Item("pk_CustomField").ToString)
                xmlField.SetAttribute("Value", Reader.Item("value").ToString)

                ' strType is not reset per row, so a FieldType other than these three keeps the
                ' previous row's type, or Nothing on the first row.
                Select Case Reader.Item("FieldType").ToString
                    Case "TEXTBOX" : strType = "ZENMERELTextBox"
                    Case "DROPDOWN" : strType = "ZENMERELDropDown"
                    Case "CHECKBOX" : strType = "ZENMERELCheckbox"
                End Select

                xmlField.SetAttribute("Type", strType)
                xmlField.SetAttribute("ClientID", "")
                xmlFields.AppendChild(xmlField)
            Loop

            ' Returning inside Try still runs Finally, which closes the reader and connection
            ' before the caller gets the XML.
            Return xmlFields.OuterXml
        Finally

            ' Reader is Nothing if Open or ExecuteReader threw.
            If Not (Reader Is Nothing) Then
                Reader.Close()
            End If

            If Sqlconnection1.State = ConnectionState.Open Then ' One additional step, just in case.
                ' An exception occurred. Release the connection.
                Sqlconnection1.Close()
            End If

        End Try
    End Function
End Class
