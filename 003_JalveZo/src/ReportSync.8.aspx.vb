Imports System.Web.UI.WebControls
Imports Telerik.WebControls
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.HttpContext
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO.Stream
Imports System.Web.UI.Page
Imports System.Object
Imports System.Threading
Imports System.Globalization
Imports System.Configuration.ConfigurationSettings
Imports System.Xml

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "Update, Insert, and Delete for each entity"
    'Vehicle update
    Private Sub UpdateVehicleXml(ByVal xmlVehicle As System.Xml.XmlElement, ByVal xmlReport As System.Xml.XmlElement)
        Dim xmlreportMaininfo As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("ReportMainInfo"), System.Xml.XmlElement)
        Dim cmd As SqlCommand 'for stored procedure execution
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[VehicleUpdate]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = CStr(Application("SQLConnectionString"))
        cmd.Connection = Sqlconnection1

        'var declaration
        Dim IsDamaged As String, VehicleNewID As String, IsVehicleTowed As String, Note As String, PlateExpiration As String, PlateNumber As String, PlateState As String
        Dim PlateType As Object
        Dim Damage As String, TowtruckCompanyName As String, TowCompanyAddress As String, TowtruckDriverName As String, TowNote As String, TowtruckLicensePlate As String
        Dim VehicleColor As Object, VehicleMake As Object 'used for xml attribute search
        Dim VehicleModel As String
        Dim VehicleOwner As Object, VehicleStyle As Object
        Dim Vin As String, Year As String
        Dim xmlvehiclePlateType As XmlElement, xmlVehicleColor As XmlElement, xmlVehicleMake As XmlElement, xmlVehicleOwner As XmlElement, xmlVehicleStyle As XmlElement
        'Select Vehicle owner xml element
        Dim xmlVehicleOwnerContact As System.Xml.XmlElement
        'IF new contact id is not null go to that id.
        Dim xmlNewVehicleOwnerID As String

        With cmd
            .Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_PlateType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Plate", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PlateState", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@VIN", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PlateExpiration", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@VehicleYear", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_VehicleStyle", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_VehicleMake", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_VehicleColor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@IsVehicleTowed", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@towTruckCompany", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@TowTruckPlate", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@TowTruckDriver", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@towNote", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@IsDamaged", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@Damage", SqlDbType.VarChar, 500))

            'New fields 
            .Parameters.Add(New SqlParameter("@Ins_Comp", SqlDbType.VarChar, 255))
            .Parameters.Add(New SqlParameter("@Ins_Pol_Num", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.DateTime))

            'Here is where we will assign the local server values to the parameters
            With .Parameters
                'a new vehicle is updated through its newly generated id
                VehicleNewID = xmlVehicle.GetAttribute("IsNewVehicle")

                If VehicleNewID = "True" Then
                    .Item(0).Value = Integer.Parse(xmlVehicle.GetAttribute("NewId"))
                Else
                    .Item(0).Value = Integer.Parse(xmlVehicle.GetAttribute("Id"))
                End If

                xmlvehiclePlateType = CType(xmlVehicle.SelectSingleNode("PlateType"), System.Xml.XmlElement)
                PlateType = xmlvehiclePlateType.GetAttribute("Id")
                If Not (PlateType = "-1") And Not (PlateType = "") Then
                    .Item(1).Value = CInt(PlateType)
                End If

                PlateNumber = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
                'If the string is empty do not encode it
                If PlateNumber IsNot String.Empty Then
                    .Item(2).Value = PlateNumber
                End If

                PlateState = xmlVehicle.SelectSingleNode("PlateState").InnerText
                If PlateState IsNot String.Empty Then
                    .Item(3).Value = PlateState
                End If

                PlateExpiration = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
                If PlateExpiration IsNot String.Empty Then
                    .Item(5).Value = Integer.Parse(PlateExpiration)
                End If

                VIN = xmlVehicle.SelectSingleNode("VIN").InnerText
                If VIN IsNot String.Empty Then
                    .Item(4).Value = VIN
                End If

                Year = xmlVehicle.SelectSingleNode("Year").InnerText
                If Year IsNot String.Empty Then
                    .Item(6).Value = Integer.Parse(Year)
                End If

                xmlVehicleStyle = CType(xmlVehicle.SelectSingleNode("VehicleStyle"), System.Xml.XmlElement)
                VehicleStyle = xmlVehicleStyle.GetAttribute("Id")
                If Not (VehicleStyle = "-1") And Not (VehicleStyle = "") Then
                    .Item(7).Value = CInt(VehicleStyle)
                End If

                xmlVehicleMake = CType(xmlVehicle.SelectSingleNode("VehicleMake"), System.Xml.XmlElement)
                VehicleMake = xmlVehicleMake.GetAttribute("Id")
                'if value is different from -1 and empty field 
                If Not (VehicleMake = "-1") And Not (VehicleMake = "") Then
                    'then encode
                    .Item(8).Value = CInt(VehicleMake)
                End If

                xmlVehicleColor = CType(xmlVehicle.SelectSingleNode("VehicleColor"), System.Xml.XmlElement)
                VehicleColor = xmlVehicleColor.GetAttribute("Id")
                If Not (VehicleColor = "-1") And Not (VehicleColor = "") Then
                    .Item(9).Value = CInt(VehicleColor)
                End If

                VehicleModel = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
                If VehicleModel IsNot String.Empty Then
                    .Item(10).Value = VehicleModel
                End If

                IsVehicleTowed = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
                If IsVehicleTowed = "True" Then
                    .Item(11).Value = True
                Else
                    .Item(11).Value = False
                End If

                Note = xmlVehicle.SelectSingleNode("Note").InnerText
                If Note IsNot String.Empty Then
                    .Item(12).Value = Note
                End If

                TowCompanyAddress = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
                If TowCompanyAddress IsNot String.Empty Then
                    .Item(13).Value = TowCompanyAddress
                End If

                TowtruckCompanyName = xmlVehicle.SelectSingleNode("TowCompany").InnerText
                If TowtruckCompanyName IsNot String.Empty Then
                    .Item(14).Value = TowtruckCompanyName
                End If

                TowtruckLicensePlate = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
                If TowtruckLicensePlate IsNot String.Empty Then
                    .Item(15).Value = TowtruckLicensePlate
                End If

                'TowTruckDriver
                TowtruckDriverName = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
                If TowtruckDriverName IsNot String.Empty Then
                    .Item(16).Value = TowtruckDriverName
                End If

                TowNote = xmlVehicle.SelectSingleNode("TowNote").InnerText
                If TowNote IsNot String.Empty Then
                    .Item(17).Value = TowNote
                End If

                'fk_User
                .Item(18).Value = CInt(xmlreportMaininfo.GetAttribute("RecorderId"))
                'fk_Entity
                xmlVehicleOwner = CType(xmlVehicle.SelectSingleNode("VehicleOwner"), System.Xml.XmlElement)
                VehicleOwner = xmlVehicleOwner.GetAttribute("Id")

                If Not (VehicleOwner = "-1") And Not (VehicleOwner = "") Then
                    xmlVehicleOwnerContact = CType(xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + VehicleOwner + "']"), System.Xml.XmlElement)
                    If Not (xmlVehicleOwnerContact Is Nothing) Then

                        'If IsNewContact = true
                        If (xmlVehicleOwnerContact.GetAttribute("IsNewContact") = "True") Then
                            'encode it with the value of the entity's new id
                            xmlNewVehicleOwnerID = xmlVehicleOwnerContact.GetAttribute("NewentityId")
                            If Not (xmlNewVehicleOwnerID Is Nothing) Then
                                VehicleOwner = xmlNewVehicleOwnerID
                            End If
                        End If

                    End If

                    'encode 
                    .Item(19).Value = CInt(VehicleOwner)
                End If

                IsDamaged = xmlVehicle.SelectSingleNode("IsDamage").InnerText
                If IsDamaged = "True" Then
                    .Item(20).Value = True
                Else
                    .Item(20).Value = False
                End If

                Damage = xmlVehicle.SelectSingleNode("SpecificDamage").InnerText
                If Damage IsNot String.Empty Then
                    .Item(21).Value = Damage
                End If

                'Ins_Comp
                .Item("@Ins_Comp").Value = xmlVehicle.SelectSingleNode("InsuranceCompany").InnerText

                .Item("@Ins_Pol_Num").Value = xmlVehicle.SelectSingleNode("InsurancePolicyNumber").InnerText

                'An empty expiration date is not encoded
                If xmlVehicle.SelectSingleNode("ExpirationDate") Is Nothing = True OrElse xmlVehicle.SelectSingleNode("ExpirationDate").InnerText.Trim = "" Then
                Else
                    .Item("@ExpirationDate").Value = xmlVehicle.SelectSingleNode("ExpirationDate").InnerText
                End If

            End With
            'Try to update the xml table values  in the database
            Try
                'open the database connection
                Sqlconnection1.Open()
                'The Execute statement runs the stored procedure
                cmd.ExecuteNonQuery()
                'close connection 
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub
    Private Sub DeleteVehicleXml(ByVal xmlVehicle As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)


        Dim cmd As SqlCommand 'for stored procedure execution
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[VehicleDelete]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = CStr(Application("SQLConnectionString"))
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))

        'maps the xml values to the database entry parameters
        With cmd.Parameters
            'KEY
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

            Dim VehicleNewID As String
            VehicleNewID = xmlVehicle.GetAttribute("IsNewVehicle")
            If VehicleNewID = "True" Then
                .Item(1).Value = Integer.Parse(xmlVehicle.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlVehicle.GetAttribute("Id"))
            End If

        End With

        'Try to delete the vehicle in the database
        Try
            'open the database connection
            Sqlconnection1.Open()
            'The Execute statement runs the stored procedure
            cmd.ExecuteNonQuery()
            'close connection 
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try
    End Sub
    Private Sub SyncPropertyXml(ByVal xmlReport As System.Xml.XmlElement)


        'for every property in the local report list 
        Dim xmlReportLocalPropertyList As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("Properties"), System.Xml.XmlElement)
        Dim xmlReportRemoteProperty As System.Xml.XmlElement
        Dim xmlReportLocalPropertyNodes As System.Xml.XmlNodeList 'for counting available elements of property
        Dim xmlReportdates As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("ReportMainInfo"), System.Xml.XmlElement)
        Dim LocalPropertyCount As Object

        'Local report property list nodes
        xmlReportLocalPropertyNodes = xmlReportLocalPropertyList.SelectNodes("Property")

        'Count local property list
        LocalPropertyCount = xmlReportLocalPropertyNodes.Count

        'go through every property of the list
        Dim x As Integer
        For x = 0 To CInt(LocalPropertyCount - 1)
            'One property from the list
            xmlReportRemoteProperty = CType(xmlReportLocalPropertyNodes.Item(x), System.Xml.XmlElement)
            'Variables for the property attributes
            Dim PropertyId As String, IsNewProperty As String, IsDeleted As String
            PropertyId = xmlReportRemoteProperty.GetAttribute("Id")
            IsNewProperty = xmlReportRemoteProperty.GetAttribute("IsNewProperty")
            IsDeleted = xmlReportRemoteProperty.GetAttribute("IsDeleted")
            'If property is new
            If IsNewProperty = "True" Then
                'go insert the new property
                InsertPropertyXml(xmlReportRemoteProperty, xmlReport)
            End If

            'We go to update anyhow. The reason why we insert it first is because 
            'we use the new id to update it 
            UpdatePropertyXml(xmlReportRemoteProperty, xmlReport)
            'If Property is deleted 
            If IsDeleted = "True" Then
                'delete property 
                DeletePropertyXml(xmlReportRemoteProperty, xmlReportdates)
            End If
        Next
    End Sub

    Private Sub InsertPropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReport As System.Xml.XmlElement)
        Dim xmlReportMainInfo As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("ReportMainInfo"), System.Xml.XmlElement)
        Dim cmd As SqlCommand 'for stored procedure execution
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[PropertyInsert]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = CStr(Application("SQLConnectionString"))
        cmd.Connection = Sqlconnection1
        'var declaration
        Dim ApproximateSize As String, ApproximateValue As String, BarcodeNumber As String, Brand As String, IsPropertyOnHand As String, Model As String, Note As String, PropertyOwner As String
        Dim PropertyCategory As Object
        Dim PropertyDescription As String, PropertyDisposition As String, PropertyLocation As String, PropertyType As String, Quantity As String, RecoveredDate As String, RecoveredValue As String, SerialNumber As String, PropertyTurnedInBy As String, PropertyUCR As String
        Dim xmlPropertyCategory As XmlElement, xmlPropertyType As XmlElement, xmlPropertyDisposition As XmlElement, xmlPropertyOwner As XmlElement, xmlPropertyLocation As XmlElement, xmlPropertyUCR As XmlElement, xmlPropertyTurnedInBy As XmlElement
        Dim xmlPropertyOwnerContact As XmlElement
        Dim xmlNewPropertyOwnerId As String
        Dim xmlPropertyTurnedInByContact As XmlElement
        Dim xmlNewPropertyTurnedInById As String

        'remember to also update delete and select statements when changing parameters of insert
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
        cmd.Parameters.Add(New SqlParameter("@ReferenceNo", SqlDbType.VarChar, 50))

        With cmd.Parameters
            'if the record date is not blank or empty...
            If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then

                'If the format of the DateTime can be found in the application settings
                If Me.Page.Application.Item("DateFormatOverride") <> Nothing And Me.Page.Application.Item("DateFormatOverride") <> "" Then

                    Dim uiCultureInfo1 As New CultureInfo("en-US")
                    Thread.CurrentThread.CurrentCulture = uiCultureInfo1
                    Thread.CurrentThread.CurrentUICulture = uiCultureInfo1

                    Dim recDate As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))

                    Dim language As String
                    If Me.Page.Application.Item("DateFormatOverride").ToString = "d/M/yyyy" Then
                        language = "en-AU"
                    ElseIf Me.Page.Application.Item("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application.Item("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application.Item("DateFormatOverride").ToString = "yyyy/M/d" Then
                        language = "en-US"
                    End If
                    Dim uiCultureInfo As New System.Globalization.CultureInfo(language)
                    System.Threading.Thread.CurrentThread.CurrentCulture = uiCultureInfo
                    System.Threading.Thread.CurrentThread.CurrentUICulture = uiCultureInfo
                    .Item("@RecordDate").Value = Convert.ToDateTime(recDate.ToString(Me.Page.Application.Item("DateFormatOverride")))

                Else
                    .Item("@RecordDate").Value = Date.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))

                End If
            End If
            'fk_user
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim uniqueID1 As New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            .Item(1).Value = uniqueID1

            'PropertyCategory xml element 
            xmlPropertyCategory = CType(xmlProperty.SelectSingleNode("PropertyCategory"), System.Xml.XmlElement)
            PropertyCategory = xmlPropertyCategory.GetAttribute("Id")

            'if id is different from -1 or blank...
            If Not (PropertyCategory = "-1") And Not (PropertyCategory = "") Then
                .Item(2).Value = CInt(PropertyCategory)
            End If
            PropertyDescription = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If PropertyDescription IsNot String.Empty Then
                .Item(3).Value = PropertyDescription
            End If
            Brand = xmlProperty.SelectSingleNode("Brand").InnerText
            If Brand IsNot String.Empty Then
                .Item(4).Value = Brand
            End If
            Model = xmlProperty.SelectSingleNode("Model").InnerText
            If Model IsNot String.Empty Then
                .Item(5).Value = Model
            End If
            BarcodeNumber = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If BarcodeNumber IsNot String.Empty Then
                .Item(6).Value = BarcodeNumber
            End If

            SerialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If SerialNumber IsNot String.Empty Then
                .Item(7).Value = SerialNumber
            End If
            ApproximateSize = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If ApproximateSize IsNot String.Empty Then
                .Item(8).Value = ApproximateSize
            End If
            ApproximateValue = xmlProperty.SelectSingleNode("ApproximateValue").InnerText
            If ApproximateValue IsNot String.Empty Then
                .Item(9).Value = Decimal.Parse(ApproximateValue)
            End If
            Quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If Quantity IsNot String.Empty Then
                .Item(10).Value = Integer.Parse(Quantity)
            End If
            Note = xmlProperty.SelectSingleNode("Note").InnerText
            If Note IsNot String.Empty Then
                .Item(11).Value = Note
            End If

            ''For property disposition
            xmlPropertyDisposition = CType(xmlProperty.SelectSingleNode("PropertyDisposition"), System.Xml.XmlElement)
            PropertyDisposition = xmlPropertyDisposition.GetAttribute("Id")

            If Not (PropertyDisposition = "-1") And Not (PropertyDisposition = "") Then
                .Item(12).Value = CInt(PropertyDisposition)
            End If

            ''for type
            xmlPropertyType = CType(xmlProperty.SelectSingleNode("PropertyType"), System.Xml.XmlElement)
            PropertyType = xmlPropertyType.GetAttribute("Id")

            If Not (PropertyType = "-1") And Not (PropertyType = "") Then
                .Item(13).Value = CInt(PropertyType)
            End If


            ''for owner
            xmlPropertyOwner = CType(xmlProperty.SelectSingleNode("Owner"), System.Xml.XmlElement)
            PropertyOwner = xmlPropertyOwner.GetAttribute("Id")
            If Not (PropertyOwner = "-1") And Not (PropertyOwner = "") Then
                xmlPropertyOwnerContact = CType(xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & PropertyOwner & "']"), System.Xml.XmlElement)

                If Not (xmlPropertyOwnerContact Is Nothing) Then

                    'If IsNewContact = true
                    If (xmlPropertyOwnerContact.GetAttribute("IsNewContact") = "True") Then
                        'encode it with the value of the entity's new id
                        xmlNewPropertyOwnerId = xmlPropertyOwnerContact.GetAttribute("NewentityId")
                        If Not (xmlNewPropertyOwnerId Is Nothing) Then
                            PropertyOwner = xmlNewPropertyOwnerId
                        End If
                    End If

                End If

                'encode 

                .Item(14).Value = CInt(PropertyOwner)
            End If


            ''for property on hand
            IsPropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText

            If (IsPropertyOnHand = "True") Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If


            'for Location 
            xmlPropertyLocation = CType(xmlProperty.SelectSingleNode("PropertyLocation"), System.Xml.XmlElement)
            PropertyLocation = xmlPropertyLocation.GetAttribute("Id")

            If Not (PropertyLocation = "-1") And Not (PropertyLocation = "") Then
                .Item(16).Value = CInt(PropertyLocation)
            End If

            ''for UCR
            xmlPropertyUCR = CType(xmlProperty.SelectSingleNode("UCR"), System.Xml.XmlElement)
            PropertyUCR = xmlPropertyUCR.GetAttribute("Id")

            If Not (PropertyUCR = "-1") And Not (PropertyUCR = "") Then
                .Item(17).Value = CInt(PropertyUCR)
            End If


            'for Turned in by
            xmlPropertyTurnedInBy = CType(xmlProperty.SelectSingleNode("TurnedInBy"), System.Xml.XmlElement)
            PropertyTurnedInBy = xmlPropertyTurnedInBy.GetAttribute("Id")

            'If the value of id is not empty and is different from -1
            If Not (PropertyTurnedInBy = "-1") And Not (PropertyTurnedInBy = "") Then

                xmlPropertyTurnedInByContact = CType(xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & PropertyTurnedInBy & "']"), System.Xml.XmlElement)

                If Not (xmlPropertyTurnedInByContact Is Nothing) Then
                    'If IsNewContact = true
                    If (xmlPropertyTurnedInByContact.GetAttribute("IsNewContact") = "True") Then
                        'encode it with the value of the entity's new id
                        xmlNewPropertyTurnedInById = xmlPropertyTurnedInByContact.GetAttribute("NewentityId")
                        'If it is not nothing then we are going to assign the new id value to the old variable
                        If Not (xmlNewPropertyTurnedInById Is Nothing) Then
                            PropertyTurnedInBy = xmlNewPropertyTurnedInById

                        End If
                    End If

                End If


                'encode 

                .Item("@RecoveredBy").Value = CInt(PropertyTurnedInBy)

            End If

            ''for value recovered 
            RecoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If RecoveredValue IsNot String.Empty Then
                .Item("@RecoveredValue").Value = Decimal.Parse(RecoveredValue)
            End If


            'for date recovered
            RecoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If RecoveredDate IsNot String.Empty Then
                .Item("@RecoveredDate").Value = Date.Parse(RecoveredDate)
            End If

            'for reference no
            .Item("@ReferenceNo").Value = xmlProperty.SelectSingleNode("PropertyReferenceNumber").InnerText

        End With

        Try
            Dim ReturnedPropertyId As Integer
            Sqlconnection1.Open()
            ReturnedPropertyId = CInt(cmd.ExecuteScalar)
            'UPDATE XML WITH THE NEW PROPERTY ID
            xmlProperty.SetAttribute("NewId", ReturnedPropertyId.ToString)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try
    End Sub

#End Region

End Class
