Imports System.Xml
Imports System.Data.SqlClient
Imports System.Data
Imports System.Runtime.InteropServices
Imports System
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web
Imports System.DirectoryServices
Imports System.Web.UI
Imports System.Web.UI.Page

Partial Class SyncOfflineXml
    Inherits System.Web.UI.Page

#Region "Declaration"


#End Region


#Region "Property (Equipement) "

    Private Sub InsertPropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReport As XmlElement)

        Dim ReportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[PropertyInsert]"
        cmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1


        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyCategory", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@Brand", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@UPC", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@SerialNumber", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Size", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Value", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@Quantity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@fk_Disposition", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_entity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsPropertyOnHand", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyLocation", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_UCRPropertyCode", SqlDbType.Int, 4))


        cmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@RecoveredBy", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@RecoveredValue", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@RecoveredDate", SqlDbType.SmallDateTime, 4))


        Dim value As String
        Dim categoryId As Object
        Dim description As String
        Dim brand As String
        Dim model As String
        Dim barCode As String
        Dim serialNumber As String
        Dim size As String
        Dim quantity As String
        Dim disposition As String
        Dim type As String
        Dim owner As String
        Dim PropertyOnHand As String
        Dim location As String
        Dim ucr As String
        Dim recoveredBy As String
        Dim recoveredValue As String
        Dim recoveredDate As String

        Dim note As String

        With cmd.Parameters

            .Item("@RecordDate").Value = Date.Parse(ReportMainInfo.GetAttribute("RecordDate"))
            .Item(0).Value = CInt(ReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(ReportMainInfo.GetAttribute("ReportId"))

            Dim propertyCategory As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyCategory")

            categoryId = propertyCategory.GetAttribute("Id")

            If Not categoryId = "-1" Then
                .Item(2).Value = CInt(categoryId)
            End If

            description = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If (description IsNot String.Empty) Then
                .Item(3).Value = description
            End If

            brand = xmlProperty.SelectSingleNode("Brand").InnerText
            If (brand IsNot String.Empty) Then
                .Item(4).Value = brand
            End If


            model = xmlProperty.SelectSingleNode("Model").InnerText
            If (model IsNot String.Empty) Then
                .Item(5).Value = model
            End If


            barCode = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If (barCode IsNot String.Empty) Then
                .Item(6).Value = barCode
            End If

            serialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If (serialNumber IsNot String.Empty) Then
                .Item(7).Value = serialNumber
            End If

            size = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If (size IsNot String.Empty) Then
                .Item(8).Value = size
            End If

            value = xmlProperty.SelectSingleNode("ApproximateValue").InnerText

            If (value IsNot String.Empty) Then
                .Item(9).Value = Decimal.Parse(value)
            End If

            quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If (quantity IsNot String.Empty) Then
                .Item(10).Value = Integer.Parse(quantity)
            End If


            note = xmlProperty.SelectSingleNode("Note").InnerText
            If (note IsNot String.Empty) Then
                .Item(11).Value = note
            End If


            Dim propertyDisposition As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyDisposition")

            disposition = propertyDisposition.GetAttribute("Id")

            If Not disposition = "-1" Then
                .Item(12).Value = CInt(disposition)
            End If


            Dim propertyType As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyType")

            type = propertyType.GetAttribute("Id")

            If Not type = "-1" Then
                .Item(13).Value = CInt(type)
            End If

            Dim propertyOwner As System.Xml.XmlElement = xmlProperty.SelectSingleNode("Owner")

            owner = propertyOwner.GetAttribute("Id")

            If Not owner = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & owner & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        If newEntityId Is Nothing = False Then

                            owner = newEntityId

                        End If

                    End If
                End If


                .Item(14).Value = CInt(owner)
            End If


            PropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText
            If (PropertyOnHand = "True") Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If


            Dim propertyLocation As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyLocation")

            location = propertyLocation.GetAttribute("Id")

            If Not location = "-1" Then
                .Item(16).Value = CInt(location)
            End If


            Dim propertyUcr As System.Xml.XmlElement = xmlProperty.SelectSingleNode("UCR")

            ucr = propertyUcr.GetAttribute("Id")

            If Not ucr = "-1" Then
                .Item(17).Value = CInt(ucr)
            End If




            Dim propertyRecoveredBy As System.Xml.XmlElement = xmlProperty.SelectSingleNode("TurnedInBy")

            recoveredBy = propertyRecoveredBy.GetAttribute("Id")

            If Not recoveredBy = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & recoveredBy & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        If newEntityId Is Nothing = False Then

                            recoveredBy = newEntityId

                        End If

                    End If
                End If


                .Item("@RecoveredBy").Value = CInt(recoveredBy)
            End If


            recoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If (recoveredValue IsNot String.Empty) Then
                .Item("@RecoveredValue").Value = Decimal.Parse(recoveredValue)
            End If

            recoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If (recoveredDate IsNot String.Empty) Then
                .Item("@RecoveredDate").Value = Date.Parse(recoveredDate)
            End If
        End With

        Dim propertyId As Integer

        Try
            Sqlconnection1.Open()

            propertyId = CType(cmd.ExecuteScalar(), Integer)
            xmlProperty.SetAttribute("NewId", propertyId.ToString())

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub UpdatePropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReport As XmlElement)

        Dim reportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[PropertyUpdate]"
        cmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Property", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyCategory", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@Brand", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@UPC", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@SerialNumber", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Size", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Value", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@Quantity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@fk_Disposition", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_entity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsPropertyOnHand", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyLocation", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_UCRPropertyCode", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsDamaged", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@Damage", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@RecoveredBy", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@RecoveredValue", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@RecoveredDate", SqlDbType.SmallDateTime, 4))

        Dim value As String
        Dim categoryId As Object
        Dim description As String
        Dim brand As String
        Dim model As String
        Dim barCode As String
        Dim serialNumber As String
        Dim size As String
        Dim quantity As String
        Dim type As Object
        Dim disposition As Object
        Dim owner As String
        Dim PropertyOnHand As String
        Dim location As Object
        Dim ucr As Object
        Dim isDeleted As String
        Dim propertyDamaged As String
        Dim propertySpecificDamage As String


        Dim note As String

        Dim recoveredBy As String
        Dim recoveredValue As String
        Dim recoveredDate As String

        With cmd.Parameters

            .Item(0).Value = CInt(reportMainInfo.GetAttribute("RecorderId"))
            isDeleted = xmlProperty.GetAttribute("IsNewProperty")

            If isDeleted = "True" Then
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If

            Dim propertyCategory As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyCategory")

            categoryId = propertyCategory.GetAttribute("Id")

            If Not categoryId = "-1" Then
                .Item(2).Value = CInt(categoryId)
            End If

            description = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If (description IsNot String.Empty) Then
                .Item(3).Value = CType(description, String)
            End If

            brand = xmlProperty.SelectSingleNode("Brand").InnerText
            If (brand IsNot String.Empty) Then
                .Item(4).Value = CType(brand, String)
            End If

            model = xmlProperty.SelectSingleNode("Model").InnerText
            If (model IsNot String.Empty) Then
                .Item(5).Value = CType(model, String)
            End If

            barCode = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If (barCode IsNot String.Empty) Then
                .Item(6).Value = CType(barCode, String)
            End If

            serialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If (serialNumber IsNot String.Empty) Then
                .Item(7).Value = CType(serialNumber, String)
            End If

            size = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If (size IsNot String.Empty) Then
                .Item(8).Value = CType(size, String)
            End If

            value = xmlProperty.SelectSingleNode("ApproximateValue").InnerText

            If (value IsNot String.Empty) Then
                .Item(9).Value = Decimal.Parse(value)
            End If

            quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If (quantity IsNot String.Empty) Then
                .Item(10).Value = Integer.Parse(quantity)
            End If

            note = xmlProperty.SelectSingleNode("Note").InnerText
            If (note IsNot String.Empty) Then
                .Item(11).Value = CType(note, String)
            End If


            Dim propertyDisposition As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyDisposition")

            disposition = propertyDisposition.GetAttribute("Id")

            If Not disposition = "-1" Then
                .Item(12).Value = CInt(disposition)
            End If

            Dim propertyType As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyType")

            type = propertyType.GetAttribute("Id")

            If Not type = "-1" Then
                .Item(13).Value = CInt(type)
            End If

            Dim propertyOwner As System.Xml.XmlElement = xmlProperty.SelectSingleNode("Owner")

            owner = propertyOwner.GetAttribute("Id")

            If Not owner = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & owner & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        If newEntityId Is Nothing = False Then

                            owner = newEntityId

                        End If

                    End If
                End If


                .Item(14).Value = CInt(owner)
            End If

            PropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText
            If (PropertyOnHand = "True") Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If

            Dim propertyLocation As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyLocation")

            location = propertyLocation.GetAttribute("Id")

            If Not location = "-1" Then
                .Item(16).Value = CInt(location)
            End If


            Dim propertyUcr As System.Xml.XmlElement = xmlProperty.SelectSingleNode("UCR")

            ucr = propertyUcr.GetAttribute("Id")

            If Not ucr = "-1" Then
                .Item(17).Value = CInt(ucr)
            End If

            propertyDamaged = xmlProperty.SelectSingleNode("IsDamaged").InnerText
            If (propertyDamaged = "True") Then
                .Item("@IsDamaged").Value = True
            Else
                .Item("@IsDamaged").Value = False
            End If

            propertySpecificDamage = xmlProperty.SelectSingleNode("SpecificDamage").InnerText
            If (propertySpecificDamage IsNot String.Empty) Then
                .Item("@Damage").Value = propertySpecificDamage
            Else
                .Item("@Damage").Value = DBNull.Value
            End If

            Dim propertyRecoveredBy As System.Xml.XmlElement = xmlProperty.SelectSingleNode("TurnedInBy")

            recoveredBy = propertyRecoveredBy.GetAttribute("Id")

            If Not recoveredBy = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & recoveredBy & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        If newEntityId Is Nothing = False Then

                            recoveredBy = newEntityId

                        End If

                    End If
                End If


                .Item("@RecoveredBy").Value = CInt(recoveredBy)
            End If

            recoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If (recoveredValue IsNot String.Empty) Then
                .Item("@RecoveredValue").Value = Decimal.Parse(recoveredValue)
            End If

            recoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If (recoveredDate IsNot String.Empty) Then
                .Item("@RecoveredDate").Value = Date.Parse(recoveredDate)
            End If
        End With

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

    Private Sub DeletePropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)

        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[PropertyDelete]"
        cmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Property", SqlDbType.Int, 4))


        Dim isDeleted As String

        With cmd.Parameters

            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            isDeleted = xmlProperty.GetAttribute("IsNewProperty")

            If isDeleted = "True" Then
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If

        End With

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

