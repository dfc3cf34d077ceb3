Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Xml

Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

#Region "Vehicle"

    Private Sub InsertVehicleXml(ByVal xmlVehicle As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim sqlcmd As New SqlCommand

        sqlcmd.CommandText = "dbo.[VehicleInsert]"
        sqlcmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))


        sqlcmd.Parameters.Add(New SqlParameter("@fk_PlateType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Plate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateState", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateExpiration", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@VIN", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@VehicleYear", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleStyle", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleMake", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))


        sqlcmd.Parameters.Add(New SqlParameter("@IsVehicleTowed", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 100))
        sqlcmd.Parameters.Add(New SqlParameter("@towTruckCompany", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckPlate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckDriver", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@towNote", SqlDbType.VarChar, 500))


        sqlcmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4, ParameterDirection.Output, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))

        With sqlcmd.Parameters

            .Item("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            .Item("@fk_User").Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item("@fk_Report").Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            'Vehicle
            Dim vehiclePlateType As XmlElement = xmlVehicle.SelectSingleNode("PlateType")
            Dim vehicleiPlateTypeIdValue As Object = vehiclePlateType.GetAttribute("Id")
            If (Not vehicleiPlateTypeIdValue = "-1") Then
                .Item("@fk_PlateType").Value = CType(vehicleiPlateTypeIdValue, Integer)
            End If

            Dim vehiclePlateNumberValue As String = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
            If (Not vehiclePlateNumberValue Is String.Empty) Then
                .Item("@Plate").Value = vehiclePlateNumberValue
            End If

            Dim vehiclePlateStateValue As String = xmlVehicle.SelectSingleNode("PlateState").InnerText
            If (Not vehiclePlateStateValue Is String.Empty) Then
                .Item("@PlateState").Value = vehiclePlateStateValue
            End If

            Dim vehiclePlateExpirationValue As String = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
            If (Not vehiclePlateExpirationValue Is String.Empty) Then
                .Item("@PlateExpiration").Value = Int32.Parse(vehiclePlateExpirationValue)
            End If

            Dim vehicleVinValue As String = xmlVehicle.SelectSingleNode("VIN").InnerText
            If (Not vehicleVinValue Is String.Empty) Then .Item("@VIN").Value = vehicleVinValue

            Dim vehicleYearValue As String = xmlVehicle.SelectSingleNode("Year").InnerText
            If (Not vehicleYearValue Is String.Empty) Then .Item("@VehicleYear").Value = Int32.Parse(vehicleYearValue)

            Dim vehicleStyle As XmlElement = xmlVehicle.SelectSingleNode("VehicleStyle")
            Dim vehicleStyleValue As Object = vehicleStyle.GetAttribute("Id")
            If (Not vehicleStyleValue = "-1") Then
                .Item("@fk_VehicleStyle").Value = CType(vehicleStyleValue, Integer)
            End If

            Dim vehicleMake As XmlElement = xmlVehicle.SelectSingleNode("VehicleMake")
            Dim vehicleMakeValue As Object = vehicleMake.GetAttribute("Id")
            If (Not vehicleMakeValue = "-1") Then
                .Item("@fk_VehicleMake").Value = CType(vehicleMakeValue, Integer)
            End If

            Dim vehicleColor As XmlElement = xmlVehicle.SelectSingleNode("VehicleColor")
            Dim vehicleColorValue As Object = vehicleColor.GetAttribute("Id")
            If (Not vehicleColorValue = "-1") Then
                .Item("@fk_VehicleColor").Value = CType(vehicleColorValue, Integer)
            End If

            Dim vehicleModelValue As String = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
            If (Not vehicleModelValue Is String.Empty) Then
                .Item("@Model").Value = vehicleModelValue
            End If

            Dim vehicleIsVehicleTowed As String = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
            If (vehicleIsVehicleTowed = "True") Then
                .Item("@IsVehicleTowed").Value = True
            Else
                .Item("@IsVehicleTowed").Value = False
            End If

            Dim vehicleNoteValue As String = xmlVehicle.SelectSingleNode("Note").InnerText
            If (Not vehicleNoteValue Is String.Empty) Then
                .Item("@Note").Value = vehicleNoteValue
            End If

            Dim vehicleTowAddressValue As String = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
            If (Not vehicleTowAddressValue Is String.Empty) Then .Item("@Address").Value = vehicleTowAddressValue

            Dim vehicleTowCompanyValue As String = xmlVehicle.SelectSingleNode("TowCompany").InnerText
            If (Not vehicleTowCompanyValue Is String.Empty) Then .Item("@towTruckCompany").Value = vehicleTowCompanyValue

            Dim vehicleTowTruckLicensePlateValue As String = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
            If (Not vehicleTowTruckLicensePlateValue Is String.Empty) Then .Item("@TowTruckPlate").Value = vehicleTowTruckLicensePlateValue

            Dim vehicleTowDriverNameValue As String = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
            If (Not vehicleTowDriverNameValue Is String.Empty) Then .Item("@TowTruckDriver").Value = vehicleTowDriverNameValue

            Dim vehicleTowNoteValue As String = xmlVehicle.SelectSingleNode("TowNote").InnerText
            If (Not vehicleTowNoteValue Is String.Empty) Then .Item("@towNote").Value = vehicleTowNoteValue

            Dim vehicleOwner As XmlElement = xmlVehicle.SelectSingleNode("VehicleOwner")
            Dim vehicleOwnerValue As Object = vehicleOwner.GetAttribute("Id")
            If Not vehicleOwnerValue = "-1" Then


                Dim entityContact As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact" + "[@entityId ='" + vehicleOwnerValue + "']")
                If Not entityContact Is Nothing AndAlso entityContact.GetAttribute("IsNewContact") = "True" Then
                    Dim newOwnerIdValue As String = entityContact.GetAttribute("NewentityId")
                    If (Not newOwnerIdValue Is Nothing) Then vehicleOwnerValue = newOwnerIdValue
                End If
                .Item("@fk_Entity").Value = CType(vehicleOwnerValue, Integer)

            End If


        End With
        Dim id As Integer
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            id = DirectCast(sqlcmd.Parameters("@pk_Vehicle").Value, Integer)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

        xmlVehicle.SetAttribute("NewId", id.ToString())

    End Sub

    Private Sub UpdateVehicleXml(ByVal xmlVehicle As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim sqlcmd As New SqlCommand

        sqlcmd.CommandText = "dbo.[VehicleUpdate]"
        sqlcmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))

        sqlcmd.Parameters.Add(New SqlParameter("@fk_PlateType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Plate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateState", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@VIN", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateExpiration", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@VehicleYear", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleStyle", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleMake", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))

        sqlcmd.Parameters.Add(New SqlParameter("@IsVehicleTowed", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 100))
        sqlcmd.Parameters.Add(New SqlParameter("@towTruckCompany", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckPlate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckDriver", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@towNote", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))

        sqlcmd.Parameters.Add(New SqlParameter("@IsDamaged", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@Damage", SqlDbType.VarChar, 500))


        With sqlcmd.Parameters

            Dim isNewVehicle As String = xmlVehicle.GetAttribute("IsNewVehicle")
            If (isNewVehicle = "True") Then
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("NewId"))
            Else
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("Id"))
            End If

            'Vehicle
            Dim vehiclePlateType As XmlElement = xmlVehicle.SelectSingleNode("PlateType")
            Dim vehicleiPlateTypeIdValue As Object = vehiclePlateType.GetAttribute("Id")
            If (Not vehicleiPlateTypeIdValue = "-1") Then
                .Item("@fk_PlateType").Value = CType(vehicleiPlateTypeIdValue, Integer)
            End If

            Dim vehiclePlateNumberValue As String = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
            If (Not vehiclePlateNumberValue Is String.Empty) Then
                .Item("@Plate").Value = vehiclePlateNumberValue
            End If

            Dim vehiclePlateStateValue As String = xmlVehicle.SelectSingleNode("PlateState").InnerText
            If (Not vehiclePlateStateValue Is String.Empty) Then
                .Item("@PlateState").Value = vehiclePlateStateValue
            End If

            Dim vehiclePlateExpirationValue As String = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
            If (Not vehiclePlateExpirationValue Is String.Empty) Then
                .Item("@PlateExpiration").Value = Int32.Parse(vehiclePlateExpirationValue)
            End If

            Dim vehicleVinValue As String = xmlVehicle.SelectSingleNode("VIN").InnerText
            If (Not vehicleVinValue Is String.Empty) Then .Item("@VIN").Value = vehicleVinValue

            Dim vehicleYearValue As String = xmlVehicle.SelectSingleNode("Year").InnerText
            If (Not vehicleYearValue Is String.Empty) Then .Item("@VehicleYear").Value = Int32.Parse(vehicleYearValue)

            Dim vehicleStyle As XmlElement = xmlVehicle.SelectSingleNode("VehicleStyle")
            Dim vehicleStyleValue As Object = vehicleStyle.GetAttribute("Id")
            If (Not vehicleStyleValue = "-1") Then
                .Item("@fk_VehicleStyle").Value = CType(vehicleStyleValue, Integer)
            End If

            Dim vehicleMake As XmlElement = xmlVehicle.SelectSingleNode("VehicleMake")
            Dim vehicleMakeValue As Object = vehicleMake.GetAttribute("Id")
            If (Not vehicleMakeValue = "-1") Then
                .Item("@fk_VehicleMake").Value = CType(vehicleMakeValue, Integer)
            End If

            Dim vehicleColor As XmlElement = xmlVehicle.SelectSingleNode("VehicleColor")
            Dim vehicleColorValue As Object = vehicleColor.GetAttribute("Id")
            If (Not vehicleColorValue = "-1") Then
                .Item("@fk_VehicleColor").Value = CType(vehicleColorValue, Integer)
            End If

            Dim vehicleModelValue As String = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
            If (Not vehicleModelValue Is String.Empty) Then
                .Item("@Model").Value = vehicleModelValue
            End If

            Dim vehicleIsVehicleTowed As String = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
            If vehicleIsVehicleTowed = "True" Then
                .Item("@IsVehicleTowed").Value = True
            Else
                .Item("@IsVehicleTowed").Value = False
            End If

            Dim vehicleNoteValue As String = xmlVehicle.SelectSingleNode("Note").InnerText
            If (Not vehicleNoteValue Is String.Empty) Then
                .Item("@Note").Value = vehicleNoteValue
            End If

            Dim vehicleTowAddressValue As String = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
            If (Not vehicleTowAddressValue Is String.Empty) Then .Item("@Address").Value = vehicleTowAddressValue

            Dim vehicleTowCompanyValue As String = xmlVehicle.SelectSingleNode("TowCompany").InnerText
            If (Not vehicleTowCompanyValue Is String.Empty) Then .Item("@towTruckCompany").Value = vehicleTowCompanyValue

            Dim vehicleTowTruckLicensePlateValue As String = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
            If (Not vehicleTowTruckLicensePlateValue Is String.Empty) Then .Item("@TowTruckPlate").Value = vehicleTowTruckLicensePlateValue

            Dim vehicleTowDriverNameValue As String = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
            If (Not vehicleTowDriverNameValue Is String.Empty) Then .Item("@TowTruckDriver").Value = vehicleTowDriverNameValue

            Dim vehicleTowNoteValue As String = xmlVehicle.SelectSingleNode("TowNote").InnerText
            If (Not vehicleTowNoteValue Is String.Empty) Then .Item("@towNote").Value = vehicleTowNoteValue

            .Item("@fk_User").Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            Dim vehicleOwner As XmlElement = xmlVehicle.SelectSingleNode("VehicleOwner")
            Dim vehicleOwnerValue As Object = vehicleOwner.GetAttribute("Id")
            If Not vehicleOwnerValue = "-1" Then

                Dim entityContact As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact" + "[@entityId ='" + vehicleOwnerValue + "']")
                If Not entityContact Is Nothing AndAlso entityContact.GetAttribute("IsNewContact") = "True" Then
                    Dim newOwnerIdValue As String = entityContact.GetAttribute("NewentityId")
                    If (Not newOwnerIdValue Is Nothing) Then vehicleOwnerValue = newOwnerIdValue
                End If
                .Item("@fk_Entity").Value = CType(vehicleOwnerValue, Integer)
            End If

            Dim vehicleIsDamage As String = xmlVehicle.SelectSingleNode("IsDamage").InnerText
            If vehicleIsDamage = "True" Then
                .Item("@IsDamaged").Value = True
            Else
                .Item("@IsDamaged").Value = False
            End If

            Dim vehicleSpecificDamage As String = xmlVehicle.SelectSingleNode("SpecificDamage").InnerText
            If (Not vehicleSpecificDamage Is String.Empty) Then .Item("@Damage").Value = vehicleSpecificDamage

        End With

        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

    End Sub

    Private Sub DeleteVehicleXml(ByVal xmlVehicle As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandText = "dbo.[VehicleDelete]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))

        With sqlcmd.Parameters
            .Item("@fk_User").Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            Dim isNewVehicle As String = xmlVehicle.GetAttribute("IsNewVehicle")
            If (isNewVehicle = "True") Then
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("NewId"))
            Else
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("Id"))
            End If
        End With

        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

    End Sub

#End Region

#Region "Property"

    Private Sub SyncPropertyXml(ByVal xmlReport As XmlElement)
        Dim xmlProperties As XmlElement = xmlReport.SelectSingleNode("Properties")
        Dim xmlProperty As XmlElement
        Dim xmlPropertyList As XmlNodeList
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlPropertyList = xmlProperties.SelectNodes("Property")
        Dim totalCount As Object = xmlPropertyList.Count

        For i As Integer = 0 To totalCount - 1
            xmlProperty = xmlPropertyList(i)
            Dim Id As String = xmlProperty.GetAttribute("Id")
            Dim isNewProperty As String = xmlProperty.GetAttribute("IsNewProperty")
            Dim isDeleted As String = xmlProperty.GetAttribute("IsDeleted")

            If isNewProperty = "True" Then
                InsertPropertyXml(xmlProperty, xmlReport)
            End If

            UpdatePropertyXml(xmlProperty, xmlReport)
            If isDeleted = "True" Then
                DeletePropertyXml(xmlProperty, xmlReportMainInfo)
            End If
        Next

    End Sub

#End Region


End Class
