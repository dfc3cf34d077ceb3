' Builds XML strings for a report's vehicles, narratives, property items and external agency
' contacts, reading each from SQL Server stored procedures keyed by the report's GUID. Every
' loader follows the same path: it sets the connection string from application state, runs a list
' procedure, walks its rows, creates elements from a private XmlDocument, and returns the outer
' XML of a root element that is never attached to that document. The vehicle and property loaders
' keep a list reader open on Sqlconnection1 while they fetch each item's details through
' Sqlconnection2, then pass each item's key to LoadDigitalMedia. All four loaders share
' Sqlconnection1, so each one must leave it closed for the next caller, and their Finally blocks
' do that.
#Region " Imports "

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Xml

Imports Componentart.Web.UI
Imports Componentart.Web.UI.UITypeEditors
Imports Telerik.WebControls
Imports RadComboBoxItem = Telerik.WebControls.RadComboBoxItem
Imports RadComboBox = Telerik.WebControls.RadComboBox

Imports Microsoft.VisualBasic


Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Export.Pdf.Page
Imports GrapeCity.ActiveReports.Export.Pdf
Imports GrapeCity.ActiveReports.Export
Imports GrapeCity.ActiveReports.Export.Tiff
Imports GrapeCity.ActiveReports.Export.Xls

#End Region

Partial Public Class MasterPageReport
    Inherits System.Web.UI.MasterPage

#Region " Web Form Designer Generated Code "


#End Region

