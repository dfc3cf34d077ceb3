Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Xml
Imports JalteNor

Partial Class MasterPageReport
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' The four connections are fields shared by every loader in this page, and each loader sets
    ''' the connection string from application state before opening. Nested work uses a different
    ''' field: animal details on 2, cautions on 3, media on 4.
    ''' </summary>
    Private Sqlconnection1 As SqlClient.SqlConnection
    Private Sqlconnection2 As SqlClient.SqlConnection
    Private Sqlconnection4 As SqlClient.SqlConnection
    Private LoggedInuser As JalteNor.ZENMERELPermissions

#Region "Clery Report"
    ''' <summary>
    ''' Reads the report's Clery data through ReportCleryInfoGet and returns a Clerydata element
    ''' holding the incident flags, location, crimes, offenders, offence totals and the review mark.
    ''' </summary>
    Public Function LoadCleryDataXml(ByVal ReportId As String) As String
        Dim sqlCmdr As SqlCommand = New SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing

        ' The connection fields are shared by all loaders, and ConnectionString can only be set
        ' while the connection is closed. This must not be called while another loader has
        ' Sqlconnection1 open.
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        'Command to read Clery Text Information
        sqlCmdr.CommandText = "dbo.[ReportCleryInfoGet]"
        sqlCmdr.CommandType = CommandType.StoredProcedure
        sqlCmdr.Connection = Sqlconnection1
        sqlCmdr.Parameters.Clear()
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmdr.Parameters
            .Item(0).Value = Session.Item("userguid")
            ' New Guid throws a FormatException when ReportId is not a GUID string, before any
            ' connection is opened.
            .Item(1).Value = New Guid(ReportId)
        End With

        Dim xmldoc As XmlDocument
        Dim xmlPerson As XmlElement

        Dim xmlSection As XmlElement

        Dim xmlnoClery As XmlElement
        Dim xmlyesClery As XmlElement
        Dim xmllocation As XmlElement
        Dim xmlhousing As XmlElement
        Dim xmlOther As XmlElement
        Dim xmlRace As XmlElement
        Dim xmlGender As XmlElement
        Dim xmlReligion As XmlElement
        Dim xmlOreintation As XmlElement
        Dim xmlEthinicity As XmlElement
        Dim xmlDisability As XmlElement

        Dim xmlcrime As XmlElement

        Dim xmlAlchol As XmlElement
        Dim xmlAlcholArrested As XmlElement
        Dim xmlAlcholReferred As XmlElement

        Dim xmlDrug As XmlElement
        Dim xmlDrugArrested As XmlElement
        Dim xmlDrugReferred As XmlElement
        Dim xmlWeapon As XmlElement
        Dim xmlWeaponArrested As XmlElement
        Dim xmlWeaponReferred As XmlElement

        Dim xmlPersonAlchol As XmlElement
        Dim xmlPersonAlcholArrested As XmlElement
        Dim xmlPersonAlcholReferred As XmlElement
        Dim xmlPersonDrug As XmlElement
        Dim xmlPersonDrugArrested As XmlElement
        Dim xmlPersonDrugReferred As XmlElement
        Dim xmlPersonWeapon As XmlElement
        Dim xmlPersonWeaponArrested As XmlElement
        Dim xmlPersonWeaponReferred As XmlElement

        Dim xmlMarkClery As XmlElement

        Dim xmlcrimelist As XmlElement
        Dim xmloffenderList As XmlElement
        Dim xmlNoOffenceList As XmlElement

        xmldoc = New XmlDocument
        xmlSection = xmldoc.CreateElement("Clerydata")
        xmlnoClery = xmldoc.CreateElement("NoClery")
        xmlyesClery = xmldoc.CreateElement("YesClery")
        xmllocation = xmldoc.CreateElement("LocationData")
        xmlhousing = xmldoc.CreateElement("IsStudentHousing")
        xmlOther = xmldoc.CreateElement("Other")
        xmlRace = xmldoc.CreateElement("Race")
        xmlGender = xmldoc.CreateElement("Gender")
        xmlReligion = xmldoc.CreateElement("Religion")
        xmlOreintation = xmldoc.CreateElement("SexualOrientation")
        xmlEthinicity = xmldoc.CreateElement("Ethinicity")
        xmlDisability = xmldoc.CreateElement("Disability")

        xmlcrimelist = xmldoc.CreateElement("CrimeList")
        xmloffenderList = xmldoc.CreateElement("OffenderList")
        xmlNoOffenceList = xmldoc.CreateElement("TotalOffences")
        xmlAlchol = xmldoc.CreateElement("AlcoholOffence")
        xmlAlcholArrested = xmldoc.CreateElement("Arrested")
        xmlAlcholReferred = xmldoc.CreateElement("Referred")
        xmlDrug = xmldoc.CreateElement("DrugOffence")
        xmlDrugArrested = xmldoc.CreateElement("Arrested")
        xmlDrugReferred = xmldoc.CreateElement("Referred")
        xmlWeapon = xmldoc.CreateElement("WeaponOffence")
        xmlWeaponArrested = xmldoc.CreateElement("Arrested")
        xmlWeaponReferred = xmldoc.CreateElement("Referred")
        xmlMarkClery = xmldoc.CreateElement("MarkCleryInformation")
        Sqlconnection1.Open()
        reader = sqlCmdr.ExecuteReader

        ' The first result set of ReportCleryInfoGet is skipped unread. The meta row is in the
        ' second set, the Clery flags in the third, offenders in the fourth and crimes in the
        ' fifth, so each NextResult call must stay in this order.
        reader.NextResult()
        'Read meta information
        reader.Read()
        ' save all data
        xmlMarkClery.InnerText = Convert.ToBoolean(reader("IsCleryReviewed").ToString())
        ' A null or empty fk_CleryIncident means no Clery incident, and the section then gets no
        ' Id attribute. Or evaluates both sides, but ToString of DBNull gives an empty string, so
        ' the second test does not fail on null.
        If reader.Item("fk_CleryIncident") Is System.DBNull.Value Or reader.Item("fk_CleryIncident").ToString() = "" Then
            xmlnoClery.InnerText = "True"
            xmlyesClery.InnerText = "False"
        Else
            ' An id of -1 is also treated as no Clery incident, yet unlike the null case the Id
            ' attribute is still written, as "-1".
            If (CInt(reader.Item("fk_CleryIncident")) = -1) Then
                xmlnoClery.InnerText = "True"
                xmlyesClery.InnerText = "False"
            Else
                xmlnoClery.InnerText = "False"
                xmlyesClery.InnerText = "True"
            End If
            xmlSection.SetAttribute("Id", Convert.ToString(reader.Item("fk_CleryIncident")))
        End If

        'Read Clery related meta information
        reader.NextResult()
        ' With no row in this set, the flag elements stay empty and LocationData gets no Id
        ' attribute, but all of them are still appended below.
        If reader.Read Then
            ' Convert.ToBoolean accepts only "True" or "False" text, in any case. A null column
            ' yields an empty string and throws a FormatException, so these columns must be
            ' non-null; the Boolean is written back as "True" or "False".
            xmlRace.InnerText = Convert.ToBoolean(reader("IsRaceRelated").ToString())
            xmlOreintation.InnerText = Convert.ToBoolean(reader("IsSexualOrientRelated").ToString())
            xmlGender.InnerText = Convert.ToBoolean(reader("IsGenderRelated").ToString())
            xmlEthinicity.InnerText = Convert.ToBoolean(reader("IsEthnicityRelated").ToString())
            xmlReligion.InnerText = Convert.ToBoolean(reader("IsReligionRelated").ToString())
            xmlDisability.InnerText = Convert.ToBoolean(reader("IsDisabilityRelated").ToString())
            xmllocation.SetAttribute("Id", reader("LocationCode"))
            xmlhousing.InnerText = Convert.ToBoolean(reader("IsStudentHousing").ToString())
            xmlOther.InnerText = Convert.ToBoolean(reader("IsOther").ToString())
        End If
        'Read clery people information
        reader.NextResult()
        ' Offenders are named by their position in the result set, not by key, so the third row
        ' read becomes "Person 3".
        Dim i As Integer = 1
        While reader.Read
            xmlPerson = xmldoc.CreateElement("Person")
            xmlPerson.SetAttribute("Id", reader.Item("pk_CleryIncidentOffender"))
            ' Every loaded offender, crime and caution carries IsUpdatedDB "True" and IsDeleted
            ' "False".
            xmlPerson.SetAttribute("IsUpdatedDB", "True")
            xmlPerson.SetAttribute("IsDeleted", "False")

            Dim xmlname As XmlElement
            xmlname = xmldoc.CreateElement("Name")
            xmlname.InnerText = "Person " + i.ToString
            xmlPerson.AppendChild(xmlname)
            xmlPersonAlchol = xmldoc.CreateElement("Alcohol")
            xmlPersonAlcholArrested = xmldoc.CreateElement("Arrested")
            xmlPersonAlcholReferred = xmldoc.CreateElement("Referred")
            xmlPersonAlcholArrested.InnerText = Convert.ToBoolean(reader("IsAlchArrest").ToString())
            xmlPersonAlcholReferred.InnerText = Convert.ToBoolean(reader("IsAlchRefer").ToString())
            xmlPersonAlchol.AppendChild(xmlPersonAlcholArrested)
            xmlPersonAlchol.AppendChild(xmlPersonAlcholReferred)
            xmlPerson.AppendChild(xmlPersonAlchol)

            xmlPersonDrug = xmldoc.CreateElement("Drug")
            xmlPersonDrugArrested = xmldoc.CreateElement("Arrested")
            xmlPersonDrugReferred = xmldoc.CreateElement("Referred")
            xmlPersonDrugArrested.InnerText = Convert.ToBoolean(reader("IsDrugArrest").ToString())
            xmlPersonDrugReferred.InnerText = Convert.ToBoolean(reader("IsDrugRefer").ToString())
            xmlPersonDrug.AppendChild(xmlPersonDrugArrested)
            xmlPersonDrug.AppendChild(xmlPersonDrugReferred)
            xmlPerson.AppendChild(xmlPersonDrug)

            xmlPersonWeapon = xmldoc.CreateElement("Weapon")
            xmlPersonWeaponArrested = xmldoc.CreateElement("Arrested")
            xmlPersonWeaponReferred = xmldoc.CreateElement("Referred")
            xmlPersonWeaponArrested.InnerText = Convert.ToBoolean(reader("IsWeaponArrest").ToString())
            xmlPersonWeaponReferred.InnerText = Convert.ToBoolean(reader("IsWeaponRefer").ToString())
            xmlPersonWeapon.AppendChild(xmlPersonWeaponArrested)
            xmlPersonWeapon.AppendChild(xmlPersonWeaponReferred)
            xmlPerson.AppendChild(xmlPersonWeapon)
            xmloffenderList.AppendChild(xmlPerson)

            i = i + 1

        End While

        'read clery crime information
        reader.NextResult()
        While reader.Read
            xmlcrime = xmldoc.CreateElement("Crime")
            xmlcrime.SetAttribute("Id", reader.Item("pk_CleryIncidentCrime"))
            xmlcrime.SetAttribute("IsUpdatedDB", "True")
            xmlcrime.SetAttribute("IsDeleted", "False")
            Dim xmlCrimeCode As XmlElement
            Dim xmlCrimeDesc As XmlElement
            xmlCrimeCode = xmldoc.CreateElement("CrimeCode")
            xmlCrimeDesc = xmldoc.CreateElement("CrimeDesc")
            xmlCrimeCode.InnerText = reader.Item("CrimeCodeDesc")
            xmlCrimeCode.SetAttribute("Id", reader.Item("CrimeCode"))
            xmlCrimeDesc.InnerText = reader.Item("CrimeDesc")
            xmlcrime.AppendChild(xmlCrimeCode)
            xmlcrime.AppendChild(xmlCrimeDesc)
            xmlcrimelist.AppendChild(xmlcrime)
        End While
        reader.Close()
        Sqlconnection1.Close()
        ' The append order below fixes the child order of Clerydata in the returned XML.
        xmlSection.AppendChild(xmlnoClery)
        xmlSection.AppendChild(xmlyesClery)
        xmlSection.AppendChild(xmllocation)
        xmlSection.AppendChild(xmlhousing)
        xmlSection.AppendChild(xmlOther)
        xmlSection.AppendChild(xmlRace)
        xmlSection.AppendChild(xmlGender)
        xmlSection.AppendChild(xmlReligion)
        xmlSection.AppendChild(xmlOreintation)
        xmlSection.AppendChild(xmlEthinicity)
        xmlSection.AppendChild(xmlDisability)
        xmlSection.AppendChild(xmlcrimelist)
        xmlSection.AppendChild(xmloffenderList)
        xmlAlchol.AppendChild(xmlAlcholArrested)
        xmlAlchol.AppendChild(xmlAlcholReferred)
        xmlNoOffenceList.AppendChild(xmlAlchol)
        xmlDrug.AppendChild(xmlDrugArrested)
        xmlDrug.AppendChild(xmlDrugReferred)
        xmlNoOffenceList.AppendChild(xmlDrug)
        xmlWeapon.AppendChild(xmlWeaponArrested)
        xmlWeapon.AppendChild(xmlWeaponReferred)
        xmlNoOffenceList.AppendChild(xmlWeapon)
        xmlSection.AppendChild(xmlNoOffenceList)
        xmlSection.AppendChild(xmlMarkClery)
        ' Only the section's outer XML is returned; the elements are never attached to xmldoc
        ' itself.
        Return (xmlSection.OuterXml)

    End Function

#End Region

#Region "Animals"
    ''' <summary>
    ''' Builds an Animals element with one Animal per row of ReportAnimalList. As a side effect it
    ''' adds each animal's media files to xmlDigitalMedia.
    ''' </summary>
    Public Function LoadAnimalXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String
        Dim sqlCmdr As SqlCommand = New SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing

        Dim sqlCmdr1 As SqlCommand = New SqlCommand
        Dim reader1 As SqlClient.SqlDataReader = Nothing

        Dim sqlCmdr2 As SqlCommand = New SqlCommand
        Dim reader2 As SqlClient.SqlDataReader = Nothing

        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        Sqlconnection2.ConnectionString = Application.Item("SQLConnectionString")
        Sqlconnection3.ConnectionString = Application.Item("SQLConnectionString")

        'Command to read Animal Information
        sqlCmdr.CommandText = "dbo.[ReportAnimalList]"
        sqlCmdr.CommandType = CommandType.StoredProcedure
        sqlCmdr.Connection = Sqlconnection1

        sqlCmdr.Parameters.Clear()
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmdr.Parameters
            .Item(0).Value = New Guid(ReportId)

        End With

        Dim xmldoc As XmlDocument = New XmlDocument
        Dim xmlAnimal As XmlElement
        Dim xmlAnimalMain As XmlElement

        Dim xmlName As XmlElement
        Dim xmlSpecies As XmlElement
        Dim xmlBreed As XmlElement
        Dim xmlHairLenght As XmlElement
        Dim xmlHairColor As XmlElement
        Dim xmlSex As XmlElement
        Dim xmlAltered As XmlElement
        Dim xmlTag As XmlElement
        Dim xmlTattos As XmlElement

        Dim xmlHasChipProvidor As XmlElement
        Dim xmlChipProvidor As XmlElement
        Dim xmlChipNumber As XmlElement
        Dim xmlOwner As XmlElement

        Dim xmlHasOffense As XmlElement
        Dim xmlTicketOffense As XmlElement
        Dim xmlTicketNumber As XmlElement

        Dim xmlTicketDateTime As XmlElement
        Dim xmlTicketDate As XmlElement
        Dim xmlTicketTime As XmlElement
        Dim xmlcaution As XmlElement


        xmlAnimalMain = xmldoc.CreateElement("Animals")


        Sqlconnection1.Open()
        ' This reader stays open on Sqlconnection1 for the whole loop. The per-animal detail,
        ' caution and media queries therefore each run on their own connection (2, 3 and 4),
        ' because a connection without multiple active result sets carries only one open reader at
        ' a time.
        reader = sqlCmdr.ExecuteReader
        While reader.Read
            sqlCmdr1.CommandText = "dbo.[AnimalGetByEntityId]"
            sqlCmdr1.CommandType = CommandType.StoredProcedure
            sqlCmdr1.Connection = Sqlconnection2
            Sqlconnection2.Open()
            ' The same command object is reused for every animal, so its parameters are cleared
            ' before @AnimalId is added again. Without this, each later row would add another
            ' @AnimalId.
            sqlCmdr1.Parameters.Clear()

            sqlCmdr1.Parameters.Add(New SqlClient.SqlParameter("@AnimalId", SqlDbType.Int, 4))
            sqlCmdr1.Parameters(0).Value = reader.Item("pk_Animal")


            reader1 = sqlCmdr1.ExecuteReader

            xmlAnimal = xmldoc.CreateElement("Animal")
            xmlName = xmldoc.CreateElement("Name")
            xmlTag = xmldoc.CreateElement("Tag")
            xmlSpecies = xmldoc.CreateElement("AnimalType")
            xmlBreed = xmldoc.CreateElement("AnimalBreed")
            xmlHairLenght = xmldoc.CreateElement("HairLength")
            xmlHairColor = xmldoc.CreateElement("AnimalHairColor")
            xmlSex = xmldoc.CreateElement("Sex")
            xmlAltered = xmldoc.CreateElement("Altered")
            xmlTattos = xmldoc.CreateElement("Tattoo")

            xmlHasChipProvidor = xmldoc.CreateElement("HasChipProvider")
            xmlChipProvidor = xmldoc.CreateElement("ChipProviderName")
            xmlChipNumber = xmldoc.CreateElement("ChipNumber")
            xmlOwner = xmldoc.CreateElement("Owner")

            xmlHasOffense = xmldoc.CreateElement("HasOffense")
            xmlTicketOffense = xmldoc.CreateElement("TicketOffense")
            xmlTicketNumber = xmldoc.CreateElement("TicketNumber")
            xmlTicketDateTime = xmldoc.CreateElement("TicketDateTime")
            xmlTicketDate = xmldoc.CreateElement("Date")
            xmlTicketTime = xmldoc.CreateElement("Time")

            xmlcaution = xmldoc.CreateElement("Cautions")

            ' When AnimalGetByEntityId returns no row, the Animal element is still appended, but
            ' without Id or flag attributes, with empty children and with no cautions. Its media
            ' are still loaded.
            If reader1.Read Then
                ' The Id comes from the outer list row, which is the same key used for the caution
                ' and media queries.
                xmlAnimal.SetAttribute("Id", reader.Item("pk_Animal").ToString())

                xmlAnimal.SetAttribute("IsNewAnimal", "False")

                xmlAnimal.SetAttribute("IsDeleted", "False")
                xmlAnimal.SetAttribute("ImageId", "")

                If reader1.Item("fk_AnimalType") IsNot DBNull.Value Then
                    xmlSpecies.SetAttribute("Id", reader1.Item("fk_AnimalType"))
                End If

                If reader1.Item("fk_AnimalBreed") IsNot DBNull.Value Then

                    xmlBreed.SetAttribute("Id", reader1.Item("fk_AnimalBreed"))
                End If
                If reader1.Item("fk_AnimalHairColor") IsNot DBNull.Value Then
                    xmlHairColor.SetAttribute("Id", reader1.Item("fk_AnimalHairColor"))
                End If
                If reader1.Item("fk_HairLength") IsNot DBNull.Value Then
                    xmlHairLenght.SetAttribute("Id", reader1.Item("fk_HairLength"))
                End If
                If reader1.Item("fk_Sex") IsNot DBNull.Value Then
                    xmlSex.SetAttribute("Id", reader1.Item("fk_Sex"))
                End If
                If reader1.Item("Altered") IsNot DBNull.Value Then
                    xmlAltered.SetAttribute("Id", reader1.Item("Altered"))
                End If

                If reader1.Item("Name") IsNot DBNull.Value Then
                    xmlName.InnerText = reader1.Item("Name")
                End If
                If reader1.Item("Tag") IsNot DBNull.Value Then
                    xmlTag.InnerText = reader1.Item("Tag")
                End If
                If reader1.Item("Tattoo") IsNot DBNull.Value Then
                    xmlTattos.InnerText = reader1.Item("Tattoo")
                End If

                If reader1.Item("HasChipProvidor") IsNot DBNull.Value Then
                    xmlHasChipProvidor.SetAttribute("Id", reader1.Item("HasChipProvidor"))
                End If

                If reader1.Item("ChipNumber") IsNot DBNull.Value Then
                    xmlChipNumber.InnerText = reader1.Item("ChipNumber")
                End If
                If reader1.Item("ChipProvidorName") IsNot DBNull.Value Then
                    xmlChipProvidor.InnerText = reader1.Item("ChipProvidorName")
                End If
                If reader1.Item("Owner") IsNot DBNull.Value Then
                    xmlOwner.InnerText = reader1.Item("Owner")
                End If

                If reader1.Item("Offence") IsNot DBNull.Value Then
                    xmlHasOffense.SetAttribute("Id", reader1.Item("Offence"))
                End If

                If reader1.Item("TicketOffense") IsNot DBNull.Value Then
                    xmlTicketOffense.InnerText = reader1.Item("TicketOffense")
                End If
                If reader1.Item("TicketNumber") IsNot DBNull.Value Then
                    xmlTicketNumber.InnerText = reader1.Item("TicketNumber")
                End If
                If reader1.Item("TicketDateTime") IsNot DBNull.Value Then
                    ' The value is turned into text and parsed back with the current culture, then
                    ' split. The date part is written in short date form and the time of day as a
                    ' TimeSpan string such as "14:05:00".
                    xmlTicketDate.InnerText = Date.Parse(reader1.Item("TicketDateTime")).ToShortDateString

                    xmlTicketTime.InnerText = Date.Parse(reader1.Item("TicketDateTime")).TimeOfDay.ToString
                End If

                sqlCmdr2.CommandText = "dbo.[AnimalCautionGet]"
                sqlCmdr2.Connection = Sqlconnection3
                sqlCmdr2.CommandType = CommandType.StoredProcedure
                sqlCmdr2.Parameters.Clear()
                sqlCmdr2.Parameters.Add(New SqlClient.SqlParameter("@AnimalId", SqlDbType.Int, 4))
                sqlCmdr2.Parameters(0).Value = reader.Item("pk_Animal")


                ' Sqlconnection3 is opened only for animals that have a detail row, and it is
                ' closed again before the next animal.
                Sqlconnection3.Open()
                reader2 = sqlCmdr2.ExecuteReader
                Dim xmlcautinital As XmlElement
                While reader2.Read
                    xmlcautinital = xmldoc.CreateElement("Caution")
                    xmlcautinital.SetAttribute("Id", reader2("AnimalUseCautionId"))

                    xmlcautinital.SetAttribute("IsUpdatedDB", "True")
                    xmlcautinital.SetAttribute("IsDeleted", "False")

                    xmlcautinital.InnerText = reader2("Note")
                    xmlcaution.AppendChild(xmlcautinital)
                End While
                reader2.Close()
                Sqlconnection3.Close()
            End If
            reader1.Close()
            Sqlconnection2.Close()

            xmlAnimal.AppendChild(xmlName)
            xmlAnimal.AppendChild(xmlTag)
            xmlAnimal.AppendChild(xmlSpecies)
            xmlAnimal.AppendChild(xmlBreed)
            xmlAnimal.AppendChild(xmlHairLenght)
            xmlAnimal.AppendChild(xmlHairColor)
            xmlAnimal.AppendChild(xmlSex)
            xmlAnimal.AppendChild(xmlAltered)
            xmlAnimal.AppendChild(xmlTattos)
            xmlAnimal.AppendChild(xmlHasChipProvidor)
            xmlAnimal.AppendChild(xmlChipProvidor)
            xmlAnimal.AppendChild(xmlChipNumber)
            xmlAnimal.AppendChild(xmlOwner)

            xmlAnimal.AppendChild(xmlHasOffense)
            xmlAnimal.AppendChild(xmlTicketOffense)
            xmlAnimal.AppendChild(xmlTicketNumber)
            xmlTicketDateTime.AppendChild(xmlTicketDate)
            xmlTicketDateTime.AppendChild(xmlTicketTime)
            xmlAnimal.AppendChild(xmlTicketDateTime)
            xmlAnimal.AppendChild(xmlcaution)
            xmlAnimalMain.AppendChild(xmlAnimal)
            ' Media are loaded after the animal is appended, while the list reader and
            ' Sqlconnection1 are still open, so LoadDigitalMedia works on Sqlconnection4.
            LoadDigitalMedia(reader.Item("pk_Animal").ToString().ToString(), 121, xmlDigitalMedia)
        End While
        reader.Close()
        Sqlconnection1.Close()
        Return (xmlAnimalMain.OuterXml)

    End Function


    ''' <summary>
    ''' Appends one Files element for ParentId and ItemType to xmlDigitalMedia. It holds one File
    ''' child per media row, with the file contents as base64 text.
    ''' </summary>
    Public Sub LoadDigitalMedia(ByVal ParentId As String, ByVal ItemType As Integer, ByVal xmlDigitalMedia As XmlElement)
        Dim sqlCmd As SqlCommand = New SqlCommand
        Dim dataReader As SqlDataReader = Nothing
        Dim fileContents As String
        Sqlconnection4.ConnectionString = Application.Item("SQLConnectionString")

        sqlCmd.CommandText = "dbo.[DigitalMediaGet]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = Sqlconnection4

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@parentID", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_ItemType", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@GetLastItem", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Item(0).Value = Session.Item("userguid")
        sqlCmd.Parameters.Item(1).Value = ParentId
        sqlCmd.Parameters.Item(2).Value = ItemType
        sqlCmd.Parameters.Item(3).Value = 0

        Try
            Sqlconnection4.Open()
            dataReader = sqlCmd.ExecuteReader()

            ' These elements are created from LoadXmlDocument but appended to xmlDigitalMedia, so
            ' xmlDigitalMedia must belong to that same document. AppendChild rejects a node owned
            ' by another document.
            Dim xmlElementfiles As Xml.XmlElement = LoadXmlDocument.CreateElement("Files")
            xmlElementfiles.SetAttribute("ParentId", ParentId)
            xmlElementfiles.SetAttribute("ItemType", ItemType)

            Do While dataReader.Read()
                Dim xmlElementFile As Xml.XmlElement = LoadXmlDocument.CreateElement("File")
                xmlElementFile.SetAttribute("Id", dataReader("pk_DigitalMedia").ToString())
                xmlElementFile.SetAttribute("FileName", "")
                xmlElementFile.SetAttribute("Extension", dataReader("Extension").ToString())
                xmlElementFile.SetAttribute("ItemType", ItemType)
                xmlElementFile.SetAttribute("Title", dataReader.Item("Title"))

                xmlElementFile.SetAttribute("IsDeleted", "False")
                xmlElementFile.SetAttribute("IsNew", "False")
                xmlElementFile.SetAttribute("Description", dataReader("Detail"))
                ' The stored file is named by key and extension, so key 42 with extension "jpg"
                ' gives "42.jpg". The group is read from the GroupId attribute of xmlDigitalMedia,
                ' which yields an empty string when the attribute is missing.
                fileContents = GetBase64FromFile(dataReader("pk_DigitalMedia").ToString() + "." + dataReader("Extension").ToString(), xmlDigitalMedia.GetAttribute("GroupId"))
                xmlElementFile.InnerText = fileContents
                xmlElementfiles.AppendChild(xmlElementFile)
            Loop

            ' The Files element is appended even when no rows are read, so every parent gets one,
            ' possibly empty. If a query or file read throws, nothing is appended for this parent.
            xmlDigitalMedia.AppendChild(xmlElementfiles)

            dataReader.Close()
        Finally
            ' The reader may already be closed by the normal path, or still open after an
            ' exception; both cases end with the reader and connection closed.
            If Not dataReader Is Nothing Then
                If Not dataReader.IsClosed Then
                    dataReader.Close()
                End If
            End If

            If Sqlconnection4.State = ConnectionState.Open Then
                Sqlconnection4.Close()
            End If
        End Try
    End Sub

#End Region

#Region "CustomField"

    ''' <summary>
    ''' Builds a CustomFields element with one Field per custom field value of the report, for the
    ''' group that the logged-in user's permissions give for this report.
    ''' </summary>
    Public Function LoadCustomFieldXml(ByVal strReportId As String) As String

        Dim sqlCmd As SqlCommand = New SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim groupId As Integer
        ' fetch group information
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        Dim reportGuid As Object = New Guid(strReportId)
        ' The session must hold a ZENMERELPermissions object under "LoggedInUser"; it is kept in
        ' the LoggedInuser field.
        LoggedInuser = Session.Item("LoggedInUser")
        groupId = LoggedInuser.GetGroupID(reportGuid)


        With sqlCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[dbo].[CustomFieldValuesGet]"
            .Parameters.Add("@GroupId", SqlDbType.Int, 4)
            .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)
            .Parameters.Item(0).Value = groupId
            .Parameters.Item(1).Value = reportGuid
        End With

        Dim xmldoc As XmlDocument = New XmlDocument
        Dim xmlCustomField As XmlElement
        Dim xmlcustomfields As XmlElement

        xmlcustomfields = xmldoc.CreateElement("CustomFields")
        Dim strtype As String = Nothing

        Try
            Sqlconnection1.Open()
            reader = sqlCmd.ExecuteReader

            While reader.Read
                xmlCustomField = xmldoc.CreateElement("Field")
                xmlCustomField.SetAttribute("Id", reader("pk_CustomField").ToString())
                ' A null value becomes an empty Value attribute, since ToString of DBNull gives an
                ' empty string.
                xmlCustomField.SetAttribute("Value", reader("value").ToString())

                ' Matching is exact and case-sensitive: only these three upper-case names are
                ' mapped to control types.
                Select Case reader("FieldType").ToString()
                    Case ("TEXTBOX")
                        strtype = "ZENMERELTextBox"
                    Case ("DROPDOWN")
                        strtype = "ZENMERELDropDown"

                    Case ("CHECKBOX")
                        strtype = "ZENMERELCheckbox"
                End Select
                xmlCustomField.SetAttribute("Type", strtype)
                xmlCustomField.SetAttribute("ClientID", "")

                xmlcustomfields.AppendChild(xmlCustomField)

            End While
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        Return (xmlcustomfields.OuterXml)
    End Function

#End Region

#Region "Entity"
    ''' <summary>
    ''' Builds a Contacts element from the entities listed for the report, with each entity added by
    ''' LoadEntitySingleXml. An empty list returns an empty Contacts element.
    ''' </summary>
    Public Function LoadEntityXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String

        Dim sqlCmdr As SqlCommand = New SqlCommand
        sqlCmdr.CommandText = "dbo.[ReportEntityList]"
        sqlCmdr.CommandType = CommandType.StoredProcedure
        Dim reader As SqlClient.SqlDataReader = Nothing
        Sqlconnection2.ConnectionString = Application.Item("SQLConnectionString")
        ' The entity list uses Sqlconnection2 and keeps its reader open while LoadEntitySingleXml
        ' runs for each row, so that per-entity loading cannot read on Sqlconnection2.
        sqlCmdr.Connection = Sqlconnection2
        sqlCmdr.Parameters.Clear()
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmdr.Parameters
            .Item(0).Value = New Guid(ReportId)
        End With

        Dim xmlDoc As XmlDocument = New XmlDocument
        Dim xmlEntities As XmlElement = xmlDoc.CreateElement("Contacts")

        Try
            Sqlconnection2.Open()
            reader = sqlCmdr.ExecuteReader
            While reader.Read()
                LoadEntitySingleXml(xmlDoc, reader("pk_entity"), xmlEntities, xmlDigitalMedia)
            End While
        Finally
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If

            ' Sqlconnection1 is closed here as well, so it is left closed even when the per-entity
            ' loading is interrupted by an exception.
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If

            If Sqlconnection2.State = ConnectionState.Open Then
                Sqlconnection2.Close()
            End If
        End Try

        Return (xmlEntities.OuterXml)
    End Function

#End Region

End Class
