Imports System.Xml
Imports System.Data.SqlClient

Partial Class SyncOfflineXml
	Inherits System.Web.UI.Page

    'REQ-1472
    Private Sub DeleteOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim guidReportId As Guid
        guidReportId = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .CommandText = "dbo.[ReportTheftObserverDelete]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters.Item(1).Value = CInt(xmlOfficeWitness.GetAttribute("Id"))
            .Parameters.Item(2).Value = guidReportId

            Try
                SqlConnection1.Open()

                .ExecuteNonQuery()

                SqlConnection1.Close()
            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

#Region "Animals"
    Private Sub SyncAnimalXml(ByVal xmlReport As XmlElement)

        Dim xmlAnimals As XmlElement = xmlReport.SelectSingleNode("Animals")
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim animals As XmlNodeList = xmlAnimals.SelectNodes("Animal")
        Dim animalsTotalCount = animals.Count
        Dim i As Integer
        For i = 0 To animalsTotalCount - 1
            Dim xmlAnimal As XmlElement = CType(animals.Item(i), XmlElement)
            Dim animalId As String = xmlAnimal.GetAttribute("Id")
            Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
            Dim isDeleted As String = xmlAnimal.GetAttribute("IsDeleted")
            If isNewAnimal = "True" Then
                InsertAnimalXml(xmlAnimal, xmlReportMainInfo)
            End If
            UpdateAnimalXml(xmlAnimal, xmlReportMainInfo)
            If isDeleted = "True" Then
                DeleteAnimalXml(xmlAnimal, xmlReportMainInfo)
            End If
            SyncCautionsXml(xmlAnimal, xmlReportMainInfo)

        Next

    End Sub

    Private Sub InsertAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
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

                .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                .Parameters.Item(1).Value = 0
                .Parameters.Item(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

                Dim xmlAnimalType As XmlElement = xmlAnimal.SelectSingleNode("AnimalType")
                Dim animalTypeId As String = xmlAnimalType.GetAttribute("Id")
                If animalTypeId <> "-1" Then
                    .Parameters.Item(3).Value = CInt(animalTypeId)
                End If

                Dim xmlAnimalBreed As XmlElement = xmlAnimal.SelectSingleNode("AnimalBreed")
                Dim animalBreedId As String = xmlAnimalBreed.GetAttribute("Id")
                If animalBreedId <> "-1" Then
                    .Parameters.Item(4).Value = CInt(animalBreedId)
                End If

                Dim xmlSex As XmlElement = xmlAnimal.SelectSingleNode("Sex")
                Dim sexId As String = xmlSex.GetAttribute("Id")
                If sexId <> "-1" Then
                    .Parameters.Item(5).Value = CInt(sexId)
                End If

                Dim xmlAltered As XmlElement = xmlAnimal.SelectSingleNode("Altered")
                Dim alteredId As String = xmlAltered.GetAttribute("Id")
                If alteredId <> "-1" Then
                    .Parameters.Item(6).Value = CInt(alteredId)
                End If

                Dim name As String = xmlAnimal.SelectSingleNode("Name").InnerText
                If name IsNot String.Empty Then .Parameters.Item(7).Value = name

                Dim tag As String = xmlAnimal.SelectSingleNode("Tag").InnerText
                If tag IsNot String.Empty Then .Parameters.Item(8).Value = tag

                Dim tattoo As String = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If tattoo IsNot String.Empty Then .Parameters.Item(9).Value = tattoo

                Dim xmlHasChipProvider As XmlElement = xmlAnimal.SelectSingleNode("HasChipProvider")
                Dim hasChipProviderId As String = xmlHasChipProvider.GetAttribute("Id")
                If hasChipProviderId <> "-1" Then
                    .Parameters.Item(10).Value = CInt(hasChipProviderId)
                End If

                Dim chipProviderName As String = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If chipProviderName IsNot String.Empty Then .Parameters.Item(11).Value = chipProviderName

                Dim chipNumber As String = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If chipNumber IsNot String.Empty Then .Parameters.Item(12).Value = chipNumber

                Dim xmlHairLength As XmlElement = xmlAnimal.SelectSingleNode("HairLength")
                Dim hairLengthId As String = xmlHairLength.GetAttribute("Id")
                If hairLengthId <> "-1" Then
                    .Parameters.Item(13).Value = CInt(hairLengthId)
                End If

                Dim xmlHairColor As XmlElement = xmlAnimal.SelectSingleNode("AnimalHairColor")
                Dim hairColorId As String = xmlHairColor.GetAttribute("Id")
                If hairColorId <> "-1" Then
                    .Parameters.Item(14).Value = CInt(hairColorId)
                End If

                Dim xmlHasOffense As XmlElement = xmlAnimal.SelectSingleNode("HasOffense")
                Dim offenseId As String = xmlHasOffense.GetAttribute("Id")
                If offenseId <> "-1" Then
                    .Parameters.Item(15).Value = CInt(offenseId)
                End If

                Dim ticketNumber As String = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If ticketNumber IsNot String.Empty Then .Parameters.Item(16).Value = ticketNumber

                Dim ticketOffense As String = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If ticketOffense IsNot String.Empty Then .Parameters.Item(17).Value = ticketOffense

                Dim xmlTicketDatetime As XmlElement = xmlAnimal.SelectSingleNode("TicketDateTime")
                Dim ticketDate As String = xmlTicketDatetime.SelectSingleNode("Date").InnerText
                Dim ticketTime As String = xmlTicketDatetime.SelectSingleNode("Time").InnerText
                ticketTime = CheckTimeFormat(ticketTime)
                Dim ticketDateTime As DateTime
                If Not ticketDate Is String.Empty And Not ticketTime Is String.Empty Then
                    Dim ticketfulltime As Object = ticketDate + " " + ticketTime
                    ticketDateTime = DateTime.Parse(ticketfulltime)
                    .Parameters.Item(18).Value = ticketDateTime
                End If

                Dim owner As String = xmlAnimal.SelectSingleNode("Owner").InnerText
                If owner IsNot String.Empty Then .Parameters.Item(19).Value = CInt(owner)

                'execute .
                SqlConnection1.Open()
                Dim animalId As String = .ExecuteScalar
                xmlAnimal.SetAttribute("NewId", animalId)
                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

    Private Sub UpdateAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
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

                .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                .Parameters.Item(1).Value = 0
                .Parameters.Item(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

                Dim xmlAnimalType As XmlElement = xmlAnimal.SelectSingleNode("AnimalType")
                Dim animalTypeId As String = xmlAnimalType.GetAttribute("Id")
                If animalTypeId <> "-1" Then
                    .Parameters.Item(3).Value = CInt(animalTypeId)
                End If

                Dim xmlAnimalBreed As XmlElement = xmlAnimal.SelectSingleNode("AnimalBreed")
                Dim animalBreedId As String = xmlAnimalBreed.GetAttribute("Id")
                If animalBreedId <> "-1" Then
                    .Parameters.Item(4).Value = CInt(animalBreedId)
                End If

                Dim xmlSex As XmlElement = xmlAnimal.SelectSingleNode("Sex")
                Dim sexId As String = xmlSex.GetAttribute("Id")
                If sexId <> "-1" Then
                    .Parameters.Item(5).Value = CInt(sexId)
                End If

                Dim xmlAltered As XmlElement = xmlAnimal.SelectSingleNode("Altered")
                Dim alteredId As String = xmlAltered.GetAttribute("Id")
                If alteredId <> "-1" Then
                    .Parameters.Item(6).Value = CInt(alteredId)
                End If

                Dim name As String = xmlAnimal.SelectSingleNode("Name").InnerText
                If name IsNot String.Empty Then .Parameters.Item(7).Value = name

                Dim tag As String = xmlAnimal.SelectSingleNode("Tag").InnerText
                If tag IsNot String.Empty Then .Parameters.Item(8).Value = tag

                Dim tattoo As String = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If tattoo IsNot String.Empty Then .Parameters.Item(9).Value = tattoo

                Dim xmlHasChipProvider As XmlElement = xmlAnimal.SelectSingleNode("HasChipProvider")
                Dim hasChipProviderId As String = xmlHasChipProvider.GetAttribute("Id")
                If hasChipProviderId <> "-1" Then
                    .Parameters.Item(10).Value = CInt(hasChipProviderId)
                End If

                Dim chipProviderName As String = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If chipProviderName IsNot String.Empty Then .Parameters.Item(11).Value = chipProviderName

                Dim chipNumber As String = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If chipNumber IsNot String.Empty Then .Parameters.Item(12).Value = chipNumber

                Dim xmlHairLength As XmlElement = xmlAnimal.SelectSingleNode("HairLength")
                Dim hairLengthId As String = xmlHairLength.GetAttribute("Id")
                If hairLengthId <> "-1" Then
                    .Parameters.Item(13).Value = CInt(hairLengthId)
                End If

                Dim xmlHairColor As XmlElement = xmlAnimal.SelectSingleNode("AnimalHairColor")
                Dim hairColorId As String = xmlHairColor.GetAttribute("Id")
                If hairColorId <> "-1" Then
                    .Parameters.Item(14).Value = CInt(hairColorId)
                End If

                Dim xmlHasOffense As XmlElement = xmlAnimal.SelectSingleNode("HasOffense")
                Dim offenseId As String = xmlHasOffense.GetAttribute("Id")
                If offenseId <> "-1" Then
                    .Parameters.Item(15).Value = CInt(offenseId)
                End If

                Dim ticketNumber As String = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If ticketNumber IsNot String.Empty Then .Parameters.Item(16).Value = ticketNumber

                Dim ticketOffense As String = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If ticketOffense IsNot String.Empty Then .Parameters.Item(17).Value = ticketOffense

                Dim xmlTicketDatetime As XmlElement = xmlAnimal.SelectSingleNode("TicketDateTime")
                Dim ticketDate As String = xmlTicketDatetime.SelectSingleNode("Date").InnerText
                Dim ticketTime As String = xmlTicketDatetime.SelectSingleNode("Time").InnerText
                ticketTime = CheckTimeFormat(ticketTime)
                Dim ticketDateTime As DateTime
                If Not ticketDate Is String.Empty And Not ticketTime Is String.Empty Then
                    Dim ticketfulltime As Object = ticketDate + " " + ticketTime
                    ticketDateTime = DateTime.Parse(ticketfulltime)
                    .Parameters.Item(18).Value = ticketDateTime
                End If

                Dim owner As String = xmlAnimal.SelectSingleNode("Owner").InnerText
                If owner IsNot String.Empty Then .Parameters.Item(19).Value = CInt(owner)

                Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
                If isNewAnimal = "True" Then
                    .Parameters.Item(20).Value = CInt(xmlAnimal.GetAttribute("NewId"))
                Else
                    .Parameters.Item(20).Value = CInt(xmlAnimal.GetAttribute("Id"))
                End If

                'execute .
                SqlConnection1.Open()
                .ExecuteNonQuery()
                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

    Private Sub DeleteAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .CommandText = "dbo.[AnimalDelete]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Animal", SqlDbType.Int, 4))

            .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
            If isNewAnimal = "True" Then
                .Parameters.Item(1).Value = Integer.Parse(xmlAnimal.GetAttribute("NewId"))
            Else
                .Parameters.Item(1).Value = Integer.Parse(xmlAnimal.GetAttribute("Id"))
            End If
            Try
                SqlConnection1.Open()

                .ExecuteNonQuery()

                SqlConnection1.Close()
            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