#Region " Agency "

    ''' <summary>
    ''' Returns a Vehicles element with one Vehicle per row of ReportVehicleList, each holding the
    ''' same 23 child elements. xmlDigitalMedia is not written here directly; it is passed on to
    ''' LoadDigitalMedia once per vehicle.
    ''' </summary>
    Public Function LoadVehicleXml( _
                            ByVal ReportId As String, _
                            ByVal xmlDigitalMedia As System.Xml.XmlElement _
                            ) As String

        ' Two commands and readers are needed because the list reader stays open while each
        ' vehicle's detail row is read. A SqlConnection holds only one open reader at a time
        ' unless MARS is enabled, which is why details go through Sqlconnection2.
        Dim Sqlcomm1 As New SqlClient.SqlCommand
        Dim SqlReader1 As SqlClient.SqlDataReader = Nothing
        Dim Sqlcomm2 As New SqlClient.SqlCommand
        Dim SqlReader2 As SqlClient.SqlDataReader = Nothing

        ' Setting ConnectionString on an open SqlConnection throws, so this step depends on the
        ' previous loader's Finally block having closed both connections.
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        Sqlconnection2.ConnectionString = CType(Application("SQLConnectionString"), String)

        Sqlcomm1.CommandText = "dbo.[ReportVehicleList]"
        Sqlcomm1.CommandType = CommandType.StoredProcedure
        Sqlcomm1.Connection = Sqlconnection1

        Sqlcomm1.Parameters.Clear()
        Sqlcomm1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        ' New Guid throws FormatException when ReportId is not a GUID string. Because this runs
        ' before the Try, no connection has been opened when that happens.
        Sqlcomm1.Parameters(0).Value = New System.Guid(ReportId)

        ' The document serves only as a factory for elements. xmlVehicles is never appended to it,
        ' yet its OuterXml still serializes the whole subtree built under it.
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlVehicles As XmlElement = xmlDoc.CreateElement("Vehicles")

        ' These variables get fresh elements on every loop pass, so no element is ever appended to
        ' two vehicles.
        Dim xmlVehicle As XmlElement
        Dim xmlPlateNumber As XmlElement
        Dim xmlPlateState As XmlElement
        Dim xmlPlateExpiration As XmlElement
        Dim xmlPlateType As XmlElement
        Dim xmlVehicleOwner As XmlElement
        Dim xmlVIN As XmlElement
        Dim xmlYear As XmlElement
        Dim xmlVehicleStyle As XmlElement
        Dim xmlVehicleMake As XmlElement
        Dim xmlVehicleModel As XmlElement
        Dim xmlVehicleColor As XmlElement
        Dim xmlNote As XmlElement
        Dim xmlIsVehicleTowed As XmlElement
        Dim xmlTowCompany As XmlElement
        Dim xmlTowDriverName As XmlElement
        Dim xmlTowTruckLicensePlate As XmlElement
        Dim xmlTowCompanyAddress As XmlElement
        Dim xmlTowNote As XmlElement
        Dim xmlIsDamage As XmlElement
        Dim xmlSpecificDamage As XmlElement
        Dim xmlInsuranceCompany As XmlElement
        Dim xmlInsurancePolicyNumber As XmlElement
        Dim xmlExpirationDate As XmlElement


        Try
        Sqlconnection1.Open()

        SqlReader1 = Sqlcomm1.ExecuteReader()

        ' Runs one pass per vehicle linked to the report. With no rows, the result is an empty
        ' Vehicles element, "<Vehicles />".
        While SqlReader1.Read()

            ' The command settings are reapplied on every pass even though they never change; only
            ' the parameter values differ per vehicle.
            Sqlcomm2.CommandText = "dbo.[VehicleGet]"
            Sqlcomm2.CommandType = CommandType.StoredProcedure
            Sqlcomm2.Connection = Sqlconnection2

            ' Sqlconnection2 is opened and closed on each pass. It must be closed at the end of
            ' every pass, because Open on an already open connection throws.
            Sqlconnection2.Open()

            ' Clearing before re-adding keeps indexes 0 to 2 below bound to @fk_User, @pk_Vehicle
            ' and @ismasterid, in that order.
            Sqlcomm2.Parameters.Clear()
            Sqlcomm2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
            Sqlcomm2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@pk_Vehicle", System.Data.SqlDbType.Int, 4))
            Sqlcomm2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ismasterid", System.Data.SqlDbType.Bit, 1))


            ' The session value goes into the Int parameter as it is, and @ismasterid is False for
            ' every vehicle.
            Sqlcomm2.Parameters(0).Value = Session("userguid")
            Sqlcomm2.Parameters(1).Value = SqlReader1("pk_Vehicle")
            Sqlcomm2.Parameters(2).Value = False


            SqlReader2 = Sqlcomm2.ExecuteReader()
            ' Only the first row VehicleGet returns is used. The column reads below need that row
            ' to exist; if there is none they throw, and the Finally block then closes both
            ' readers and connections.
            SqlReader2.Read()


            xmlVehicle = xmlDoc.CreateElement("Vehicle")
            xmlPlateNumber = xmlDoc.CreateElement("PlateNumber")
            xmlPlateState = xmlDoc.CreateElement("PlateState")
            xmlPlateExpiration = xmlDoc.CreateElement("PlateExpiration")
            xmlPlateType = xmlDoc.CreateElement("PlateType")
            xmlVehicleOwner = xmlDoc.CreateElement("VehicleOwner")
            xmlVIN = xmlDoc.CreateElement("VIN")
            xmlYear = xmlDoc.CreateElement("Year")
            xmlVehicleStyle = xmlDoc.CreateElement("VehicleStyle")
            xmlVehicleMake = xmlDoc.CreateElement("VehicleMake")
            xmlVehicleModel = xmlDoc.CreateElement("VehicleModel")
            xmlVehicleColor = xmlDoc.CreateElement("VehicleColor")
            xmlNote = xmlDoc.CreateElement("Note")
            xmlIsVehicleTowed = xmlDoc.CreateElement("IsVehicleTowed")
            xmlTowCompany = xmlDoc.CreateElement("TowCompany")
            xmlTowDriverName = xmlDoc.CreateElement("TowDriverName")
            xmlTowTruckLicensePlate = xmlDoc.CreateElement("TowTruckLicensePlate")
            xmlTowCompanyAddress = xmlDoc.CreateElement("TowCompanyAddress")
            xmlTowNote = xmlDoc.CreateElement("TowNote")
            xmlIsDamage = xmlDoc.CreateElement("IsDamage")
            xmlSpecificDamage = xmlDoc.CreateElement("SpecificDamage")
            xmlInsuranceCompany = xmlDoc.CreateElement("InsuranceCompany")
            xmlInsurancePolicyNumber = xmlDoc.CreateElement("InsurancePolicyNumber")
            xmlExpirationDate = xmlDoc.CreateElement("ExpirationDate")

            ' Each DBNull check leaves the matching element empty, or without its Id attribute,
            ' instead of failing. Non-null values are converted to text implicitly, so a bit
            ' column such as IsVehicleTowed becomes "True" or "False", and dates take the current
            ' culture's format.
            If SqlReader1("pk_Vehicle") IsNot DBNull.Value Then _
                xmlVehicle.SetAttribute("Id", SqlReader1("pk_Vehicle"))

            ' Every loaded vehicle is marked as existing and not deleted. These flags are fixed
            ' strings and are not read from the database.
            xmlVehicle.SetAttribute("IsNewVehicle", "False")
            xmlVehicle.SetAttribute("IsDeleted", "False")

            If SqlReader2("Plate") IsNot DBNull.Value Then _
                xmlPlateNumber.InnerText = SqlReader2("Plate")

            If SqlReader2("PlateState") IsNot DBNull.Value Then _
                xmlPlateState.InnerText = SqlReader2("PlateState")

            If SqlReader2("PlateExpiration") IsNot DBNull.Value Then _
                xmlPlateExpiration.InnerText = SqlReader2("PlateExpiration")

            ' Owner, style, make and color values go into an Id attribute, while the other fields
            ' become element text.
            If SqlReader2("fk_Entity") IsNot DBNull.Value Then _
                                    xmlVehicleOwner.SetAttribute("Id", SqlReader2("fk_Entity"))

            If SqlReader2("VIN") IsNot DBNull.Value Then _
                                    xmlVIN.InnerText = SqlReader2("VIN")

            If SqlReader2("VehicleYear") IsNot DBNull.Value Then _
                                    xmlYear.InnerText = SqlReader2("VehicleYear")

            If SqlReader2("fk_VehicleStyle") IsNot DBNull.Value Then _
                                    xmlVehicleStyle.SetAttribute("Id", SqlReader2("fk_VehicleStyle"))

            If SqlReader2("fk_VehicleMake") IsNot DBNull.Value Then _
                                    xmlVehicleMake.SetAttribute("Id", SqlReader2("fk_VehicleMake"))

            If SqlReader2("Model") IsNot DBNull.Value Then _
                                    xmlVehicleModel.InnerText = SqlReader2("Model")

            If SqlReader2("fk_VehicleColor") IsNot DBNull.Value Then _
                                    xmlVehicleColor.SetAttribute("Id", SqlReader2("fk_VehicleColor"))

            If SqlReader2("Note") IsNot DBNull.Value Then _
                                    xmlNote.InnerText = SqlReader2("Note")

            If SqlReader2("IsVehicleTowed") IsNot DBNull.Value Then _
                                    xmlIsVehicleTowed.InnerText = SqlReader2("IsVehicleTowed")

            If SqlReader2("TowTruckCompany") IsNot DBNull.Value Then _
                                    xmlTowCompany.InnerText = SqlReader2("TowTruckCompany")

            If SqlReader2("TowTruckDriver") IsNot DBNull.Value Then _
                                    xmlTowDriverName.InnerText = SqlReader2("TowTruckDriver")

            If SqlReader2("TowTruckPlate") IsNot DBNull.Value Then _
                                    xmlTowTruckLicensePlate.InnerText = SqlReader2("TowTruckPlate")

            If SqlReader2("Address") IsNot DBNull.Value Then _
                                    xmlTowCompanyAddress.InnerText = SqlReader2("Address")

            If SqlReader2("TowNote") IsNot DBNull.Value Then _
                                    xmlTowNote.InnerText = SqlReader2("TowNote")

            If SqlReader2("IsDamaged") IsNot DBNull.Value Then _
                                    xmlIsDamage.InnerText = SqlReader2("IsDamaged")

            If SqlReader2("Damage") IsNot DBNull.Value Then _
                                    xmlSpecificDamage.InnerText = SqlReader2("Damage")

            If SqlReader2("InsuranceCompany") IsNot DBNull.Value Then _
                                    xmlInsuranceCompany.InnerText = SqlReader2("InsuranceCompany")

            If SqlReader2("InsurancePolicyNumber") IsNot DBNull.Value Then _
                                    xmlInsurancePolicyNumber.InnerText = SqlReader2("InsurancePolicyNumber")

            If SqlReader2("ExpirationDate") IsNot DBNull.Value Then _
                                    xmlExpirationDate.InnerText = SqlReader2("ExpirationDate")


            ' The detail reader and its connection are closed before the next pass so that
            ' Sqlconnection2 can be reopened and a new reader started.
            SqlReader2.Close()
            Sqlconnection2.Close()

            ' The order of these calls fixes the child order in the output. Every child is
            ' appended even when empty, and PlateType is created but never given a value.
            xmlVehicle.AppendChild(xmlPlateNumber)
            xmlVehicle.AppendChild(xmlPlateState)
            xmlVehicle.AppendChild(xmlPlateExpiration)
            xmlVehicle.AppendChild(xmlPlateType)
            xmlVehicle.AppendChild(xmlVehicleOwner)
            xmlVehicle.AppendChild(xmlVIN)
            xmlVehicle.AppendChild(xmlYear)
            xmlVehicle.AppendChild(xmlVehicleStyle)
            xmlVehicle.AppendChild(xmlVehicleMake)
            xmlVehicle.AppendChild(xmlVehicleModel)
            xmlVehicle.AppendChild(xmlVehicleColor)
            xmlVehicle.AppendChild(xmlNote)
            xmlVehicle.AppendChild(xmlIsVehicleTowed)
            xmlVehicle.AppendChild(xmlTowCompany)
            xmlVehicle.AppendChild(xmlTowDriverName)
            xmlVehicle.AppendChild(xmlTowTruckLicensePlate)
            xmlVehicle.AppendChild(xmlTowCompanyAddress)
            xmlVehicle.AppendChild(xmlTowNote)
            xmlVehicle.AppendChild(xmlIsDamage)
            xmlVehicle.AppendChild(xmlSpecificDamage)
            xmlVehicle.AppendChild(xmlInsuranceCompany)
            xmlVehicle.AppendChild(xmlInsurancePolicyNumber)
            xmlVehicle.AppendChild(xmlExpirationDate)

            xmlVehicles.AppendChild(xmlVehicle)

            ' Runs once per vehicle, after the Vehicle element is complete, with the key as text,
            ' the constant 104 and the caller's element. The property loader makes the same call
            ' with 105.
            LoadDigitalMedia(SqlReader1("pk_Vehicle").ToString, 104, xmlDigitalMedia)

        End While

        ' These closes cover the normal path. The Finally block repeats them only for objects that
        ' are still open, so an exception at any point after opening still releases both
        ' connections.
        SqlReader1.Close()
        Sqlconnection1.Close()
        Finally
            ' Readers are closed before their connections, with the inner pair first. The IsClosed
            ' and State checks skip objects the normal path already closed.
            If SqlReader2 IsNot Nothing AndAlso Not SqlReader2.IsClosed Then SqlReader2.Close()
            If Sqlconnection2.State = ConnectionState.Open Then Sqlconnection2.Close()
            If SqlReader1 IsNot Nothing AndAlso Not SqlReader1.IsClosed Then SqlReader1.Close()
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

        ' Returns the serialized Vehicles subtree only; the XmlDocument itself stays empty.
        Return xmlVehicles.OuterXml

    End Function

#End Region

#Region " Load Narrative "

    ''' <summary>
    ''' Returns a Narratives element that wraps a single Nodes element holding one Narrative per row
    ''' of GetAllNarratives. Unlike the vehicle and property loaders, it uses only Sqlconnection1
    ''' and one reader.
    ''' </summary>
    Function LoadNarrativeXml(ByVal ReportId As String) As String

        Dim Sqlcomm1 As New SqlClient.SqlCommand
        Dim SqlReader1 As SqlClient.SqlDataReader

        Sqlcomm1.CommandText = "dbo.[GetAllNarratives]"
        Sqlcomm1.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        Sqlcomm1.Connection = Sqlconnection1

        Sqlcomm1.Parameters.Clear()
        Sqlcomm1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))

        Sqlcomm1.Parameters(0).Value = New System.Guid(ReportId)

        ' As in the other loaders, the document only creates elements, and the returned root is
        ' never attached to it.
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNarratives As XmlElement = xmlDoc.CreateElement("Narratives")
        Dim xmlNodes As XmlElement = xmlDoc.CreateElement("Nodes")
        Dim xmlNarrative As XmlElement
        Dim xmlNarrativeText As XmlElement
        Dim xmlRecordDate As XmlElement
        Dim xmlVersionTimeUser As XmlElement

        Try
            Sqlconnection1.Open()
            SqlReader1 = Sqlcomm1.ExecuteReader()

            ' CType to String throws on DBNull, so Value, NarrativeVersion, Narrative and
            ' recordDate must be non-null in every row. A single null aborts the whole load.
            While SqlReader1.Read()

                xmlNarrative = xmlDoc.CreateElement("Narrative")
                ' The Value column supplies the Id. IsDeleted False and IsUpdatedDB True are the
                ' same constant flags for every narrative loaded.
                xmlNarrative.SetAttribute("Id", CType(SqlReader1("Value"), String))
                xmlNarrative.SetAttribute("IsDeleted", "False")
                xmlNarrative.SetAttribute("IsUpdatedDB", "True")

                xmlVersionTimeUser = xmlDoc.CreateElement("VersionTimeUser")
                xmlVersionTimeUser.InnerText = CType(SqlReader1("NarrativeVersion"), String)

                xmlNarrativeText = xmlDoc.CreateElement("NarrativeText")
                xmlNarrativeText.InnerText = CType(SqlReader1("Narrative"), String)
                xmlRecordDate = xmlDoc.CreateElement("RecordDate")
                xmlRecordDate.InnerText = CType(SqlReader1("recordDate"), String)

                ' Children are written in the order VersionTimeUser, NarrativeText, RecordDate,
                ' whatever order they were created in.
                xmlNarrative.AppendChild(xmlVersionTimeUser)
                xmlNarrative.AppendChild(xmlNarrativeText)
                xmlNarrative.AppendChild(xmlRecordDate)

                xmlNodes.AppendChild(xmlNarrative)
            End While

            SqlReader1.Close()

            Sqlconnection1.Close()
            ' Nodes is attached only after the loop finishes, so an empty result gives
            ' "<Narratives><Nodes /></Narratives>". If the loop throws, the method returns nothing
            ' at all.
            xmlNarratives.AppendChild(xmlNodes)

        Finally
            ' Closing here leaves Sqlconnection1 ready for the next loader to set its connection
            ' string.
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        Return xmlNarratives.OuterXml

    End Function

