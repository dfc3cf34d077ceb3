Imports System.Xml
Imports System.Data.SqlClient


Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "Declaration"

#End Region
#Region "OfficeWitness"

    Private Sub InsertOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim ReportId As Guid
        Dim RecorderId, OfficerWitnessID As Integer

        Dim oWitnessCommand As New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        With oWitnessCommand
            .CommandText = "dbo.[ReportTheftObserverInsert]"
            .Parameters.Clear()
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            RecorderId = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            OfficerWitnessID = CType(xmlOfficeWitness.GetAttribute("Id"), Integer)
            ReportId = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Parameters(0).Value = RecorderId
            .Parameters(1).Value = OfficerWitnessID
            .Parameters(2).Value = ReportId

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()

            End Try
        End With
    End Sub

    Private Sub DeleteOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim reportId As New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        Dim oWitnessDeleteComm As New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With oWitnessDeleteComm
            .CommandText = "dbo.[ReportTheftObserverDelete]"
            .Parameters.Clear()
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Parameters(1).Value = CType(xmlOfficeWitness.GetAttribute("Id"), Integer)
            .Parameters(2).Value = reportId

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub

#End Region

#Region " Animal"

    Private Sub SyncAnimalXml(ByVal xmlReport As XmlElement)
        Dim counter, countAnimal As Integer
        Dim xmlAnimal As XmlElement
        Dim ReportMainInfo, xmlAnimals As XmlElement
        Dim xmlAnimalList As XmlNodeList

        xmlAnimals = xmlReport.SelectSingleNode("Animals")
        ReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        xmlAnimalList = xmlAnimals.SelectNodes("Animal")
        countAnimal = xmlAnimalList.Count
        Dim id, IsNewAnimal, IsDelete As String
        For counter = 0 To countAnimal - 1
            xmlAnimal = xmlAnimalList(counter)
            id = xmlAnimal.GetAttribute("Id")
            IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
            IsDelete = xmlAnimal.GetAttribute("IsDeleted")
            If IsNewAnimal = "True" Then
                InsertAnimalXml(xmlAnimal, xmlReport)
            End If
            UpdateAnimalXml(xmlAnimal, xmlReport)
            If IsDelete = "True" Then
                DeleteAnimalXml(xmlAnimal, ReportMainInfo)
            End If
            SyncCautionsXml(xmlAnimal, ReportMainInfo)
        Next

    End Sub

    Private Sub InsertAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReport As XmlElement)
        Dim oAnimalCommand As SqlCommand
        Dim xmlReportMainInfo As XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        oAnimalCommand = New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        oAnimalCommand.Parameters.Clear()
        Dim HasOffense, AnimalTypeId, AnimalBreedId, AnimalHairColorId, SexId, AlteredId, ChipProviderName, ChipNumber, HairLengthId, TicketNo, OffenseOnTicket, Name, Tattoo, Tag As String
        Dim OwnerId As Object

        Dim SQLdate, SQLTime As String
        Dim TicketDateTime As Date
        Dim DateTime As Object

        With oAnimalCommand
            .Connection = Sqlconnection1
            .CommandType = System.Data.CommandType.StoredProcedure
            .CommandText = "AnimalInsert"

            Try

                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@IsInactive", SqlDbType.Bit)
                .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)

                .Parameters.Add("@AnimalType", SqlDbType.Int)
                .Parameters.Add("@AnimalBreed", SqlDbType.Int)
                .Parameters.Add("@Sex", SqlDbType.Int)
                .Parameters.Add("@Altered", SqlDbType.Int)
                .Parameters.Add("@Name", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tag", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tattoo", SqlDbType.VarChar, 100)

                .Parameters.Add("@HasChipProvidor", SqlDbType.Int)
                .Parameters.Add("@ChipProvidorName", SqlDbType.VarChar, 100)
                .Parameters.Add("@ChipNumber", SqlDbType.VarChar, 30)

                .Parameters.Add("@HairLength", SqlDbType.Int)
                .Parameters.Add("@AnimalHairColor", SqlDbType.Int)
                .Parameters.Add("@Offence", SqlDbType.Int)
                .Parameters.Add("@TicketNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@TicketOffense", SqlDbType.VarChar, 100)
                .Parameters.Add("@TicketDateTime", SqlDbType.SmallDateTime)

                .Parameters.Add("@Owner", SqlDbType.Int)

                .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                .Parameters(1).Value = 0
                .Parameters(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
                Dim xmlAnimaTypeElmt As XmlElement = xmlAnimal.SelectSingleNode("AnimalType")

                AnimalTypeId = xmlAnimaTypeElmt.GetAttribute("Id")
                If AnimalTypeId <> "-1" And AnimalTypeId <> "" Then .Parameters(3).Value = CType(AnimalTypeId, Integer)

                Dim xmlAnimaBreedElmt As XmlElement = xmlAnimal.SelectSingleNode("AnimalBreed")
                AnimalBreedId = xmlAnimaBreedElmt.GetAttribute("Id")
                If AnimalBreedId <> "-1" And AnimalBreedId <> "" Then .Parameters(4).Value = CType(AnimalBreedId, Integer)

                Dim xmlSexElmt As XmlElement = xmlAnimal.SelectSingleNode("Sex")

                SexId = xmlSexElmt.GetAttribute("Id")
                If SexId <> "-1" And SexId <> "" Then .Parameters(5).Value = CType(SexId, Integer)


                Dim xmlAltered As XmlElement = xmlAnimal.SelectSingleNode("Altered")
                AlteredId = xmlAltered.GetAttribute("Id")
                If AlteredId <> "-1" And AlteredId <> "" Then .Parameters(6).Value = CType(AlteredId, Integer)

                Name = xmlAnimal.SelectSingleNode("Name").InnerText
                If Name IsNot String.Empty Then .Parameters(7).Value = Name

                Tag = xmlAnimal.SelectSingleNode("Tag").InnerText
                If Tag IsNot String.Empty Then .Parameters(8).Value = Tag

                Tattoo = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If Tattoo IsNot String.Empty Then .Parameters(9).Value = Tattoo

                Dim xmlChipProvider As XmlElement = xmlAnimal.SelectSingleNode("HasChipProvider")
                HasOffense = xmlChipProvider.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(10).Value = CType(HasOffense, Integer)

                ChipProviderName = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If ChipProviderName IsNot String.Empty Then .Parameters(11).Value = ChipProviderName

                ChipNumber = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If ChipNumber IsNot String.Empty Then .Parameters(12).Value = ChipNumber

                Dim xmlHairLength As XmlElement = xmlAnimal.SelectSingleNode("HairLength")
                HairLengthId = xmlHairLength.GetAttribute("Id")
                If HairLengthId <> "-1" And HairLengthId <> "" Then .Parameters(13).Value = CType(HairLengthId, Integer)

                Dim xmlAnimalHairColor As XmlElement = xmlAnimal.SelectSingleNode("AnimalHairColor")
                AnimalHairColorId = xmlAnimalHairColor.GetAttribute("Id")
                If AnimalHairColorId <> "-1" And AnimalHairColorId <> "" Then .Parameters(14).Value = CType(AnimalHairColorId, Integer)

                Dim xmlHasOffense As XmlElement = xmlAnimal.SelectSingleNode("HasOffense")
                HasOffense = xmlHasOffense.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(15).Value = CType(HasOffense, Integer)

                TicketNo = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If TicketNo IsNot String.Empty Then .Parameters(16).Value = TicketNo

                OffenseOnTicket = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If OffenseOnTicket IsNot String.Empty Then .Parameters(17).Value = OffenseOnTicket

                Dim xmlTicketDateTime As XmlElement = xmlAnimal.SelectSingleNode("TicketDateTime")
                SQLdate = xmlTicketDateTime.SelectSingleNode("Date").InnerText
                SQLTime = xmlTicketDateTime.SelectSingleNode("Time").InnerText

                SQLTime = CheckTimeFormat(SQLTime)

                If SQLdate IsNot String.Empty And SQLTime IsNot String.Empty Then
                    DateTime = SQLdate & " " & SQLTime
                    TicketDateTime = Date.Parse(DateTime)
                    .Parameters(18).Value = TicketDateTime
                End If

                Dim xmlOwner As XmlElement = xmlAnimal.SelectSingleNode("Owner")
                OwnerId = xmlOwner.GetAttribute("Id")
                If Not OwnerId = "-1" And Not OwnerId = "" Then
                    Dim xmlContact As XmlElement
                    xmlContact = FindContactByEntityId(xmlReport, CStr(OwnerId))
                    If Not xmlContact Is Nothing Then
                        If xmlContact.GetAttribute("IsNewContact") = "True" Then
                            Dim newId As String
                            newId = xmlContact.GetAttribute("NewentityId")
                            If Not newId Is Nothing Then
                                OwnerId = newId
                            End If
                        End If
                    End If
                    .Parameters(19).Value = CType(OwnerId, Integer)
                End If

                Sqlconnection1.Open()
                Dim newAnimalId As String
                newAnimalId = .ExecuteScalar
                xmlAnimal.SetAttribute("NewId", newAnimalId)
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try

        End With

    End Sub

    Private Sub UpdateAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReport As XmlElement)
        Dim HasOffense, AnimalTypeId, AnimalBreedId, AnimalHairColorId, SexId, AlteredId, ChipProviderName, ChipNumber, HairLengthId, TicketNo, OffenseOnTicket, Name, Tattoo, Tag As String
        Dim OwnerId As Object
        Dim IsNewAnimal, SQLdate, SQLTime As String
        Dim TicketDateTime As Date
        Dim oAnimalUpdateCommand As SqlCommand
        Dim xmlReportMainInfo, xmlTicketDateTime, xmlOwner, xmlHasOffense, xmlAnimaTypeElmt, xmlAnimaBreedElmt, xmlSexElmt, xmlAltered, xmlChipProvider As XmlElement
        Dim xmlAnimalHairColor, xmlHairLength As XmlElement
        Dim DateTime As Object

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        oAnimalUpdateCommand = New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        oAnimalUpdateCommand.Parameters.Clear()

        With oAnimalUpdateCommand


            .Connection = Sqlconnection1
            .CommandType = System.Data.CommandType.StoredProcedure
            .CommandText = "AnimalUpdate"

            Try

                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@IsInactive", SqlDbType.Bit)
                .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)

                .Parameters.Add("@AnimalType", SqlDbType.Int)
                .Parameters.Add("@AnimalBreed", SqlDbType.Int)
                .Parameters.Add("@Sex", SqlDbType.Int)
                .Parameters.Add("@Altered", SqlDbType.Int)
                .Parameters.Add("@Name", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tag", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tattoo", SqlDbType.VarChar, 100)

                .Parameters.Add("@HasChipProvidor", SqlDbType.Int)
                .Parameters.Add("@ChipProvidorName", SqlDbType.VarChar, 100)
                .Parameters.Add("@ChipNumber", SqlDbType.VarChar, 30)

                .Parameters.Add("@HairLength", SqlDbType.Int)
                .Parameters.Add("@AnimalHairColor", SqlDbType.Int)
                .Parameters.Add("@Offence", SqlDbType.Int)
                .Parameters.Add("@TicketNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@TicketOffense", SqlDbType.VarChar, 100)
                .Parameters.Add("@TicketDateTime", SqlDbType.SmallDateTime)

                .Parameters.Add("@Owner", SqlDbType.Int)

                .Parameters.Add("@AnimalId", SqlDbType.Int)


                .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                .Parameters(1).Value = 0
                .Parameters(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

                xmlAnimaTypeElmt = xmlAnimal.SelectSingleNode("AnimalType")

                AnimalTypeId = xmlAnimaTypeElmt.GetAttribute("Id")
                If AnimalTypeId <> "-1" And AnimalTypeId <> "" Then .Parameters(3).Value = CType(AnimalTypeId, Integer)

                xmlAnimaBreedElmt = xmlAnimal.SelectSingleNode("AnimalBreed")

                AnimalBreedId = xmlAnimaBreedElmt.GetAttribute("Id")
                If AnimalBreedId <> "-1" And AnimalBreedId <> "" Then .Parameters(4).Value = CType(AnimalBreedId, Integer)

                xmlSexElmt = xmlAnimal.SelectSingleNode("Sex")

                SexId = xmlSexElmt.GetAttribute("Id")
                If SexId <> "-1" And SexId <> "" Then .Parameters(5).Value = CType(SexId, Integer)

                xmlAltered = xmlAnimal.SelectSingleNode("Altered")

                AlteredId = xmlAltered.GetAttribute("Id")
                If AlteredId <> "-1" And AlteredId <> "" Then .Parameters(6).Value = CType(AlteredId, Integer)

                Name = xmlAnimal.SelectSingleNode("Name").InnerText
                If Name IsNot String.Empty Then .Parameters(7).Value = Name

                Tag = xmlAnimal.SelectSingleNode("Tag").InnerText
                If Tag IsNot String.Empty Then .Parameters(8).Value = Tag

                Tattoo = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If Tattoo IsNot String.Empty Then .Parameters(9).Value = Tattoo

                xmlChipProvider = xmlAnimal.SelectSingleNode("HasChipProvider")
                HasOffense = xmlChipProvider.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(10).Value = CType(HasOffense, Integer)

                ChipProviderName = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If ChipProviderName IsNot String.Empty Then .Parameters(11).Value = ChipProviderName

                ChipNumber = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If ChipNumber IsNot String.Empty Then .Parameters(12).Value = ChipNumber

                xmlHairLength = xmlAnimal.SelectSingleNode("HairLength")
                HairLengthId = xmlHairLength.GetAttribute("Id")
                If HairLengthId <> "-1" And HairLengthId <> "" Then .Parameters(13).Value = CType(HairLengthId, Integer)

                xmlAnimalHairColor = xmlAnimal.SelectSingleNode("AnimalHairColor")
                AnimalHairColorId = xmlAnimalHairColor.GetAttribute("Id")
                If AnimalHairColorId <> "-1" And AnimalHairColorId <> "" Then .Parameters(14).Value = CType(AnimalHairColorId, Integer)

                xmlHasOffense = xmlAnimal.SelectSingleNode("HasOffense")
                HasOffense = xmlHasOffense.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(15).Value = CType(HasOffense, Integer)

                TicketNo = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If TicketNo IsNot String.Empty Then .Parameters(16).Value = TicketNo

                OffenseOnTicket = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If OffenseOnTicket IsNot String.Empty Then .Parameters(17).Value = OffenseOnTicket

                xmlTicketDateTime = xmlAnimal.SelectSingleNode("TicketDateTime")

                SQLdate = xmlTicketDateTime.SelectSingleNode("Date").InnerText
                SQLTime = xmlTicketDateTime.SelectSingleNode("Time").InnerText

                SQLTime = CheckTimeFormat(SQLTime)

                If SQLdate IsNot String.Empty And SQLTime IsNot String.Empty Then
                    DateTime = SQLdate & " " & SQLTime
                    TicketDateTime = Date.Parse(DateTime)
                    .Parameters(18).Value = TicketDateTime
                End If


                xmlOwner = xmlAnimal.SelectSingleNode("Owner")

                OwnerId = xmlOwner.GetAttribute("Id")
                If Not OwnerId = "-1" And Not OwnerId = "" Then
                    Dim xmlContact As XmlElement
                    xmlContact = FindContactByEntityId(xmlReport, CStr(OwnerId))
                    If Not xmlContact Is Nothing Then
                        If xmlContact.GetAttribute("IsNewContact") = "True" Then
                            Dim newId As String
                            newId = xmlContact.GetAttribute("NewentityId")
                            If Not newId Is Nothing Then
                                OwnerId = newId
                            End If
                        End If
                    End If
                    .Parameters(19).Value = CType(OwnerId, Integer)
                End If

                IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
                If IsNewAnimal = "True" Then
                    .Parameters(20).Value = CType(xmlAnimal.GetAttribute("NewId"), Integer)
                Else
                    .Parameters(20).Value = CType(xmlAnimal.GetAttribute("Id"), Integer)
                End If

                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With

    End Sub

    Private Sub DeleteAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim oAnimalDeleteCommand As New SqlCommand()
        Dim IsNewAnimal As String

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With oAnimalDeleteCommand
            .CommandText = "dbo.[AnimalDelete]"
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Clear()
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Animal", SqlDbType.Int, 4))

            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
            If IsNewAnimal = "True" Then
                .Parameters(1).Value = Integer.Parse(xmlAnimal.GetAttribute("NewId"))
            Else
                .Parameters(1).Value = Integer.Parse(xmlAnimal.GetAttribute("Id"))
            End If


            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub

    Private Function FindContactByEntityId(ByVal xmlReport As XmlElement, ByVal entityId As String) As XmlElement
        For Each xmlContactNode As XmlNode In xmlReport.SelectNodes("Contacts/Contact")
            Dim xmlContactElmt As XmlElement = TryCast(xmlContactNode, XmlElement)
            If xmlContactElmt IsNot Nothing AndAlso xmlContactElmt.GetAttribute("entityId") = entityId Then
                Return xmlContactElmt
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region " Cautions "

    Private Sub SyncCautionsXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim counter, countCaution As Integer
        Dim xmlCaution As XmlElement

        Dim xmlCautions As XmlElement
        Dim xmlCautionList As XmlNodeList

        xmlCautions = xmlAnimal.SelectSingleNode("Cautions")

        xmlCautionList = xmlCautions.SelectNodes("Caution")
        countCaution = xmlCautionList.Count
        Dim id, IsInserted, IsDelete As String

        For counter = 0 To countCaution - 1
            xmlCaution = xmlCautionList(counter)
            id = xmlCaution.GetAttribute("Id")
            IsInserted = xmlCaution.GetAttribute("IsUpdatedDB")
            IsDelete = xmlCaution.GetAttribute("IsDeleted")
            If IsInserted = "False" Then
                InsertCautions(xmlCaution, xmlAnimal, xmlReportMainInfo)
            End If

            If IsDelete = "True" Then
                DeleteCautions(xmlCaution)
            End If
        Next
    End Sub

#End Region

End Class
