Imports System.Xml

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

    Private Sub UpdatePropertyXml(ByVal xmlProperty As XmlElement, ByVal xmlReport As XmlElement)
        Dim XmlReportMainInfo As System.Xml.XmlElement
        XmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim command As New SqlClient.SqlCommand
        command.CommandText = "dbo.[PropertyUpdate]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1

        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@pk_Property", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyCategory", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@Description", System.Data.SqlDbType.VarChar, 200))
        command.Parameters.Add(New SqlClient.SqlParameter("@Brand", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Model", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@UPC", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@SerialNumber", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Size", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Value", System.Data.SqlDbType.Decimal, 9))
        command.Parameters.Add(New SqlClient.SqlParameter("@Quantity", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Disposition", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyType", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_entity", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@IsPropertyOnHand", System.Data.SqlDbType.Bit, 1))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyLocation", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_UCRPropertyCode", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@IsDamaged", System.Data.SqlDbType.Bit, 1))
        command.Parameters.Add(New SqlClient.SqlParameter("@Damage", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@RecoveredBy", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@RecoveredValue", System.Data.SqlDbType.Decimal, 9))
        command.Parameters.Add(New SqlClient.SqlParameter("@RecoveredDate", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ReferenceNo", System.Data.SqlDbType.VarChar, 50))

        Dim ApproximateSize, ApproximateValue, propertyBrand, PropertyModel, BarcodeNumber, PropertyNotes, IsPropertyOnHand, IsDamaged As String
        Dim SerialNumber, PropertyDescription, Quantity, RecoveredDate, RecoveredValue, RecoveredBy, SpecificDamage As String
        Dim PropertyCategoryId, PropertyTypeId, PropertyDispositionId, PropertyLocationId, UCRCodeId As Object
        Dim OwnerId As String
        Dim PropertyCategory, PropertyLocation, PropertyDisposition, PropertyType, ownerObject, UCRCodeObject As System.Xml.XmlElement
        Dim NewOwnerId As String
        Dim xmlOwnerNode As System.Xml.XmlElement

        With command.Parameters
            .Item(0).Value = CInt(XmlReportMainInfo.GetAttribute("RecorderId"))
            ' Who updated information

            'check if it is new property
            Dim IsNewProperty As String = xmlProperty.GetAttribute("IsNewProperty")
            If IsNewProperty = "True" Then
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If

            PropertyCategory = xmlProperty.SelectSingleNode("PropertyCategory")
            PropertyCategoryId = PropertyCategory.GetAttribute("Id")
            If PropertyCategoryId <> "-1" And PropertyCategoryId <> "" Then ' PropertyCategoryID
                .Item(2).Value = CInt(PropertyCategoryId)
            End If

            PropertyDescription = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If PropertyDescription <> Nothing Then
                .Item(3).Value = PropertyDescription
            End If
            propertyBrand = xmlProperty.SelectSingleNode("Brand").InnerText
            If propertyBrand <> Nothing Then
                .Item(4).Value = propertyBrand
            End If
            PropertyModel = xmlProperty.SelectSingleNode("Model").InnerText
            If PropertyModel <> Nothing Then
                .Item(5).Value = PropertyModel
            End If
            BarcodeNumber = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If BarcodeNumber <> Nothing Then
                .Item(6).Value = BarcodeNumber
            End If
            SerialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If SerialNumber <> Nothing Then
                .Item(7).Value = SerialNumber
            End If
            ApproximateSize = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If ApproximateSize <> Nothing Then
                .Item(8).Value = ApproximateSize
            End If
            ApproximateValue = xmlProperty.SelectSingleNode("ApproximateValue").InnerText
            If ApproximateValue <> Nothing Then
                .Item(9).Value = Decimal.Parse(ApproximateValue)
            End If
            Quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If Quantity <> Nothing Then
                .Item(10).Value = Integer.Parse(Quantity)
            End If
            PropertyNotes = xmlProperty.SelectSingleNode("Note").InnerText
            If PropertyNotes <> Nothing Then
                .Item(11).Value = PropertyNotes
            End If
            PropertyDisposition = xmlProperty.SelectSingleNode("PropertyDisposition")
            PropertyDispositionId = PropertyDisposition.GetAttribute("Id")
            If PropertyDispositionId <> "-1" And PropertyDispositionId <> "" Then 'DispositionID
                .Item(12).Value = CInt(PropertyDispositionId)
            End If
            PropertyType = xmlProperty.SelectSingleNode("PropertyType")
            PropertyTypeId = PropertyType.GetAttribute("Id")
            If PropertyTypeId <> "-1" And PropertyTypeId <> "" Then 'PropertyTypeID
                .Item(13).Value = CInt(PropertyTypeId)
            End If
            ownerObject = xmlProperty.SelectSingleNode("Owner")
            OwnerId = ownerObject.GetAttribute("Id")
            If OwnerId <> "-1" And OwnerId <> "" Then 'OwnerId
                xmlOwnerNode = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & OwnerId & "']")
                If Not xmlOwnerNode Is Nothing Then
                    If xmlOwnerNode.GetAttribute("IsNewContact") = "True" Then ' Entity has been added to DB
                        NewOwnerId = xmlOwnerNode.GetAttribute("NewentityId")
                        If Not NewOwnerId Is Nothing Then
                            OwnerId = NewOwnerId
                        End If
                    End If
                End If
                .Item(14).Value = CInt(OwnerId)
            End If
            IsPropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText
            If IsPropertyOnHand = "True" Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If
            PropertyLocation = xmlProperty.SelectSingleNode("PropertyLocation")
            PropertyLocationId = PropertyLocation.GetAttribute("Id")
            If PropertyLocationId <> "-1" And PropertyLocationId <> "" Then ' Property Location
                .Item(16).Value = CInt(PropertyLocationId)
            End If
            UCRCodeObject = xmlProperty.SelectSingleNode("UCR")
            UCRCodeId = UCRCodeObject.GetAttribute("Id")
            If UCRCodeId <> "-1" And UCRCodeId <> "" Then 'UCRCode
                .Item(17).Value = CInt(UCRCodeId)
            End If
            IsDamaged = xmlProperty.SelectSingleNode("IsDamaged").InnerText

            If IsDamaged = "True" Then
                .Item("@IsDamaged").Value = True
            Else
                .Item("@IsDamaged").Value = False
            End If
            SpecificDamage = xmlProperty.SelectSingleNode("SpecificDamage").InnerText
            If SpecificDamage <> Nothing Then
                .Item("@Damage").Value = SpecificDamage
            Else
                .Item("@Damage").Value = DBNull.Value
            End If
            Dim TurnedInBy As System.Xml.XmlElement
            TurnedInBy = xmlProperty.SelectSingleNode("TurnedInBy")
            Dim TurnedInById As String = TurnedInBy.GetAttribute("Id")
            If TurnedInById <> "-1" And TurnedInById <> "" Then ' Turned in by
                Dim xmlTurnedInByNode As System.Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & TurnedInById & "']")
                If Not xmlTurnedInByNode Is Nothing Then
                    If xmlTurnedInByNode.GetAttribute("IsNewContact") = "True" Then ' Entity has been added to DB
                        Dim NewTurnedInById As String = xmlTurnedInByNode.GetAttribute("NewentityId")
                        If Not NewTurnedInById Is Nothing Then
                            TurnedInById = NewTurnedInById
                        End If
                    End If
                End If
                .Item("@RecoveredBy").Value = CInt(TurnedInById)
            End If
            RecoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If RecoveredValue <> Nothing Then
                .Item("@RecoveredValue").Value = Decimal.Parse(RecoveredValue)
            End If
            RecoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If RecoveredDate <> Nothing Then
                .Item("@RecoveredDate").Value = Date.Parse(RecoveredDate)
            End If
            .Item("@ReferenceNo").Value = xmlProperty.SelectSingleNode("PropertyReferenceNumber").InnerText
        End With
        Try
            Sqlconnection1.Open()
            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub DeletePropertyXml(ByVal xmlProperty As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim command As New System.Data.SqlClient.SqlCommand
        command.CommandText = "dbo.[PropertyDelete]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@pk_Property", SqlDbType.Int, 4))
        Dim IsNewProperty As String
        With command.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))  ' Recorder
            ' Check if the property has been add to DB
            IsNewProperty = xmlProperty.GetAttribute("IsNewProperty")
            If IsNewProperty = "True" Then
                ' Property has been inserted into DB
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                ' Property has not been inserted into DB
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If
        End With
        Try
            Sqlconnection1.Open()
            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub SyncExternalAgencyXml(ByVal xmlReport As XmlElement)
        'Update the information related to agencies in xml to database
        Dim i As Integer
        Dim xmlExternalAgencyInfo As System.Xml.XmlElement
        Dim xmlAllExternalAgencyInfo As System.Xml.XmlNodeList

        Dim xmlAllExternalAgencyInfosNode As System.Xml.XmlElement = xmlReport.SelectSingleNode("ExternalAgencyInformations")
        Dim xmlReportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlAllExternalAgencyInfo = xmlAllExternalAgencyInfosNode.SelectNodes("ExternalAgencyInfo")

        Dim TotalNodeNumber As Object = xmlAllExternalAgencyInfo.Count
        With xmlAllExternalAgencyInfo
            For i = 0 To TotalNodeNumber - 1
                Dim IsInsertedToDB, IsDeleted As String
                xmlExternalAgencyInfo = xmlAllExternalAgencyInfo(i)
                ' Check if the Agency attributes have been added to DB

                IsInsertedToDB = xmlExternalAgencyInfo.GetAttribute("IsUpdatedDB")

                ' Check if the Agency has been deleted

                IsDeleted = xmlExternalAgencyInfo.GetAttribute("IsDeleted")
                If IsInsertedToDB = "False" Then
                    ' Need to insert to DB first
                    InsertExternalAgencyXml(xmlExternalAgencyInfo, xmlReportMainInfo)

                End If
                ' Update the agency information
                UpdateExternalAgencyXml(xmlExternalAgencyInfo, xmlReportMainInfo)

                If IsDeleted = "True" Then
                    ' Delete it from Database
                    DeleteExternalAgencyXml(xmlExternalAgencyInfo, xmlReportMainInfo)
                End If
            Next
        End With
    End Sub
    Private Sub InsertExternalAgencyXml(ByVal xmlExternalAgencyInfo As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim command As New System.Data.SqlClient.SqlCommand
        command.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1
        command.Parameters.Clear()
        command.CommandText = "dbo.[reportagencyinsert]"
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_user", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", System.Data.SqlDbType.VarChar, 100))
        command.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactId", System.Data.SqlDbType.VarChar, 20))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactName", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", System.Data.SqlDbType.SmallDateTime, 4))
        With command.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId")) 'fk_User

            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))  'Report ID

            Dim ExternalAgency As System.Xml.XmlElement = xmlExternalAgencyInfo.SelectSingleNode("ExternalAgency")
            Dim ExternalAgencyId As Object = ExternalAgency.GetAttribute("Id")

            If Not (ExternalAgencyId = "" Or ExternalAgencyId = "-1") Then  ' External Agency 
                .Item(2).Value = CInt(ExternalAgencyId)
            End If

            If Not xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation") Is Nothing Then
                Dim SpecificInfo As String = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
                If SpecificInfo <> Nothing Then 'Item 3
                    .Item(3).Value = SpecificInfo
                End If
            End If
            Dim CaseNumber As String = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
            If CaseNumber <> Nothing Then 'Item4
                .Item(4).Value = CaseNumber
            End If
            Dim Note As String = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
            If Note <> Nothing Then
                .Item(5).Value = Note
            End If

            Dim ContactId = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText

            If ContactId <> Nothing Then
                .Item("@ContactId").Value = ContactId
            End If

            Dim ContactName = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText
            If ContactName <> Nothing Then
                .Item("@ContactName").Value = ContactName
            End If

            Dim ContactedDate, ContactedTime, ArrivedDate, ArrivedTime, ClearedDate, ClearedTime As String
            Dim Contacted, Arrived, Cleared As System.Xml.XmlElement

            Contacted = xmlExternalAgencyInfo.SelectSingleNode("Contacted")
            ContactedDate = Contacted.SelectSingleNode("Date").InnerText
            ContactedTime = Contacted.SelectSingleNode("Time").InnerText
            ContactedTime = CheckTimeFormat(ContactedTime)
            If ContactedDate <> Nothing And ContactedTime <> Nothing Then
                Dim sContacted = ContactedDate & " " & ContactedTime ' "08/07/2009 21:00:00"
                Dim dtContacted As Date
                dtContacted = Date.Parse(sContacted)
                .Item("@ContactTime").Value = dtContacted
            End If

            Arrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
            ArrivedDate = Arrived.SelectSingleNode("Date").InnerText
            ArrivedTime = Arrived.SelectSingleNode("Time").InnerText
            ArrivedTime = CheckTimeFormat(ArrivedTime)

            If ArrivedDate <> Nothing And ArrivedTime <> Nothing Then
                Dim sArrived = ArrivedDate & " " & ArrivedTime
                Dim dtArrived As Date

                dtArrived = Date.Parse(sArrived)

                .Item("@ArrivalTime").Value = dtArrived

            End If

            Cleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
            ClearedDate = Cleared.SelectSingleNode("Date").InnerText
            ClearedTime = Cleared.SelectSingleNode("Time").InnerText
            ClearedTime = CheckTimeFormat(ClearedTime)
            If ClearedDate <> Nothing And ClearedTime <> Nothing Then
                Dim sCleared = ClearedDate & " " & ClearedTime
                Dim dtCleared As Date

                dtCleared = Date.Parse(sCleared)

                .Item("@ClearedTime").Value = dtCleared

            End If

        End With
        Try
            Dim ReportAgencyId As String

            Sqlconnection1.Open()

            ReportAgencyId = command.ExecuteScalar().ToString
            ' Update the Id and if of value to identify
            xmlExternalAgencyInfo.SetAttribute("Id", ReportAgencyId)
            xmlExternalAgencyInfo.SetAttribute("IsUpdatedDB", "True")

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub UpdateExternalAgencyXml(ByVal xmlExternalAgencyInfo As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim command As New SqlClient.SqlCommand
        command.Connection = Sqlconnection1
        command.CommandText = "dbo.[ReportAgencyUpdate]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure

        command.Parameters.Add(New SqlClient.SqlParameter("@pk_ReportAgency", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", System.Data.SqlDbType.VarChar, 100))
        command.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactId", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactName", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", System.Data.SqlDbType.SmallDateTime, 4))

        command.Parameters.Item(0).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        command.Parameters.Item(1).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))    'fk_User

        Dim ExternalAgencyInfo As System.Xml.XmlElement
        Dim ExternalAgency As System.Xml.XmlElement
        Dim ExternalAgencyId As Object
        ExternalAgencyInfo = xmlExternalAgencyInfo
        ExternalAgency = ExternalAgencyInfo.SelectSingleNode("ExternalAgency")
        ExternalAgencyId = ExternalAgency.GetAttribute("Id")

        If ExternalAgencyId <> "-1" And ExternalAgencyId <> "" Then  ' External Agency 
            command.Parameters.Item(2).Value = CInt(ExternalAgencyId)
        End If

        Dim SpecificInfo, AgencyCaseNumber, ExternalAgencyNote As String
        Dim ContactId, AgencyContactName As String

        SpecificInfo = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
        If SpecificInfo <> Nothing Then 'Item 3
            command.Parameters.Item(3).Value = SpecificInfo
        End If
        AgencyCaseNumber = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
        If AgencyCaseNumber <> Nothing Then 'Item 4
            command.Parameters.Item(4).Value = AgencyCaseNumber
        End If
        ExternalAgencyNote = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
        If ExternalAgencyNote <> Nothing Then 'Item 5
            command.Parameters.Item(5).Value = ExternalAgencyNote
        End If
        ContactId = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText
        If ContactId <> Nothing Then 'Item 6
            command.Parameters.Item("@ContactId").Value = ContactId
        End If
        AgencyContactName = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText 'Item 7
        If AgencyContactName <> Nothing Then
            command.Parameters.Item("@ContactName").Value = AgencyContactName
        End If
        Dim Contacted As System.Xml.XmlElement = xmlExternalAgencyInfo.SelectSingleNode("Contacted")

        Dim ContacetedDate, ContactedTime As String
        ContacetedDate = Contacted.SelectSingleNode("Date").InnerText
        ContactedTime = Contacted.SelectSingleNode("Time").InnerText
        ContactedTime = CheckTimeFormat(ContactedTime)
        If ContacetedDate <> Nothing And ContactedTime <> Nothing Then
            Dim sContancted As String = ContacetedDate & " " & ContactedTime

            Dim dtContacted As Date = Date.Parse(sContancted)

            command.Parameters.Item("@ContactTime").Value = dtContacted
        End If

        Dim Arrived As System.Xml.XmlElement
        Dim ArrivedDate, ArrivedTime As String

        Arrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
        ArrivedDate = Arrived.SelectSingleNode("Date").InnerText
        ArrivedTime = Arrived.SelectSingleNode("Time").InnerText
        ArrivedTime = CheckTimeFormat(ArrivedTime)
        If ArrivedDate <> Nothing And ArrivedTime <> Nothing Then
            Dim sArrived As String = ArrivedDate & " " & ArrivedTime

            Dim dtArrived As Date = Date.Parse(sArrived)

            command.Parameters.Item("@ArrivalTime").Value = dtArrived

        End If
        Dim Cleared As System.Xml.XmlElement
        Dim ClearedDate, ClearedTime As String

        Cleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
        ClearedDate = Cleared.SelectSingleNode("Date").InnerText
        ClearedTime = Cleared.SelectSingleNode("Time").InnerText
        ClearedTime = CheckTimeFormat(ClearedTime)

        If ClearedDate <> Nothing And ClearedTime <> Nothing Then
            Dim sCleared As String = ClearedDate & " " & ClearedTime

            Dim dtCleared As Date = Date.Parse(sCleared)

            command.Parameters.Item("@ClearedTime").Value = dtCleared

        End If
        Try
            Sqlconnection1.Open()

            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub DeleteExternalAgencyXml(ByVal xmlExternalAgencyInfo As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim command As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1
        command.CommandText = "dbo.[ReportAgencyDelete]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure

        command.Parameters.Add(New SqlClient.SqlParameter("@fk_user", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_reportagency", System.Data.SqlDbType.Int, 4))

        command.Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        command.Parameters.Item(1).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        Try
            Sqlconnection1.Open()
            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

End Class