#End Region


#Region " Property "

    ''' <summary>
    ''' Works like LoadVehicleXml but for property items: ReportPropertyList supplies the keys,
    ''' PropertyGet supplies each item's details through Sqlconnection2, and each Property element
    ''' gets the same 23 children.
    ''' </summary>
    Public Function LoadPropertyXml( _
                            ByVal ReportId As String, _
                            ByVal xmlDigitalMedia As System.Xml.XmlElement _
                            ) As String

        Dim Sqlcomm1 As New SqlClient.SqlCommand
        Dim SqlReader1 As SqlClient.SqlDataReader = Nothing
        Dim Sqlcomm2 As New SqlClient.SqlCommand
        Dim SqlReader2 As SqlClient.SqlDataReader = Nothing

        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        Sqlconnection2.ConnectionString = CType(Application("SQLConnectionString"), String)

        Sqlcomm1.CommandText = "dbo.[ReportPropertyList]"
        Sqlcomm1.CommandType = CommandType.StoredProcedure
        Sqlcomm1.Connection = Sqlconnection1

        Sqlcomm1.Parameters.Clear()
        Sqlcomm1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        ' A malformed ReportId throws here, before the Try, so no connection has been opened yet.
        Sqlcomm1.Parameters(0).Value = New System.Guid(ReportId)

        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlProperties As XmlElement = xmlDoc.CreateElement("Properties")

        Dim xmlProperty As XmlElement
        Dim xmlBrand As XmlElement
        Dim xmlApproximateSize As XmlElement
        Dim xmlApproximateValue As XmlElement
        Dim xmlBarcodeNumber As XmlElement
        Dim xmlModel As XmlElement
        Dim xmlOwner As XmlElement
        Dim xmlNote As XmlElement
        Dim xmlIsPropertyOnHand As XmlElement
        Dim xmlPropertyLocation As XmlElement
        Dim xmlIsDamaged As XmlElement
        Dim xmlSpecificDamage As XmlElement
        Dim xmlPropertyReferenceNumber As XmlElement
        Dim xmlPropertyDescription As XmlElement
        Dim xmlPropertyCategory As XmlElement
        Dim xmlPropertyDisposition As XmlElement
        Dim xmlSerialNumber As XmlElement
        Dim xmlRecoveredValue As XmlElement
        Dim xmlRecoveredDate As XmlElement
        Dim xmlTurnedInBy As XmlElement
        Dim xmlQuantity As XmlElement
        Dim xmlTotalValue As XmlElement
        Dim xmlUcr As XmlElement
        Dim xmlPropertyType As XmlElement

        Try
        Sqlconnection1.Open()

        SqlReader1 = Sqlcomm1.ExecuteReader()

        ' Runs one pass per property row. With no rows, the result is "<Properties />".
        While SqlReader1.Read()

            Sqlcomm2.CommandText = "dbo.[PropertyGet]"
            Sqlcomm2.CommandType = CommandType.StoredProcedure
            Sqlcomm2.Connection = Sqlconnection2

            Sqlconnection2.Open()
            Sqlcomm2.Parameters.Clear()
            ' The parameter order differs from VehicleGet: index 0 is @pk_Property and index 1 is
            ' @fk_User, so the value assignments below must follow this order.
            Sqlcomm2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@pk_Property", System.Data.SqlDbType.Int, 4))
            Sqlcomm2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
            Sqlcomm2.Parameters(0).Value = SqlReader1("pk_property")
            Sqlcomm2.Parameters(1).Value = Session("userguid")

            SqlReader2 = Sqlcomm2.ExecuteReader()
            ' As with VehicleGet, only the first detail row is read, and the column reads below
            ' need that row to exist.
            SqlReader2.Read()

            ' Creation order has no effect on the output; the AppendChild calls further down
            ' decide it, and they put PropertyDescription before PropertyReferenceNumber.
            xmlProperty = xmlDoc.CreateElement("Property")
            xmlPropertyReferenceNumber = xmlDoc.CreateElement("PropertyReferenceNumber")
            xmlPropertyDescription = xmlDoc.CreateElement("PropertyDescription")
            xmlPropertyCategory = xmlDoc.CreateElement("PropertyCategory")
            xmlUcr = xmlDoc.CreateElement("UCR")
            xmlPropertyDisposition = xmlDoc.CreateElement("PropertyDisposition")
            xmlPropertyType = xmlDoc.CreateElement("PropertyType")
            xmlSerialNumber = xmlDoc.CreateElement("SerialNumber")
            xmlBrand = xmlDoc.CreateElement("Brand")
            xmlModel = xmlDoc.CreateElement("Model")
            xmlBarcodeNumber = xmlDoc.CreateElement("BarcodeNumber")
            xmlRecoveredValue = xmlDoc.CreateElement("RecoveredValue")
            xmlRecoveredDate = xmlDoc.CreateElement("RecoveredDate")
            xmlTurnedInBy = xmlDoc.CreateElement("TurnedInBy")
            xmlApproximateSize = xmlDoc.CreateElement("ApproximateSize")
            xmlApproximateValue = xmlDoc.CreateElement("ApproximateValue")
            xmlQuantity = xmlDoc.CreateElement("Quantity")
            xmlTotalValue = xmlDoc.CreateElement("TotalValue")
            xmlOwner = xmlDoc.CreateElement("Owner")
            xmlNote = xmlDoc.CreateElement("Note")
            xmlIsPropertyOnHand = xmlDoc.CreateElement("IsPropertyOnHand")
            xmlPropertyLocation = xmlDoc.CreateElement("PropertyLocation")
            xmlIsDamaged = xmlDoc.CreateElement("IsDamaged")
            xmlSpecificDamage = xmlDoc.CreateElement("SpecificDamage")


            ' SqlDataReader matches column names case-sensitively first and then
            ' case-insensitively, so this lower-case name still finds the key column.
            If SqlReader1("pk_property") IsNot DBNull.Value Then _
                                    xmlProperty.SetAttribute("Id", SqlReader1("pk_property"))

            xmlProperty.SetAttribute("IsNewProperty", "False")
            xmlProperty.SetAttribute("IsDeleted", "False")

            If SqlReader2("Description") IsNot DBNull.Value Then _
            xmlPropertyDescription.InnerText = SqlReader2("Description")

            If SqlReader2("ReferenceNo") IsNot DBNull.Value Then _
            xmlPropertyReferenceNumber.InnerText = SqlReader2("ReferenceNo")

            ' Lookup keys such as category, UCR code, disposition, type and location become Id
            ' attributes instead of element text.
            If SqlReader2("fk_PropertyCategory") IsNot DBNull.Value Then _
            xmlPropertyCategory.SetAttribute("Id", SqlReader2("fk_PropertyCategory"))

            If SqlReader2("fk_UCRPropertyCode") IsNot DBNull.Value Then _
            xmlUcr.SetAttribute("Id", SqlReader2("fk_UCRPropertyCode"))

            If SqlReader2("fk_Disposition") IsNot DBNull.Value Then _
            xmlPropertyDisposition.SetAttribute("Id", SqlReader2("fk_Disposition"))

            If SqlReader2("fk_PropertyType") IsNot DBNull.Value Then _
            xmlPropertyType.SetAttribute("Id", SqlReader2("fk_PropertyType"))

            If SqlReader2("SerialNumber") IsNot DBNull.Value Then _
            xmlSerialNumber.InnerText = SqlReader2("SerialNumber")

            If SqlReader2("Brand") IsNot DBNull.Value Then _
            xmlBrand.InnerText = SqlReader2("Brand")

            If SqlReader2("Model") IsNot DBNull.Value Then _
            xmlModel.InnerText = SqlReader2("Model")

            If SqlReader2("UPC") IsNot DBNull.Value Then _
            xmlBarcodeNumber.InnerText = SqlReader2("UPC")

            If SqlReader2("RecoveredValue") IsNot DBNull.Value Then _
            xmlRecoveredValue.InnerText = SqlReader2("RecoveredValue")

            If SqlReader2("RecoveredDate") IsNot DBNull.Value Then _
            xmlRecoveredDate.InnerText = SqlReader2("RecoveredDate")

            ' RecoveredBy feeds TurnedInBy as an Id attribute, not as text.
            If SqlReader2("RecoveredBy") IsNot DBNull.Value Then _
            xmlTurnedInBy.SetAttribute("Id", SqlReader2("RecoveredBy"))

            If SqlReader2("Size") IsNot DBNull.Value Then _
            xmlApproximateSize.InnerText = SqlReader2("Size")

            ' The Value column feeds ApproximateValue. TotalValue has no source column and always
            ' stays empty.
            If SqlReader2("Value") IsNot DBNull.Value Then _
            xmlApproximateValue.InnerText = SqlReader2("Value")

            If SqlReader2("Quantity") IsNot DBNull.Value Then _
            xmlQuantity.InnerText = SqlReader2("Quantity")

            ' Unlike VehicleOwner in the vehicle loader, the owner key goes into the element text
            ' instead of an Id attribute.
            If SqlReader2("fk_entity") IsNot DBNull.Value Then _
            xmlOwner.InnerText = SqlReader2("fk_entity")

            If SqlReader2("Note") IsNot DBNull.Value Then _
            xmlNote.InnerText = SqlReader2("Note")

            If SqlReader2("IsPropertyOnHand") IsNot DBNull.Value Then _
            xmlIsPropertyOnHand.InnerText = SqlReader2("IsPropertyOnHand")

            If SqlReader2("fk_PropertyLocation") IsNot DBNull.Value Then _
            xmlPropertyLocation.SetAttribute("Id", SqlReader2("fk_PropertyLocation"))

            If SqlReader2("IsDamaged") IsNot DBNull.Value Then _
            xmlIsDamaged.InnerText = SqlReader2("IsDamaged")

            If SqlReader2("Damage") IsNot DBNull.Value Then _
            xmlSpecificDamage.InnerText = SqlReader2("Damage")

            ' Closing both here lets Sqlconnection2 reopen on the next pass without throwing.
            SqlReader2.Close()
            Sqlconnection2.Close()

            ' The append order below is the order consumers of this XML will see: identification
            ' first, then recovery, quantities, location and damage.
            xmlProperty.AppendChild(xmlPropertyDescription)
            xmlProperty.AppendChild(xmlPropertyReferenceNumber)
            xmlProperty.AppendChild(xmlPropertyCategory)
            xmlProperty.AppendChild(xmlUcr)
            xmlProperty.AppendChild(xmlPropertyDisposition)
            xmlProperty.AppendChild(xmlPropertyType)

            xmlProperty.AppendChild(xmlSerialNumber)
            xmlProperty.AppendChild(xmlBrand)
            xmlProperty.AppendChild(xmlModel)
            xmlProperty.AppendChild(xmlBarcodeNumber)
            xmlProperty.AppendChild(xmlRecoveredValue)
            xmlProperty.AppendChild(xmlRecoveredDate)
            xmlProperty.AppendChild(xmlTurnedInBy)

            xmlProperty.AppendChild(xmlApproximateSize)
            xmlProperty.AppendChild(xmlApproximateValue)
            xmlProperty.AppendChild(xmlQuantity)
            xmlProperty.AppendChild(xmlTotalValue)
            xmlProperty.AppendChild(xmlOwner)

            xmlProperty.AppendChild(xmlNote)
            xmlProperty.AppendChild(xmlIsPropertyOnHand)
            xmlProperty.AppendChild(xmlPropertyLocation)

            xmlProperty.AppendChild(xmlIsDamaged)
            xmlProperty.AppendChild(xmlSpecificDamage)

            xmlProperties.AppendChild(xmlProperty)

            ' Same call as in the vehicle loop, with 105 in place of 104. It runs after the
            ' Property element has been appended to the list.
            LoadDigitalMedia(SqlReader1("pk_property").ToString, 105, xmlDigitalMedia)

        End While

        SqlReader1.Close()
        Sqlconnection1.Close()
        Finally
            ' Same cleanup order as in LoadVehicleXml: the inner reader and connection first, then
            ' the list reader and Sqlconnection1.
            If SqlReader2 IsNot Nothing AndAlso Not SqlReader2.IsClosed Then SqlReader2.Close()
            If Sqlconnection2.State = ConnectionState.Open Then Sqlconnection2.Close()
            If SqlReader1 IsNot Nothing AndAlso Not SqlReader1.IsClosed Then SqlReader1.Close()
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

        ' Returns the serialized Properties subtree, which is detached from xmlDoc like the other
        ' loaders' roots.
        Return xmlProperties.OuterXml

    End Function

#End Region

#Region " Notifications "

    ''' <summary>
    ''' Returns an ExternalAgencyInformations element with one ExternalAgencyInfo per row of
    ''' ReportAgencyList. All values come from that single reader, so only Sqlconnection1 is used
    ''' and no detail procedure is called.
    ''' </summary>
    Public Function LoadExternalAgencyXml(ByVal ReportId As String) As String

        Dim Sqlcomm1 As New SqlClient.SqlCommand
        Dim SqlReader1 As SqlClient.SqlDataReader = Nothing

        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)

        Sqlcomm1.CommandText = "dbo.[ReportAgencyList]"
        Sqlcomm1.CommandType = CommandType.StoredProcedure
        Sqlcomm1.Connection = Sqlconnection1

        Sqlcomm1.Parameters.Clear()
        Sqlcomm1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        ' A ReportId that is not a GUID throws here, before any connection opens.
        Sqlcomm1.Parameters(0).Value = New System.Guid(ReportId)

        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlExternalAgencyInformations As XmlElement = xmlDoc.CreateElement("ExternalAgencyInformations")
        Dim xmlExternalAgencyInfo As XmlElement
        Dim xmlExternalAgency As XmlElement
        Dim xmlContacted As XmlElement
        Dim xmlDate As XmlElement
        Dim xmlTime As XmlElement
        Dim xmlArrived As XmlElement
        Dim xmlCleared As XmlElement
        Dim xmlPersonContacted As XmlElement
        Dim xmlPersonBadgeNumber As XmlElement
        Dim xmlReferencedExternalReportNumber As XmlElement
        Dim xmlNote As XmlElement
        Dim xmlSpecificInformation As XmlElement


        Try
        Sqlconnection1.Open()
        SqlReader1 = Sqlcomm1.ExecuteReader()

        While SqlReader1.Read()

            ' Each ExternalAgencyInfo takes its Id from pk_ReportAgency and gets the fixed flags
            ' IsUpdatedDB True and IsDeleted False.
            xmlExternalAgencyInfo = xmlDoc.CreateElement("ExternalAgencyInfo")
            If SqlReader1("pk_ReportAgency") IsNot DBNull.Value Then _
                                    xmlExternalAgencyInfo.SetAttribute("Id", SqlReader1("pk_ReportAgency"))
            xmlExternalAgencyInfo.SetAttribute("IsUpdatedDB", "True")
            xmlExternalAgencyInfo.SetAttribute("IsDeleted", "False")

            xmlExternalAgency = xmlDoc.CreateElement("ExternalAgency")
            If SqlReader1("FK_AGENCY") IsNot DBNull.Value Then _
                                    xmlExternalAgency.SetAttribute("Id", SqlReader1("FK_AGENCY"))
            xmlExternalAgencyInfo.AppendChild(xmlExternalAgency)

            ' Contacted, Arrived and Cleared each get a Date child and a Time child, both left
            ' empty when the source column is null. xmlDate and xmlTime are reassigned to new
            ' elements for each group, so no element moves between groups.
            xmlContacted = xmlDoc.CreateElement("Contacted")
            xmlDate = xmlDoc.CreateElement("Date")
            xmlTime = xmlDoc.CreateElement("Time")
            If SqlReader1("ContactTime") IsNot DBNull.Value Then
                ' The value goes through CStr and back through DateTime.Parse, both using the
                ' current culture. Date takes the culture's short date format, and Time is
                ' TimeOfDay as text, so a value at 2:05:30 PM gives "14:05:30".
                xmlDate.InnerText = DateTime.Parse(CStr(SqlReader1("ContactTime"))).ToShortDateString()
                xmlTime.InnerText = DateTime.Parse(CStr(SqlReader1("ContactTime"))).TimeOfDay.ToString()
            End If
            xmlContacted.AppendChild(xmlDate)
            xmlContacted.AppendChild(xmlTime)
            xmlExternalAgencyInfo.AppendChild(xmlContacted)

            xmlArrived = xmlDoc.CreateElement("Arrived")
            xmlDate = xmlDoc.CreateElement("Date")
            xmlTime = xmlDoc.CreateElement("Time")
            If SqlReader1("ArrivalTime") IsNot DBNull.Value Then
                xmlDate.InnerText = DateTime.Parse(CStr(SqlReader1("ArrivalTime"))).ToShortDateString()
                xmlTime.InnerText = DateTime.Parse(CStr(SqlReader1("ArrivalTime"))).TimeOfDay.ToString()
            End If
            xmlArrived.AppendChild(xmlDate)
            xmlArrived.AppendChild(xmlTime)
            xmlExternalAgencyInfo.AppendChild(xmlArrived)

            xmlCleared = xmlDoc.CreateElement("Cleared")
            xmlDate = xmlDoc.CreateElement("Date")
            xmlTime = xmlDoc.CreateElement("Time")
            If SqlReader1("ClearedTime") IsNot DBNull.Value Then
                xmlDate.InnerText = DateTime.Parse(CStr(SqlReader1("ClearedTime"))).ToShortDateString()
                xmlTime.InnerText = DateTime.Parse(CStr(SqlReader1("ClearedTime"))).TimeOfDay.ToString()
            End If
            xmlCleared.AppendChild(xmlDate)
            xmlCleared.AppendChild(xmlTime)
            xmlExternalAgencyInfo.AppendChild(xmlCleared)

            ' ContactName feeds PersonContacted and ContactId feeds BadgeNumber. Both elements are
            ' appended even when empty, so every ExternalAgencyInfo has the same children.
            xmlPersonContacted = xmlDoc.CreateElement("PersonContacted")
            If SqlReader1("ContactName") IsNot DBNull.Value Then _
                                    xmlPersonContacted.InnerText = SqlReader1("ContactName")
            xmlExternalAgencyInfo.AppendChild(xmlPersonContacted)

            xmlPersonBadgeNumber = xmlDoc.CreateElement("BadgeNumber")
            If SqlReader1("ContactId") IsNot DBNull.Value Then _
                                    xmlPersonBadgeNumber.InnerText = SqlReader1("ContactId")
            xmlExternalAgencyInfo.AppendChild(xmlPersonBadgeNumber)

            xmlReferencedExternalReportNumber = xmlDoc.CreateElement("ReferencedExternalReportNumber")
            If SqlReader1("CaseNumber") IsNot DBNull.Value Then _
                                    xmlReferencedExternalReportNumber.InnerText = SqlReader1("CaseNumber")
            xmlExternalAgencyInfo.AppendChild(xmlReferencedExternalReportNumber)

            xmlNote = xmlDoc.CreateElement("Note")
            If SqlReader1("Note") IsNot DBNull.Value Then _
                                    xmlNote.InnerText = SqlReader1("Note")
            xmlExternalAgencyInfo.AppendChild(xmlNote)

            ' SpecificInformation has no source column and is always written with empty text.
            xmlSpecificInformation = xmlDoc.CreateElement("SpecificInformation")
            xmlSpecificInformation.InnerText = ""
            xmlExternalAgencyInfo.AppendChild(xmlSpecificInformation)

            xmlExternalAgencyInformations.AppendChild(xmlExternalAgencyInfo)
        End While

        ' The normal path closes the reader before the connection. The Finally block below does
        ' the same only for whatever is still open after an exception.
        SqlReader1.Close()
        Sqlconnection1.Close()
        Finally
            If SqlReader1 IsNot Nothing AndAlso Not SqlReader1.IsClosed Then SqlReader1.Close()
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

        ' Returns the serialized ExternalAgencyInformations subtree; with no rows this is
        ' "<ExternalAgencyInformations />".
        Return xmlExternalAgencyInformations.OuterXml

    End Function

#End Region


End Class
