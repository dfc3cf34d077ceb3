Imports WebsitesScreenshot
Imports ZENMERELExtensibility
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.WebControls

Partial Public Class MasterPagePopup
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' Shared by LoadVehicleXml, LoadNarrativeXml and LoadPropertyXml, which only set the
    ''' connection string, so both fields must already hold SqlConnection instances before those
    ''' methods run. LoadReportInfo declares its own local connection of the same name instead.
    ''' </summary>
    Dim Sqlconnection1 As SqlConnection
    ''' <summary>
    ''' A second connection is needed because an open SqlDataReader keeps its connection busy, and
    ''' the vehicle and property exports run a per-row query while the list reader on Sqlconnection1
    ''' is still open.
    ''' </summary>
    Dim Sqlconnection2 As SqlConnection

    ''' <summary>
    ''' Raised when the popup's ajax panel receives the "deleteitem" argument, so the content page
    ''' can handle the delete.
    ''' </summary>
    Public Event SideButtonDeleteClick As SideButtonDeleteClickEventHandler
    ''' <summary>
    ''' Passes the report menu's NavigateSave on to the content page unchanged.
    ''' </summary>
    Public Event NavigateSave As NavigateSaveEventHandler

    Protected WithEvents PageTitle As Global.System.Web.UI.HtmlControls.HtmlTitle
    Protected WithEvents lblReportName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblReportNumber As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ReportToolBar1 As Global.JalveZo.ReportToolBar
    Protected WithEvents lblRecorder As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblGroup As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblRecordDate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblReviewLevel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblStatus As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblReviewLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblLastReviewer As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ReportMenu1 As Global.JalveZo.ReportMenu


#Region "Load Report Info"

    ''' <summary>
    ''' Fills the header labels, toolbar and menu from one ReportInfoGet row for ReportId. Only
    ''' SqlException is caught, so any other error thrown while reading the row reaches the caller.
    ''' </summary>
    Public Sub LoadReportInfo()
        Dim Sqlconnection1 As New SqlConnection(CType(Page.Application.Item("SQLConnectionString"), String))
        Dim SqlCommand1 As New SqlCommand
        SqlCommand1.CommandText = "dbo.[ReportInfoGet]"
        SqlCommand1.CommandType = CommandType.StoredProcedure
        SqlCommand1.Connection = Sqlconnection1
        SqlCommand1.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        ' New Guid throws FormatException if ReportId is not a valid GUID string, before the
        ' connection is opened.
        SqlCommand1.Parameters(0).Value = New Guid(ReportId)

        Try
            Sqlconnection1.Open()
            Dim Reader As SqlDataReader = SqlCommand1.ExecuteReader()
            Reader.Read()
            ReportStatus = CType(Reader.Item("fk_Status"), Integer)
            ' The toolbar receives the status before the labels are set, so it sees the same value
            ' as ReportStatus.
            ReportToolBar1.ReportStatus = ReportStatus
            ' A status code not listed below leaves lblStatus and lblReviewLevel with whatever
            ' text they already had.
            Select Case Reader.Item("fk_Status")

                Case 100, 102
                    lblStatus.Text = "IN PROGRESS"
                    lblReviewLevel.Text = "Not In Review"
                Case 105
                    lblStatus.Text = "IN REVIEW"
                    lblReviewLevel.Visible = True
                    lblLastReviewer.Visible = True
                    If Not Reader.Item("reviewlevelname") Is System.DBNull.Value Then
                        lblReviewLevel.Text = Reader.Item("reviewlevelname")
                    Else
                        lblReviewLevel.Text = ""
                    End If
                Case 110
                    lblStatus.Text = "COMPLETED"
                    lblReviewLevel.Text = "Not In Review"
                    lblReviewLevel.Visible = True
                    lblLastReviewer.Visible = True

                Case 111
                    lblStatus.Text = "ISSUED IN ERROR"
                    lblReviewLevel.Text = "Not In Review"
            End Select

            ' This runs after the Select Case and overrides the lblLastReviewer visibility set
            ' there, so the reviewer label shows only when LastReviewer is not null.
            If Not Reader.Item("LastReviewer") Is DBNull.Value Then
                lblReviewLabel.Visible = True
                lblLastReviewer.Visible = True
                lblLastReviewer.Text = CType(Reader.Item("LastReviewer"), String)
            Else
                lblReviewLabel.Visible = False
                lblLastReviewer.Visible = False
                lblLastReviewer.Text = ""
            End If

            ReportGroupID = CType(Reader.Item("fk_group"), Integer)
            lblGroup.Text = CType(Reader.Item("groupname"), String)

            ' The raw record date is kept in ViewState so it survives postbacks, while the label
            ' holds only the formatted text.
            Me.ViewState("reportrecorddatetime") = Reader.Item("recorddate")
            lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(Reader.Item("recorddate"), False)

            ' A null recorder leaves lblRecorder unchanged rather than clearing it.
            If Not Reader.Item("recorder") Is System.DBNull.Value Then
                lblRecorder.Text = CType(Reader.Item("recorder"), String)
            End If
            lblReportName.Text = CType(Reader.Item("ReportTypeName"), String)

            ' AndAlso stops the comparison with "" from running when ReportNumber is DBNull.
            If ((Not Reader.Item("ReportNumber") Is System.DBNull.Value) AndAlso Not Reader.Item("ReportNumber") = "") Then
                ' The number is first formatted as a date-time. If that throws, the raw string is
                ' shown instead.
                Try
                    lblReportNumber.Text = ZENMERELTimeFormat.formatZENMERELDateTime(Reader.Item("ReportNumber"), False)
                Catch

                    lblReportNumber.Text = CType(Reader.Item("ReportNumber"), String)
                End Try
            End If
            ReportToolBar1.ReportType = CType(Reader.Item("fk_ReportType"), Integer)
            ReportMenu1.ReportType = ReportToolBar1.ReportType
            ReportToolBar1.ReportCreator = CType(Reader.Item("fk_User"), Integer)

            ' This must follow the report number block because the title reads
            ' lblReportNumber.Text. If ReportNumber is null or empty, the title ends with whatever
            ' text the label already had.
            PageTitle.Text = Reader.Item("CustomLabel") & " Report: " & lblReportNumber.Text
            Reader.Close()

            Sqlconnection1.Close()

        Catch ex As SqlException
        End Try

    End Sub

#End Region

#Region "RadAjaxPanel - AjaxRequest"
    Private Sub RadAjaxPanel2_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs)
        ' Any argument other than "deleteitem" is ignored.
        If (e.Argument.ToString = "deleteitem") Then
            RaiseEvent SideButtonDeleteClick()
        End If
    End Sub

#End Region

#Region "Report Menu Navigation"
    Private Sub ReportMenu1_NavigateSave()
        RaiseEvent NavigateSave()

    End Sub

#End Region


    ''' <summary>
    ''' Returns the stored file as Base64, or Nothing when GetEncryptedFiles returns no bytes.
    ''' </summary>
    Public Function GetBase64FromFile(ByVal fileName As String, ByVal groupId As String) As String

        Dim docGroup As Integer
        ' An empty groupId selects document group -1. Any other text must parse as an integer, or
        ' Integer.Parse throws FormatException.
        If (groupId = "") Then
            docGroup = -1
        Else
            docGroup = Integer.Parse(groupId)
        End If
        Dim bufferBinary() As Byte
        Dim documentManager As DocumentManager = ZENMERELGlobals.getDocumentManagerObject(docGroup)

        Dim zip As Integer
        bufferBinary = documentManager.GetEncryptedFiles(fileName, zip, False)
        If (Not bufferBinary Is Nothing) Then
            Return Convert.ToBase64String(bufferBinary)
        End If

    End Function


    ''' <summary>
    ''' A reportType of 0 means the type is unknown, so it is read from GetReportType, whose first
    ''' array element is the type.
    ''' </summary>
    Public Sub CheckOfflineSupport(ByVal reportType As Integer, ByVal reportId As String)
        If (reportType = 0) Then
            ' figure out the report type
            Dim reportTypeInfo As Object() = CType(GetReportType(reportId), Object())
            reportType = CType(reportTypeInfo(0), Integer)
        End If

        HasOfflineSupport = ZENMERELGlobals.CheckOfflineSupport(reportType, True)
    End Sub

    ''' <summary>
    ''' Builds a Vehicles element with one Vehicle child per row of ReportVehicleList. With no rows
    ''' the result is "&lt;Vehicles /&gt;". The caller's xmlDigitalMedia is passed on to
    ''' LoadDigitalMedia for each vehicle and is not part of the returned string.
    ''' </summary>
    Public Function LoadVehicleXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String
        Dim sqlCmd As New SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim sqlCmdEntity As New SqlCommand
        Dim ReaderEntity As SqlDataReader = Nothing
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        Sqlconnection2.ConnectionString = Application.Item("SQLConnectionString")

        sqlCmd.CommandText = "dbo.[ReportVehicleList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = Sqlconnection1
        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        ' Parameters are set by index, so index 0 must stay @fk_Report.
        With sqlCmd.Parameters
            .Item(0).Value = New Guid(ReportId)
        End With

        Dim dom As XmlDocument = New XmlDocument()
        Dim vehiclesEle As XmlElement = dom.CreateElement("Vehicles")

        Sqlconnection1.Open()
        Reader = sqlCmd.ExecuteReader()

        While Reader.Read()

            sqlCmdEntity.CommandText = "dbo.[VehicleGet]"
            sqlCmdEntity.CommandType = CommandType.StoredProcedure
            sqlCmdEntity.Connection = Sqlconnection2
            ' Sqlconnection2 is opened and closed once per vehicle row. The command is reused, so
            ' its parameters are cleared before they are added again.
            Sqlconnection2.Open()
            sqlCmdEntity.Parameters.Clear()
            sqlCmdEntity.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            sqlCmdEntity.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))
            sqlCmdEntity.Parameters.Add(New SqlParameter("@ismasterid", SqlDbType.Bit, 1))

            ' Indexes 0 to 2 follow the order of the Add calls above, @fk_User, @pk_Vehicle and
            ' @ismasterid.
            sqlCmdEntity.Parameters(0).Value = Session("userguid")
            sqlCmdEntity.Parameters(1).Value = Reader.Item("pk_Vehicle")
            sqlCmdEntity.Parameters(2).Value = False
            ReaderEntity = sqlCmdEntity.ExecuteReader()
            ReaderEntity.Read()

            Dim vehicleEle As XmlElement = dom.CreateElement("Vehicle")

            Dim ownerEle As XmlElement
            Dim VIN As XmlElement
            Dim Year As XmlElement
            Dim vehicleStyleEle As XmlElement
            Dim makeEle As XmlElement
            Dim colorEle As XmlElement

            ' Every child element is created and appended even when its column is null, so each
            ' Vehicle always has the same children in the same order, with empty elements for
            ' missing values. PlateType is never filled here, so it is always empty.
            Dim plate As XmlElement = dom.CreateElement("PlateNumber")
            Dim plateState As XmlElement = dom.CreateElement("PlateState")
            Dim plateExp As XmlElement = dom.CreateElement("PlateExpiration")
            Dim plateType As XmlElement = dom.CreateElement("PlateType")
            ownerEle = dom.CreateElement("VehicleOwner")
            VIN = dom.CreateElement("VIN")
            Year = dom.CreateElement("Year")
            vehicleStyleEle = dom.CreateElement("VehicleStyle")
            makeEle = dom.CreateElement("VehicleMake")
            Dim modelEle As XmlElement = dom.CreateElement("VehicleModel")
            colorEle = dom.CreateElement("VehicleColor")
            Dim noteEle As XmlElement = dom.CreateElement("Note")
            'towinfo
            Dim IsVehicleTowedEle As XmlElement = dom.CreateElement("IsVehicleTowed")
            Dim towCompanyEle As XmlElement = dom.CreateElement("TowCompany")
            Dim towDriverNameEle As XmlElement = dom.CreateElement("TowDriverName")
            Dim towTruckLicensePlateEle As XmlElement = dom.CreateElement("TowTruckLicensePlate")
            Dim towCompanyAddressEle As XmlElement = dom.CreateElement("TowCompanyAddress")
            Dim towNoteEle As XmlElement = dom.CreateElement("TowNote")

            ' damage info
            Dim IsDamageEle As XmlElement = dom.CreateElement("IsDamage")
            Dim specificDamageEle As XmlElement = dom.CreateElement("SpecificDamage")

            'insurance info
            Dim insuranceCompanyEle As XmlElement = dom.CreateElement("InsuranceCompany")
            Dim insurancePolicyNumberEle As XmlElement = dom.CreateElement("InsurancePolicyNumber")
            Dim expirationDateEle As XmlElement = dom.CreateElement("ExpirationDate")

            If (Reader.Item("pk_Vehicle") IsNot DBNull.Value) Then
                vehicleEle.SetAttribute("Id", CType(Reader.Item("pk_Vehicle"), String))
            End If

            ' Every exported vehicle is flagged as existing and not deleted.
            vehicleEle.SetAttribute("IsNewVehicle", "False")
            vehicleEle.SetAttribute("IsDeleted", "False")

            If (ReaderEntity.Item("Plate") IsNot DBNull.Value) Then
                plate.InnerText = CType(ReaderEntity.Item("Plate"), String)
            End If

            If (ReaderEntity.Item("PlateState") IsNot DBNull.Value) Then
                plateState.InnerText = CType(ReaderEntity.Item("PlateState"), String)
            End If

            If (ReaderEntity.Item("PlateExpiration") IsNot DBNull.Value) Then
                plateExp.InnerText = CType(ReaderEntity.Item("PlateExpiration"), String)
            End If

            ' Lookup keys such as owner, style, make and color go into an Id attribute. Free-text
            ' values go into the element text.
            If (ReaderEntity.Item("fk_Entity") IsNot DBNull.Value) Then
                ownerEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_Entity"), String))
            End If

            If (ReaderEntity.Item("VIN") IsNot DBNull.Value) Then
                VIN.InnerText = CType(ReaderEntity.Item("VIN"), String)
            End If

            If (ReaderEntity.Item("VehicleYear") IsNot DBNull.Value) Then
                Year.InnerText = CType(ReaderEntity.Item("VehicleYear"), String)
            End If

            If (ReaderEntity.Item("fk_VehicleStyle") IsNot DBNull.Value) Then
                vehicleStyleEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_VehicleStyle"), String))
            End If

            If (ReaderEntity.Item("fk_VehicleMake") IsNot DBNull.Value) Then
                makeEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_VehicleMake"), String))
            End If

            If (ReaderEntity.Item("Model") IsNot DBNull.Value) Then
                modelEle.InnerText = CType(ReaderEntity.Item("Model"), String)
            End If

            If (ReaderEntity.Item("fk_VehicleColor") IsNot DBNull.Value) Then
                colorEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_VehicleColor"), String))
            End If

            If (ReaderEntity.Item("Note") IsNot DBNull.Value) Then
                noteEle.InnerText = CType(ReaderEntity.Item("Note"), String)
            End If


            'towinfo
            If (ReaderEntity.Item("IsVehicleTowed") IsNot DBNull.Value) Then
                ' For a bit column, CType gives "True" or "False".
                IsVehicleTowedEle.InnerText = CType(ReaderEntity.Item("IsVehicleTowed"), String)
            End If


            If (ReaderEntity.Item("TowTruckCompany") IsNot DBNull.Value) Then
                towCompanyEle.InnerText = CType(ReaderEntity.Item("TowTruckCompany"), String)
            End If

            If (ReaderEntity.Item("TowTruckDriver") IsNot DBNull.Value) Then
                towDriverNameEle.InnerText = CType(ReaderEntity.Item("TowTruckDriver"), String)
            End If
            If (ReaderEntity.Item("TowTruckPlate") IsNot DBNull.Value) Then
                towTruckLicensePlateEle.InnerText = CType(ReaderEntity.Item("TowTruckPlate"), String)
            End If
            If (ReaderEntity.Item("Address") IsNot DBNull.Value) Then
                towCompanyAddressEle.InnerText = CType(ReaderEntity.Item("Address"), String)
            End If


            If (ReaderEntity.Item("TowNote") IsNot DBNull.Value) Then
                towNoteEle.InnerText = CType(ReaderEntity.Item("TowNote"), String)
            End If

            ' damage info
            If (ReaderEntity.Item("IsDamaged") IsNot DBNull.Value) Then
                IsDamageEle.InnerText = CType(ReaderEntity.Item("IsDamaged"), String)
            End If
            If (ReaderEntity.Item("Damage") IsNot DBNull.Value) Then
                specificDamageEle.InnerText = CType(ReaderEntity.Item("Damage"), String)
            End If

            'insurance info
            If (ReaderEntity.Item("InsuranceCompany") IsNot DBNull.Value) Then
                insuranceCompanyEle.InnerText = CType(ReaderEntity.Item("InsuranceCompany"), String)
            End If
            If (ReaderEntity.Item("InsurancePolicyNumber") IsNot DBNull.Value) Then
                insurancePolicyNumberEle.InnerText = CType(ReaderEntity.Item("InsurancePolicyNumber"), String)
            End If
            If (ReaderEntity.Item("ExpirationDate") IsNot DBNull.Value) Then
                expirationDateEle.InnerText = CType(ReaderEntity.Item("ExpirationDate"), String)
            End If

            ' The entity reader and Sqlconnection2 are closed before the next row, so
            ' Sqlconnection2 can be opened again on the next pass.
            ReaderEntity.Close()
            Sqlconnection2.Close()

            ' The append order sets the child order in the exported XML.
            vehicleEle.AppendChild(plate)
            vehicleEle.AppendChild(plateState)
            vehicleEle.AppendChild(plateExp)
            vehicleEle.AppendChild(plateType)
            vehicleEle.AppendChild(ownerEle)
            vehicleEle.AppendChild(VIN)
            vehicleEle.AppendChild(Year)
            vehicleEle.AppendChild(vehicleStyleEle)
            vehicleEle.AppendChild(makeEle)
            vehicleEle.AppendChild(modelEle)
            vehicleEle.AppendChild(colorEle)
            vehicleEle.AppendChild(noteEle)
            'towinfo
            vehicleEle.AppendChild(IsVehicleTowedEle)
            vehicleEle.AppendChild(towCompanyEle)
            vehicleEle.AppendChild(towDriverNameEle)
            vehicleEle.AppendChild(towTruckLicensePlateEle)
            vehicleEle.AppendChild(towCompanyAddressEle)
            vehicleEle.AppendChild(towNoteEle)
            ' damage info
            vehicleEle.AppendChild(IsDamageEle)
            vehicleEle.AppendChild(specificDamageEle)

            'insurance info
            vehicleEle.AppendChild(insuranceCompanyEle)
            vehicleEle.AppendChild(insurancePolicyNumberEle)
            vehicleEle.AppendChild(expirationDateEle)


            vehiclesEle.AppendChild(vehicleEle)

            ' LoadDigitalMedia is called after the vehicle is added, with media code 104 for
            ' vehicles. LoadPropertyXml uses 105.
            LoadDigitalMedia(Reader.Item("pk_Vehicle").ToString.ToString, 104, xmlDigitalMedia)

        End While

        Reader.Close()
        Sqlconnection1.Close()

        Return vehiclesEle.OuterXml

    End Function


    ''' <summary>
    ''' Returns the report's narratives as
    ''' "&lt;Narratives&gt;&lt;Nodes&gt;...&lt;/Nodes&gt;&lt;/Narratives&gt;". With no rows the
    ''' result is "&lt;Narratives&gt;&lt;Nodes /&gt;&lt;/Narratives&gt;".
    ''' </summary>
    Public Function LoadNarrativeXml(ByVal ReportId As String) As String
        Dim sqlCmd As New SqlCommand
        Dim Reader As SqlDataReader
        sqlCmd.CommandText = "dbo.[GetAllNarratives]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection1
        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmd.Parameters
            .Item(0).Value = New Guid(ReportId)
        End With

        Dim dom As XmlDocument = New XmlDocument()
        Dim parentEle As XmlElement = dom.CreateElement("Narratives")
        Dim narrativesEle As XmlElement = dom.CreateElement("Nodes")

        Try
            Sqlconnection1.Open()
            Reader = sqlCmd.ExecuteReader()
            While Reader.Read()

                Dim narrativeEle As XmlElement = dom.CreateElement("Narrative")
                ' The narrative Id comes from the column named Value.
                narrativeEle.SetAttribute("Id", CType(Reader.Item("Value"), String))
                ' Each narrative is flagged as not deleted and already stored in the database.
                narrativeEle.SetAttribute("IsDeleted", "False")
                narrativeEle.SetAttribute("IsUpdatedDB", "True")

                Dim versionTimeUserEle As XmlElement = dom.CreateElement("VersionTimeUser")
                Dim narrativeEle2 As XmlElement = dom.CreateElement("NarrativeText")
                Dim narrativeRecordDateEle As XmlElement = dom.CreateElement("RecordDate")

                versionTimeUserEle.InnerText = CType(Reader.Item("NarrativeVersion"), String)
                narrativeEle2.InnerText = CType(Reader.Item("Narrative"), String)
                narrativeRecordDateEle.InnerText = CType(Reader.Item("recordDate"), String)

                narrativeEle.AppendChild(versionTimeUserEle)
                narrativeEle.AppendChild(narrativeEle2)
                narrativeEle.AppendChild(narrativeRecordDateEle)

                narrativesEle.AppendChild(narrativeEle)
            End While

            Reader.Close()
            Sqlconnection1.Close()
            ' Nodes is attached only after every row has been read. If reading throws, Finally
            ' closes the connection and the exception propagates, so no partial XML is returned.
            parentEle.AppendChild(narrativesEle)

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        Return parentEle.OuterXml

    End Function

    ''' <summary>
    ''' Builds a Properties element with one Property child per row of ReportPropertyList. With no
    ''' rows the result is "&lt;Properties /&gt;". xmlDigitalMedia is passed on to LoadDigitalMedia
    ''' and is not part of the returned string.
    ''' </summary>
    Public Function LoadPropertyXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String
        Dim sqlCmd As New SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim sqlCmdEntity As New SqlCommand
        Dim ReaderEntity As SqlDataReader = Nothing
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        Sqlconnection2.ConnectionString = Application.Item("SQLConnectionString")

        sqlCmd.CommandText = "dbo.[ReportPropertyList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = Sqlconnection1
        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmd.Parameters
            .Item(0).Value = New Guid(ReportId)
        End With

        Dim dom As XmlDocument = New XmlDocument()
        Dim propertiesEle As XmlElement = dom.CreateElement("Properties")

        Sqlconnection1.Open()
        Reader = sqlCmd.ExecuteReader()

        While Reader.Read()

            sqlCmdEntity.CommandText = "dbo.[PropertyGet]"
            sqlCmdEntity.CommandType = CommandType.StoredProcedure
            sqlCmdEntity.Connection = Sqlconnection2
            ' As in LoadVehicleXml, the per-item query needs the second connection because the
            ' list reader still holds Sqlconnection1.
            Sqlconnection2.Open()
            sqlCmdEntity.Parameters.Clear()
            sqlCmdEntity.Parameters.Add(New SqlParameter("@pk_Property", SqlDbType.Int, 4))
            sqlCmdEntity.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))

            ' Here @pk_Property is index 0 and @fk_User is index 1, the reverse of the vehicle
            ' query's order.
            sqlCmdEntity.Parameters(0).Value = Reader.Item("pk_property")
            sqlCmdEntity.Parameters(1).Value = Session("userguid")
            ReaderEntity = sqlCmdEntity.ExecuteReader()
            ReaderEntity.Read()

            Dim propertyEle As XmlElement = dom.CreateElement("Property")
            Dim refNumEle As XmlElement = dom.CreateElement("PropertyReferenceNumber")
            Dim descripEle As XmlElement = dom.CreateElement("PropertyDescription")
            Dim categoryEle As XmlElement = dom.CreateElement("PropertyCategory")
            Dim ucrCodeEle As XmlElement = dom.CreateElement("UCR")
            Dim dispositionEle As XmlElement = dom.CreateElement("PropertyDisposition")
            Dim pptyTypeEle As XmlElement = dom.CreateElement("PropertyType")
            Dim serialNumEle As XmlElement = dom.CreateElement("SerialNumber")
            Dim brandEle As XmlElement = dom.CreateElement("Brand")
            Dim modelEle As XmlElement = dom.CreateElement("Model")
            Dim upcEle As XmlElement = dom.CreateElement("BarcodeNumber")
            Dim recValEle As XmlElement = dom.CreateElement("RecoveredValue")
            Dim recDateEle As XmlElement = dom.CreateElement("RecoveredDate")
            Dim turnedInByEle As XmlElement = dom.CreateElement("TurnedInBy")
            Dim apSizeEle As XmlElement = dom.CreateElement("ApproximateSize")
            Dim apValEle As XmlElement = dom.CreateElement("ApproximateValue")
            Dim quantityEle As XmlElement = dom.CreateElement("Quantity")
            ' TotalValue is never filled here, so it is always an empty element.
            Dim totalValEle As XmlElement = dom.CreateElement("TotalValue")
            Dim ownerEle As XmlElement = dom.CreateElement("Owner")
            Dim noteEle As XmlElement = dom.CreateElement("Note")
            Dim pptyOnHandEle As XmlElement = dom.CreateElement("IsPropertyOnHand")
            Dim pptyLocEle As XmlElement = dom.CreateElement("PropertyLocation")
            Dim isDamagedEle As XmlElement = dom.CreateElement("IsDamaged")
            Dim specificDamageEle As XmlElement = dom.CreateElement("SpecificDamage")

            ' Every child element is created and appended even when its column is null, so each
            ' Property always has the same children in the same order.
            If (Reader.Item("pk_property") IsNot DBNull.Value) Then
                propertyEle.SetAttribute("Id", CType(Reader.Item("pk_property"), String))
            End If

            propertyEle.SetAttribute("IsNewProperty", "False")
            propertyEle.SetAttribute("IsDeleted", "False")

            If (ReaderEntity.Item("Description") IsNot DBNull.Value) Then
                descripEle.InnerText = CType(ReaderEntity.Item("Description"), String)
            End If

            If (ReaderEntity.Item("ReferenceNo") IsNot DBNull.Value) Then
                refNumEle.InnerText = CType(ReaderEntity.Item("ReferenceNo"), String)
            End If

            If (ReaderEntity.Item("fk_PropertyCategory") IsNot DBNull.Value) Then
                categoryEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_PropertyCategory"), String))
            End If

            If (ReaderEntity.Item("fk_UCRPropertyCode") IsNot DBNull.Value) Then
                ucrCodeEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_UCRPropertyCode"), String))
            End If

            If (ReaderEntity.Item("fk_Disposition") IsNot DBNull.Value) Then
                dispositionEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_Disposition"), String))
            End If

            If (ReaderEntity.Item("fk_PropertyType") IsNot DBNull.Value) Then
                pptyTypeEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_PropertyType"), String))
            End If

            If (ReaderEntity.Item("SerialNumber") IsNot DBNull.Value) Then
                serialNumEle.InnerText = CType(ReaderEntity.Item("SerialNumber"), String)
            End If

            If (ReaderEntity.Item("Brand") IsNot DBNull.Value) Then
                brandEle.InnerText = CType(ReaderEntity.Item("Brand"), String)
            End If

            If (ReaderEntity.Item("Model") IsNot DBNull.Value) Then
                modelEle.InnerText = CType(ReaderEntity.Item("Model"), String)
            End If

            If (ReaderEntity.Item("UPC") IsNot DBNull.Value) Then
                upcEle.InnerText = CType(ReaderEntity.Item("UPC"), String)
            End If

            If (ReaderEntity.Item("RecoveredValue") IsNot DBNull.Value) Then
                recValEle.InnerText = CType(ReaderEntity.Item("RecoveredValue"), String)
            End If

            If (ReaderEntity.Item("RecoveredDate") IsNot DBNull.Value) Then
                recDateEle.InnerText = CType(ReaderEntity.Item("RecoveredDate"), String)
            End If

            ' RecoveredBy is written as an Id attribute on TurnedInBy, not as text.
            If (ReaderEntity.Item("RecoveredBy") IsNot DBNull.Value) Then
                turnedInByEle.SetAttribute("Id", CType(ReaderEntity.Item("RecoveredBy"), String))
            End If

            If (ReaderEntity.Item("Size") IsNot DBNull.Value) Then
                apSizeEle.InnerText = CType(ReaderEntity.Item("Size"), String)
            End If

            If (ReaderEntity.Item("Value") IsNot DBNull.Value) Then
                apValEle.InnerText = CType(ReaderEntity.Item("Value"), String)
            End If

            If (ReaderEntity.Item("Quantity") IsNot DBNull.Value) Then
                quantityEle.InnerText = CType(ReaderEntity.Item("Quantity"), String)
            End If

            ' The property owner's fk_entity is written as element text, while the vehicle owner's
            ' fk_Entity goes into an Id attribute.
            If (ReaderEntity.Item("fk_entity") IsNot DBNull.Value) Then
                ownerEle.InnerText = CType(ReaderEntity.Item("fk_entity"), String)
            End If

            If (ReaderEntity.Item("Note") IsNot DBNull.Value) Then
                noteEle.InnerText = CType(ReaderEntity.Item("Note"), String)
            End If

            If (ReaderEntity.Item("IsPropertyOnHand") IsNot DBNull.Value) Then
                pptyOnHandEle.InnerText = CType(ReaderEntity.Item("IsPropertyOnHand"), String)
            End If

            If (ReaderEntity.Item("fk_PropertyLocation") IsNot DBNull.Value) Then
                pptyLocEle.SetAttribute("Id", CType(ReaderEntity.Item("fk_PropertyLocation"), String))
            End If

            If (ReaderEntity.Item("IsDamaged") IsNot DBNull.Value) Then
                isDamagedEle.InnerText = CType(ReaderEntity.Item("IsDamaged"), String)
            End If

            If (ReaderEntity.Item("Damage") IsNot DBNull.Value) Then
                specificDamageEle.InnerText = CType(ReaderEntity.Item("Damage"), String)
            End If


            ReaderEntity.Close()
            Sqlconnection2.Close()

            ' The append order sets the child order in the exported XML, with Description before
            ' the reference number.
            propertyEle.AppendChild(descripEle)
            propertyEle.AppendChild(refNumEle)
            propertyEle.AppendChild(categoryEle)
            propertyEle.AppendChild(ucrCodeEle)
            propertyEle.AppendChild(dispositionEle)
            propertyEle.AppendChild(pptyTypeEle)
            propertyEle.AppendChild(serialNumEle)
            propertyEle.AppendChild(brandEle)
            propertyEle.AppendChild(modelEle)
            propertyEle.AppendChild(upcEle)
            propertyEle.AppendChild(recValEle)
            propertyEle.AppendChild(recDateEle)
            propertyEle.AppendChild(turnedInByEle)
            propertyEle.AppendChild(apSizeEle)
            propertyEle.AppendChild(apValEle)
            propertyEle.AppendChild(quantityEle)
            propertyEle.AppendChild(totalValEle)
            propertyEle.AppendChild(ownerEle)
            propertyEle.AppendChild(noteEle)
            propertyEle.AppendChild(pptyOnHandEle)
            propertyEle.AppendChild(pptyLocEle)
            propertyEle.AppendChild(isDamagedEle)
            propertyEle.AppendChild(specificDamageEle)

            propertiesEle.AppendChild(propertyEle)

            ' LoadDigitalMedia is called with media code 105 for property items, after the
            ' Property element is added.
            LoadDigitalMedia(Reader.Item("pk_property").ToString.ToString, 105, xmlDigitalMedia)

        End While

        Reader.Close()
        Sqlconnection1.Close()

        Return propertiesEle.OuterXml

    End Function

End Class