#Region "ExternalAgency"
    Private Sub SyncExternalAgencyXml(ByVal xmlReport As System.Xml.XmlElement)

        Dim externalAgencyInformations As System.Xml.XmlElement = xmlReport.SelectSingleNode("ExternalAgencyInformations")
        Dim reportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")


        Dim myExternalAgencyInfos As XmlNodeList = externalAgencyInformations.SelectNodes("ExternalAgencyInfo")
        Dim myExternalAgencyInfosCount As Object = myExternalAgencyInfos.Count
        Dim currentAgencyInfo As System.Xml.XmlElement
        Dim currentAgencyInfoIsDeleted As String
        Dim currentAgencyInfoIsUpdated As String

        Dim i As Integer

        For i = 0 To (myExternalAgencyInfosCount - 1)

            currentAgencyInfo = myExternalAgencyInfos(i)
            currentAgencyInfoIsUpdated = currentAgencyInfo.GetAttribute("IsUpdatedDB")
            currentAgencyInfoIsDeleted = currentAgencyInfo.GetAttribute("IsDeleted")

            If currentAgencyInfoIsUpdated = "False" Then
                InsertExternalAgencyXml(currentAgencyInfo, reportMainInfo)
            End If

            UpdateExternalAgencyXml(currentAgencyInfo, reportMainInfo)

            If currentAgencyInfoIsDeleted = "True" Then
                DeleteExternalAgencyXml(currentAgencyInfo, reportMainInfo)
            End If

        Next
    End Sub
#End Region

End Class
