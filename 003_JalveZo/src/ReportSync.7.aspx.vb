Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports Telerik.Web.UI
Imports System.Net.Mime.MediaTypeNames
Imports log4net
Imports System.Threading
Imports System.Globalization

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

    Private Sub InsertCautions(ByVal xmlCaution As System.Xml.XmlElement, ByVal xmlAnimal As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim cmd As New SqlClient.SqlCommand()
        Dim CautionId As String
        Dim IsNewAnimal As String
        Dim Description As String
        cmd.Parameters.Clear()
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")

        With cmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionInsert"
            Try
                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@AnimalId", SqlDbType.Int)
                .Parameters.Add("@Note", SqlDbType.VarChar, 200)

                .Parameters.Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
                If IsNewAnimal = "True" Then
                    .Parameters.Item(1).Value = CType(xmlAnimal.GetAttribute("NewId"), Integer)
                Else
                    .Parameters.Item(1).Value = CType(xmlAnimal.GetAttribute("Id"), Integer)
                End If
                Description = xmlCaution.InnerText
                If Description IsNot String.Empty Then
                    .Parameters.Item(2).Value = Description
                End If


                Sqlconnection1.Open()
                CautionId = .ExecuteScalar
                xmlCaution.SetAttribute("Id", CautionId)
                xmlCaution.SetAttribute("IsUpdatedDB", "True")
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    Private Sub DeleteCautions(ByVal xmlCaution As System.Xml.XmlElement)
        Dim cmd As New SqlClient.SqlCommand()

        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        cmd.Parameters.Clear()

        With cmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionDelete"
            Try
                .Parameters.Add("@AnimalUseCautionId", SqlDbType.Int)
                .Parameters.Item(0).Value = CType(xmlCaution.GetAttribute("Id"), Integer)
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
    Private Sub SyncVehiclesXml(ByVal xmlReport As System.Xml.XmlElement)
        Dim xmlVehicles As System.Xml.XmlElement
        Dim xmlReportMainInfo As System.Xml.XmlElement
        Dim xmlVehicle As System.Xml.XmlElement
        Dim VehicleNodes As System.Xml.XmlNodeList
        Dim VehiclesCount
        Dim i As Integer
        Dim VehicleId As String
        Dim IsNewVehicle As String
        Dim IsDeleted As String

        xmlVehicles = xmlReport.SelectSingleNode("Vehicles")
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        VehicleNodes = xmlVehicles.SelectNodes("Vehicle")
        VehiclesCount = VehicleNodes.Count

        For i = 0 To VehiclesCount - 1
            xmlVehicle = CType(VehicleNodes(i), System.Xml.XmlElement)
            VehicleId = xmlVehicle.GetAttribute("Id")
            IsNewVehicle = xmlVehicle.GetAttribute("IsNewVehicle")
            IsDeleted = xmlVehicle.GetAttribute("IsDeleted")

            If IsNewVehicle = "True" Then
                InsertVehicleXml(xmlVehicle, xmlReport)
            End If
            UpdateVehicleXml(xmlVehicle, xmlReport)
            If IsDeleted = "True" Then
                DeleteVehicleXml(xmlVehicle, xmlReportMainInfo)
            End If
        Next i
    End Sub
    Private Sub InsertVehicleXml(ByVal xmlVehicle As System.Xml.XmlElement, ByVal xmlReport As System.Xml.XmlElement)
        Dim cmd As SqlClient.SqlCommand
        Dim NewVehicleId As Integer
        Dim xmlReportMainInfo As System.Xml.XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        cmd = New SqlClient.SqlCommand()
        cmd.CommandText = "dbo.[VehicleInsert]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Dim Plate As String
        Dim PlateState As String
        Dim PlateExpiration As String
        Dim VIN As String
        Dim PlateTypeVehicle As Object
        Dim VehicleYear As String
        Dim VehicleStyle As Object
        Dim VehicleMake As Object
        Dim VehicleColor As Object
        Dim VehicleModel As String
        Dim IsVehicleTowed As String
        Dim Note As String
        Dim TowCompanyAddress As String
        Dim TowCompany As String
        Dim TowTruckLicensePlate As String
        Dim TowDriverName As String
        Dim TowNote As String
        Dim VehicleOwner As Object
        Dim PlateType As System.Xml.XmlElement
        Dim VehicleType As System.Xml.XmlElement
        Dim VehicleColorXml As System.Xml.XmlElement
        Dim VehicleOwnerXml As System.Xml.XmlElement
        Dim VehicleMakeXml As System.Xml.XmlElement
        Dim MyCultureInfo As System.Globalization.CultureInfo
        Dim ci As System.Globalization.CultureInfo
        Dim USCulture As String
        Dim tempRecordDate As DateTime
        Dim xmlNewpk_Contact As XmlElement
        Dim NewentityId As String


        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        cmd.Connection = Sqlconnection1

        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_PlateType", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Plate", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PlateState", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PlateExpiration", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@VIN", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@VehicleYear", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_VehicleStyle", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_VehicleMake", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_VehicleColor", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Model", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@IsVehicleTowed", System.Data.SqlDbType.Bit, 1))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Address", System.Data.SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@towTruckCompany", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TowTruckPlate", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TowTruckDriver", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@towNote", System.Data.SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@pk_Vehicle", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Output, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Entity", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RecordDate", System.Data.SqlDbType.SmallDateTime, 8))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Ins_Comp", System.Data.SqlDbType.VarChar, 255))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Ins_Pol_Num", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ExpirationDate", System.Data.SqlDbType.DateTime))


        If (Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "")) Then
            If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then

                ci = New CultureInfo("en-US")

                System.Threading.Thread.CurrentThread.CurrentCulture = ci
                System.Threading.Thread.CurrentThread.CurrentUICulture = ci

                tempRecordDate = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))
                If Page.Application("DateFormatOverride").ToString() = "d/M/yyyy" Then
                    USCulture = "en-AU"

                ElseIf Page.Application("DateFormatOverride").ToString() = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString() = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString() = "yyyy/M/d" Then

                    USCulture = "en-US"
                End If

                MyCultureInfo = New CultureInfo(USCulture)

                System.Threading.Thread.CurrentThread.CurrentCulture = MyCultureInfo
                System.Threading.Thread.CurrentThread.CurrentUICulture = MyCultureInfo

                cmd.Parameters("@RecordDate").Value = Convert.ToDateTime(tempRecordDate.ToString(Page.Application("DateFormatOverride")))
            Else

                cmd.Parameters("@RecordDate").Value = Date.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            End If
        End If

        cmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        cmd.Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        PlateType = CType(xmlVehicle.SelectSingleNode("PlateType"), System.Xml.XmlElement)
        PlateTypeVehicle = PlateType.GetAttribute("Id")
        If Not PlateTypeVehicle = "-1" And Not PlateTypeVehicle = "" Then
            cmd.Parameters(2).Value = CType(PlateTypeVehicle, Integer)
        End If
        Plate = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
        If Plate IsNot String.Empty Then
            cmd.Parameters(3).Value = Plate
        End If
        PlateState = xmlVehicle.SelectSingleNode("PlateState").InnerText
        If PlateState IsNot String.Empty Then
            cmd.Parameters(4).Value = PlateState
        End If
        PlateExpiration = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
        If PlateExpiration IsNot String.Empty Then
            cmd.Parameters(5).Value = Integer.Parse(PlateExpiration)
        End If
        VIN = xmlVehicle.SelectSingleNode("VIN").InnerText
        If VIN IsNot String.Empty Then
            cmd.Parameters(6).Value = VIN
        End If
        VehicleYear = xmlVehicle.SelectSingleNode("Year").InnerText
        If VehicleYear IsNot String.Empty Then
            cmd.Parameters(7).Value = Integer.Parse(VehicleYear)
        End If
        VehicleType = CType(xmlVehicle.SelectSingleNode("VehicleStyle"), System.Xml.XmlElement)
        VehicleStyle = VehicleType.GetAttribute("Id")
        If Not VehicleStyle = "-1" And Not VehicleStyle = "" Then
            cmd.Parameters(8).Value = CType(VehicleStyle, Integer)
        End If
        VehicleMakeXml = CType(xmlVehicle.SelectSingleNode("VehicleMake"), System.Xml.XmlElement)
        VehicleMake = VehicleMakeXml.GetAttribute("Id")
        If Not VehicleMake = "-1" And Not VehicleMake = "" Then
            cmd.Parameters(9).Value = CType(VehicleMake, Integer)
        End If
        VehicleColorXml = CType(xmlVehicle.SelectSingleNode("VehicleColor"), System.Xml.XmlElement)
        VehicleColor = VehicleColorXml.GetAttribute("Id")
        If Not VehicleColor = "-1" And Not VehicleColor = "" Then
            cmd.Parameters(10).Value = CType(VehicleColor, Integer)
        End If
        VehicleModel = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
        If VehicleModel IsNot String.Empty Then
            cmd.Parameters(11).Value = VehicleModel
        End If
        IsVehicleTowed = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
        If IsVehicleTowed = "True" Then
            cmd.Parameters(12).Value = CType(True, Boolean)
        Else
            cmd.Parameters(12).Value = CType(False, Boolean)
        End If
        Note = xmlVehicle.SelectSingleNode("Note").InnerText
        If Note IsNot String.Empty Then
            cmd.Parameters(13).Value = Note
        End If
        TowCompanyAddress = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
        If TowCompanyAddress IsNot String.Empty Then
            cmd.Parameters(14).Value = TowCompanyAddress
        End If
        TowCompany = xmlVehicle.SelectSingleNode("TowCompany").InnerText
        If TowCompany IsNot String.Empty Then
            cmd.Parameters(15).Value = TowCompany
        End If
        TowTruckLicensePlate = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
        If TowTruckLicensePlate IsNot String.Empty Then
            cmd.Parameters(16).Value = TowTruckLicensePlate
        End If
        TowDriverName = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
        If TowDriverName IsNot String.Empty Then
            cmd.Parameters(17).Value = TowDriverName
        End If
        TowNote = xmlVehicle.SelectSingleNode("TowNote").InnerText
        If TowNote IsNot String.Empty Then
            cmd.Parameters(18).Value = TowNote
        End If
        VehicleOwnerXml = CType(xmlVehicle.SelectSingleNode("VehicleOwner"), System.Xml.XmlElement)
        VehicleOwner = VehicleOwnerXml.GetAttribute("Id")
        If Not VehicleOwner = "-1" And Not VehicleOwner = "" Then
            xmlNewpk_Contact = Nothing
            For Each contactNode As XmlNode In xmlReport.SelectNodes("Contacts/Contact")
                Dim contactElement As XmlElement = TryCast(contactNode, XmlElement)
                If contactElement IsNot Nothing AndAlso contactElement.HasAttribute("entityId") AndAlso contactElement.GetAttribute("entityId") = CStr(VehicleOwner) Then
                    xmlNewpk_Contact = contactElement
                    Exit For
                End If
            Next
            If xmlNewpk_Contact IsNot Nothing AndAlso xmlNewpk_Contact.GetAttribute("IsNewContact") = "True" Then
                NewentityId = CType(xmlNewpk_Contact.GetAttribute("NewentityId"), String)
                If NewentityId IsNot Nothing Then
                    VehicleOwner = NewentityId
                End If
            End If

            cmd.Parameters(20).Value = CType(VehicleOwner, Integer)

        End If




        cmd.Parameters("@Ins_Comp").Value = xmlVehicle.SelectSingleNode("InsuranceCompany").InnerText

        cmd.Parameters("@Ins_Pol_Num").Value = xmlVehicle.SelectSingleNode("InsurancePolicyNumber").InnerText
        If Not (xmlVehicle.SelectSingleNode("ExpirationDate") Is Nothing OrElse xmlVehicle.SelectSingleNode("ExpirationDate").InnerText.Trim() = "") Then
            cmd.Parameters("@ExpirationDate").Value = xmlVehicle.SelectSingleNode("ExpirationDate").InnerText
        End If

        Try
            Sqlconnection1.Open()
            cmd.ExecuteNonQuery()
            NewVehicleId = DirectCast(cmd.Parameters.Item("@pk_Vehicle").Value, Integer)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        xmlVehicle.SetAttribute("NewId", NewVehicleId.ToString)
    End Sub

End Class