#End Region

#Region "Cautions"
    Private Sub SyncCautionsXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim xmlCautions As XmlElement = xmlAnimal.SelectSingleNode("Cautions")
        Dim Cautions As XmlNodeList = xmlCautions.SelectNodes("Caution")

        Dim CautionsTotalCount = Cautions.Count
        Dim i As Integer
        For i = 0 To CautionsTotalCount - 1
            Dim xmlCaution As XmlElement = CType(Cautions.Item(i), XmlElement)
            Dim cautionId As String = xmlCaution.GetAttribute("Id")
            Dim isUpdatedDB As String = xmlCaution.GetAttribute("IsUpdatedDB")
            Dim isDeleted As String = xmlCaution.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then
                InsertCautions(xmlCaution, xmlAnimal, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then
                DeleteCautions(xmlCaution)
            End If
        Next

    End Sub

    Private Sub InsertCautions(ByVal xmlCaution As XmlElement, ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionInsert"

            Try
                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@AnimalId", SqlDbType.Int)
                .Parameters.Add("@Note", SqlDbType.VarChar, 200)

                .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
                If isNewAnimal = "True" Then
                    .Parameters.Item(1).Value = CInt(xmlAnimal.GetAttribute("NewId"))
                Else
                    .Parameters.Item(1).Value = CInt(xmlAnimal.GetAttribute("Id"))
                End If
                Dim note As String = xmlCaution.InnerText
                If note IsNot String.Empty Then .Parameters.Item(2).Value = note

                'execute .
                SqlConnection1.Open()

                Dim cautionId As String = .ExecuteScalar

                xmlCaution.SetAttribute("Id", cautionId)
                xmlCaution.SetAttribute("IsUpdatedDB", "True")

                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

    Private Sub DeleteCautions(ByVal xmlCaution As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionDelete"

            Try
                .Parameters.Add("@AnimalUseCautionId", SqlDbType.Int)

                .Parameters.Item(0).Value = CInt(xmlCaution.GetAttribute("Id"))

                SqlConnection1.Open()

                .ExecuteNonQuery()

                SqlConnection1.Close()
            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub
#End Region


#Region "Vehicles"
    Private Sub SyncVehiclesXml(ByVal xmlReport As XmlElement)
        Dim xmlVehicles As XmlElement = xmlReport.SelectSingleNode("Vehicles")
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim Vehicles As XmlNodeList = xmlVehicles.SelectNodes("Vehicle")

        Dim VehiclesTotalCount = Vehicles.Count
        Dim i As Integer

        For i = 0 To VehiclesTotalCount - 1
            Dim xmlVehicle As XmlElement = CType(Vehicles.Item(i), XmlElement)
            Dim vehicleId As String = xmlVehicle.GetAttribute("Id")
            Dim isNewVehicle As String = xmlVehicle.GetAttribute("IsNewVehicle")
            Dim isDeleted As String = xmlVehicle.GetAttribute("IsDeleted")
            If isNewVehicle = "True" Then
                InsertVehicleXml(xmlVehicle, xmlReport)
            End If
            UpdateVehicleXml(xmlVehicle, xmlReport)
            If isDeleted = "True" Then
                DeleteVehicleXml(xmlVehicle, xmlReportMainInfo)
            End If
        Next

    End Sub
#End Region
End Class
