' Acts as the master page for popup report screens: it fills a report header from the report's
' database row, relays two child events to content pages, and turns a report's related records
' into XML strings. Per-report state such as ReportId, status, group id and group flags lives in
' ViewState so it survives postbacks. The loaders spread nested queries across the connection
' fields so that no query runs on a connection that already has an open reader: lists use
' Sqlconnection1, per-row detail Sqlconnection2, a third level and the entity helpers
' Sqlconnection3, and attachments Sqlconnection4. Attachments go as base64 into a caller-supplied
' element of LoadXmlDocument, not into the returned string. LoadReportInfo needs ReportId and sets
' the ReportGroupID that LoadGroupInfo reads.
Imports WebsitesScreenshot
Imports ZENMERELExtensibility
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.WebControls
Imports System.Web
Imports CuteWebUI
Imports System.Data
Imports System.Configuration.ConfigurationManager
Imports System.Data.SqlDbType
Imports System.Drawing
Imports System.Web.Configuration
Imports System.Web.UI.Page
Imports JalveZo.BasePage
Imports log4net
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System
Imports System.Web.Mail
Imports System.Collections
Imports System.Security.Cryptography
Imports System.Web.UI.HtmlControls
Imports Extensibility
Imports JalteNor

Partial Public Class MasterPagePopup
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' Shared by the XML loaders rather than created per call; each loader sets ConnectionString
    ''' and opens the connection itself. SqlConnection accepts a ConnectionString change only while
    ''' closed, so every loader has to leave these fields closed when it finishes. The vehicle and
    ''' property loaders do that in Finally blocks, even after an exception. LoadReportInfo declares
    ''' a local with the same name, which shadows this field inside that method.
    ''' </summary>
    Dim Sqlconnection1 As SqlConnection
    Dim Sqlconnection2 As SqlConnection

    ''' <summary>
    ''' Raised from RadAjaxPanel2_AjaxRequest and ReportMenu1_NavigateSave respectively. Both
    ''' delegate types take no arguments, so a handler in a content page learns only that the action
    ''' happened, not which item or state caused it.
    ''' </summary>
    Public Event SideButtonDeleteClick As SideButtonDeleteClickEventHandler
    Public Event NavigateSave As NavigateSaveEventHandler

    ''' <summary>
    ''' Header controls filled by LoadReportInfo. ReportToolBar1 and ReportMenu1 also receive the
    ''' report type, and the toolbar receives status and creator, all read from the same
    ''' ReportInfoGet row.
    ''' </summary>
    Protected WithEvents PageTitle As Global.System.Web.UI.HtmlControls.HtmlTitle
    Protected WithEvents lblReportName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblReportNumber As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ReportToolBar1 As Global.JalveZo.ReportToolBarOffline
    Protected WithEvents lblRecorder As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblGroup As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblRecordDate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblReviewLevel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblStatus As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblReviewLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblLastReviewer As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ReportMenu1 As Global.JalveZo.ReportMenuOffline


#Region "Properties"
    ''' <summary>
    ''' Kept in ViewState so it survives postbacks. LoadReportInfo converts it with New Guid, so it
    ''' must hold a Guid string. Left unset it is Nothing, and that conversion throws
    ''' ArgumentNullException.
    ''' </summary>
    Public Property ReportId() As String
        Get
            Return CStr(ViewState("reportid"))
        End Get
        Set(ByVal value As String)
            ViewState("reportid") = value
        End Set
    End Property

    ''' <summary>
    ''' Set by LoadReportInfo from the report's status.
    ''' </summary>
    Public Property ReportStatus() As Integer
        Get
            ' Reads 0 until LoadReportInfo stores fk_Status. IIf evaluates both branches, which is
            ' harmless here because a missing ViewState key yields Nothing rather than throwing.
            Return CInt(IIf(ViewState("reportstatus") Is Nothing, 0, ViewState("reportstatus")))
        End Get
        Set(ByVal value As Integer)
            ViewState("reportstatus") = value
        End Set
    End Property

    Public Property ReportGroupID() As Integer
        Get
            Return CInt(IIf(ViewState("groupid") Is Nothing, -1, ViewState("groupid")))
        End Get
        Set(ByVal value As Integer)
            ViewState("groupid") = value
        End Set
    End Property

    ''' <summary>
    ''' Set by CheckOfflineSupport. It reads False when the key has never been stored, because
    ''' AndAlso stops before CBool is given Nothing.
    ''' </summary>
    Public Property HasOfflineSupport() As Boolean
        Get
            Return ViewState("hasofflinesupport") IsNot Nothing AndAlso CBool(ViewState("hasofflinesupport"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasofflinesupport") = value
        End Set
    End Property

    ''' <summary>
    ''' Lets a content page override the page name sent to GetControlsList. The empty default makes
    ''' getPageName fall back to the request's app-relative path.
    ''' </summary>
    Public Property PageUrl() As String
        Get
            Return CStr(IIf(ViewState("PageUrl") Is Nothing, "", ViewState("PageUrl")))
        End Get
        Set(ByVal value As String)
            ViewState("PageUrl") = value
        End Set
    End Property

    ''' <summary>
    ''' ModuleId and IsAllPages are kept in fields: a content page sets them on every request.
    ''' </summary>
    Public Property ModuleId() As Integer = -1
    Public Property IsAllPages() As Boolean

    ''' <summary>
    ''' The three group settings are set by LoadGroupInfo.
    ''' </summary>
    Public Property HasGroupLocation() As Boolean
        Get
            ' Like the other two group flags, this reads False both before LoadGroupInfo has run
            ' and when LoadGroupInfo found its column null. If GroupInformationGet returns no row,
            ' all three keep whatever values were stored earlier.
            Return ViewState("hasgrouplocation") IsNot Nothing AndAlso CBool(ViewState("hasgrouplocation"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasgrouplocation") = value
        End Set
    End Property

    Public Property HasGroupIncidentType() As Boolean
        Get
            Return ViewState("hasgroupincidenttype") IsNot Nothing AndAlso CBool(ViewState("hasgroupincidenttype"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasgroupincidenttype") = value
        End Set
    End Property

    Public Property HasGroupViolation() As Boolean
        Get
            Return ViewState("hasgroupviolation") IsNot Nothing AndAlso CBool(ViewState("hasgroupviolation"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasgroupviolation") = value
        End Set
    End Property

    ''' <summary>
    ''' The document the media loaders create their elements in; the caller's xmlDigitalMedia
    ''' must belong to it.
    ''' </summary>
    Public Property LoadXmlDocument As New XmlDocument
#End Region

#Region "Load Report Info"

    ''' <summary>
    ''' Fills the header labels, toolbar and menu from one ReportInfoGet row for ReportId. Any error
    ''' thrown while reading the row reaches the caller.
    ''' </summary>
    Public Sub LoadReportInfo()
        ' A local connection built from the application-level connection string. It shadows the
        ' Sqlconnection1 field, so this method neither depends on nor changes the state of the
        ' shared field.
        Dim Sqlconnection1 As New SqlConnection(CType(Page.Application.Item("SQLConnectionString"), String))
        Dim SqlCommand1 As New SqlCommand
        SqlCommand1.CommandText = "dbo.[ReportInfoGet]"
        SqlCommand1.CommandType = CommandType.StoredProcedure
        SqlCommand1.Connection = Sqlconnection1
        SqlCommand1.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        ' The Guid conversion runs before the Try, so a malformed ReportId throws FormatException
        ' to the caller before any connection is opened.
        SqlCommand1.Parameters(0).Value = New Guid(ReportId)

        Dim Reader As SqlDataReader = Nothing
        Try
            Sqlconnection1.Open()
            Reader = SqlCommand1.ExecuteReader()
            ' The result of Read is not tested, so ReportInfoGet must return a row for this id.
            ' With no row, the first Item access throws, and the Finally below still closes the
            ' reader and connection.
            Reader.Read()
            ReportStatus = CType(Reader.Item("fk_Status"), Integer)
            ReportToolBar1.ReportStatus = ReportStatus
            ' Maps the status code to header text by comparing the raw column value with integer
            ' cases. For example, 105 shows IN REVIEW with the review level name, or an empty
            ' level when that column is null, while 100 and 102 both show IN PROGRESS. A code that
            ' matches no case leaves lblStatus and lblReviewLevel as they were.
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

            ' Runs after the status switch, so its result wins. Even for status 105 or 110, where
            ' the switch made lblLastReviewer visible, a null LastReviewer hides both the caption
            ' and the name again.
            If Not Reader.Item("LastReviewer") Is DBNull.Value Then
                lblReviewLabel.Visible = True
                lblLastReviewer.Visible = True
                lblLastReviewer.Text = CType(Reader.Item("LastReviewer"), String)
            Else
                lblReviewLabel.Visible = False
                lblLastReviewer.Visible = False
                lblLastReviewer.Text = ""
            End If

            ' ReportGroupID is written here, and later calls to LoadGroupInfo depend on it.
            ' groupname, recorddate and ReportTypeName below are converted without a DBNull check,
            ' so they must be non-null.
            ReportGroupID = CType(Reader.Item("fk_group"), Integer)
            lblGroup.Text = CType(Reader.Item("groupname"), String)

            ' The unformatted record date is kept in ViewState under its own key, separate from
            ' the formatted text in lblRecordDate, so the original value survives postbacks.
            Me.ViewState("reportrecorddatetime") = Reader.Item("recorddate")
            lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(Reader.Item("recorddate"), False)

            ' When recorder is null the label is not cleared, so it keeps whatever text it already
            ' had.
            If Not Reader.Item("recorder") Is System.DBNull.Value Then
                lblRecorder.Text = CType(Reader.Item("recorder"), String)
            End If
            lblReportName.Text = CType(Reader.Item("ReportTypeName"), String)

            ' The report number first goes through the date formatter; if that formatter throws,
            ' the catch shows the raw column text instead. A number such as A-17 that the
            ' formatter rejects therefore appears unchanged. A null or empty number leaves
            ' lblReportNumber untouched, and that also affects the page title built below.
            If ((Not Reader.Item("ReportNumber") Is System.DBNull.Value) AndAlso Not Reader.Item("ReportNumber") = "") Then
                Try
                    lblReportNumber.Text = ZENMERELTimeFormat.formatZENMERELDateTime(Reader.Item("ReportNumber"), False)
                Catch

                    lblReportNumber.Text = CType(Reader.Item("ReportNumber"), String)
                End Try
            End If
            ' Report type and creator go to the toolbar. The menu copies the type from the toolbar
            ' rather than reading the column again.
            ReportToolBar1.ReportType = CType(Reader.Item("fk_ReportType"), Integer)
            ReportMenu1.ReportType = ReportToolBar1.ReportType
            ReportToolBar1.ReportCreator = CType(Reader.Item("fk_User"), Integer)

            ' The window title joins the CustomLabel column with the displayed report number. For
            ' example, CustomLabel Incident and number A-17 give 'Incident Report: A-17'.
            PageTitle.Text = Reader.Item("CustomLabel") & " Report: " & lblReportNumber.Text
            Reader.Close()

            Sqlconnection1.Close()

        Catch ex As SqlException
            Throw
        Finally
            If Reader IsNot Nothing Then Reader.Close()
            Sqlconnection1.Close()
        End Try

    End Sub

#End Region

#Region "RadAjaxPanel - AjaxRequest"
    ''' <summary>
    ''' Acts on one argument value only: 'deleteitem' raises SideButtonDeleteClick, and any other
    ''' argument is ignored.
    ''' </summary>
    Private Sub RadAjaxPanel2_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs)
        If (e.Argument.ToString = "deleteitem") Then
            RaiseEvent SideButtonDeleteClick()
        End If
    End Sub

#End Region

#Region "Report Menu Navigation"
    ''' <summary>
    ''' Passes the menu's save request on to content pages as this master page's own NavigateSave
    ''' event.
    ''' </summary>
    Private Sub ReportMenu1_NavigateSave()
        RaiseEvent NavigateSave()

    End Sub

#End Region


    ''' <summary>
    ''' Resolves a document manager for the group and returns the stored file's bytes as base64. An
    ''' empty groupId selects group -1, a numeric one such as '7' selects 7, and a non-numeric one
    ''' makes Integer.Parse throw FormatException. When GetEncryptedFiles returns Nothing, the
    ''' function ends without a Return, so it yields Nothing to its caller.
    ''' </summary>
    Public Function GetBase64FromFile(ByVal fileName As String, ByVal groupId As String) As String

        Dim docGroup As Integer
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
    ''' A reportType of 0 means the caller does not know the type, so it is read through
    ''' GetReportType, whose element 0 holds fk_ReportType. Any other value is used as given. The
    ''' outcome is stored in the ViewState-backed HasOfflineSupport.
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
    ''' Builds a Vehicles element with one Vehicle child per ReportVehicleList row. For each row, a
    ''' VehicleGet call on Sqlconnection2 supplies the details, and every child element is created
    ''' and appended in a fixed order whether or not its column had a value. LoadDigitalMedia then
    ''' adds that vehicle's attachments, under item type 104, to xmlDigitalMedia. With no vehicles
    ''' the result is an empty Vehicles element.
    ''' </summary>
    Public Function LoadVehicleXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String
        Dim sqlCmd As New SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim sqlCmdEntity As New SqlCommand
        Dim ReaderEntity As SqlDataReader = Nothing
        ' Both shared connections must be closed at this point, because SqlConnection refuses a
        ' ConnectionString change while open.
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        Sqlconnection2.ConnectionString = Application.Item("SQLConnectionString")

        sqlCmd.CommandText = "dbo.[ReportVehicleList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = Sqlconnection1
        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmd.Parameters
            .Item(0).Value = New Guid(ReportId)
        End With

        ' A private document used just to build the returned string. It is separate from
        ' LoadXmlDocument, which holds the attachment elements.
        Dim dom As XmlDocument = New XmlDocument()
        Dim vehiclesEle As XmlElement = dom.CreateElement("Vehicles")

        Try
        Sqlconnection1.Open()
        Reader = sqlCmd.ExecuteReader()

        While Reader.Read()

            sqlCmdEntity.CommandText = "dbo.[VehicleGet]"
            sqlCmdEntity.CommandType = CommandType.StoredProcedure
            sqlCmdEntity.Connection = Sqlconnection2
            ' Sqlconnection2 is opened once per vehicle and closed again before the next row; left
            ' open, the next Open would throw InvalidOperationException. A second connection is
            ' needed because Sqlconnection1 still has the list reader open.
            Sqlconnection2.Open()
            sqlCmdEntity.Parameters.Clear()
            sqlCmdEntity.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            sqlCmdEntity.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))
            sqlCmdEntity.Parameters.Add(New SqlParameter("@ismasterid", SqlDbType.Bit, 1))

            ' The session's userguid value is sent as the int @fk_User, and @ismasterid is sent as
            ' False.
            sqlCmdEntity.Parameters(0).Value = Session("userguid")
            sqlCmdEntity.Parameters(1).Value = Reader.Item("pk_Vehicle")
            sqlCmdEntity.Parameters(2).Value = False
            ReaderEntity = sqlCmdEntity.ExecuteReader()
            ' Read is not checked, so every listed vehicle needs a VehicleGet row. Otherwise the
            ' first Item access throws, and the Finally closes both readers and both connections.
            ReaderEntity.Read()

            Dim vehicleEle As XmlElement = dom.CreateElement("Vehicle")

            Dim ownerEle As XmlElement
            Dim VIN As XmlElement
            Dim Year As XmlElement
            Dim vehicleStyleEle As XmlElement
            Dim makeEle As XmlElement
            Dim colorEle As XmlElement

            ' Elements are created up front and appended even when left empty, so every Vehicle
            ' element has the same set of children regardless of nulls in the detail row.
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

            ' The vehicle key comes from the list row and is reused as the attachment parent id.
            ' Key-like columns for vehicle, owner, style, make and colour go into Id attributes,
            ' while free values go into element text. IsNewVehicle and IsDeleted start as False to
            ' mark the entry as loaded from the database.
            If (Reader.Item("pk_Vehicle") IsNot DBNull.Value) Then
                vehicleEle.SetAttribute("Id", CType(Reader.Item("pk_Vehicle"), String))
            End If

            vehicleEle.SetAttribute("IsNewVehicle", "False")
            vehicleEle.SetAttribute("IsDeleted", "False")

            ' CType to String formats non-string columns with the current culture. A date column
            ' therefore becomes culture-formatted text, and a bit column becomes 'True' or
            ' 'False'.
            If (ReaderEntity.Item("Plate") IsNot DBNull.Value) Then
                plate.InnerText = CType(ReaderEntity.Item("Plate"), String)
            End If

            If (ReaderEntity.Item("PlateState") IsNot DBNull.Value) Then
                plateState.InnerText = CType(ReaderEntity.Item("PlateState"), String)
            End If

            If (ReaderEntity.Item("PlateExpiration") IsNot DBNull.Value) Then
                plateExp.InnerText = CType(ReaderEntity.Item("PlateExpiration"), String)
            End If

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
                ' Tow, damage and insurance columns are converted as text in the same way, so a
                ' bit such as IsVehicleTowed is written as 'True' or 'False'.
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

            ReaderEntity.Close()
            Sqlconnection2.Close()

            ' This append order fixes the child order in the output, independent of the order in
            ' which values were read above.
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

            ' Called while the list reader on Sqlconnection1 is still open, which is why
            ' LoadDigitalMedia uses its own Sqlconnection4.
            LoadDigitalMedia(Reader.Item("pk_Vehicle").ToString, 104, xmlDigitalMedia)

        End While

        Reader.Close()
        Sqlconnection1.Close()
        Finally
            If ReaderEntity IsNot Nothing Then ReaderEntity.Close()
            If Reader IsNot Nothing Then Reader.Close()
            Sqlconnection2.Close()
            Sqlconnection1.Close()
        End Try

        Return vehiclesEle.OuterXml

    End Function


    ''' <summary>
    ''' Returns a Narratives element that wraps a single Nodes element, with one Narrative per
    ''' GetAllNarratives row. With no rows the result is an empty Nodes inside Narratives. Each
    ''' Narrative is flagged IsUpdatedDB True and IsDeleted False.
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
                ' The narrative's Id comes from the Value column. This column and the three read
                ' below are cast without a DBNull check, so they must be non-null, or CType throws
                ' InvalidCastException.
                narrativeEle.SetAttribute("Id", CType(Reader.Item("Value"), String))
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
            ' Nodes is attached to the wrapper only after the loop completes. If an exception left
            ' Sqlconnection1 open, the Finally closes it.
            parentEle.AppendChild(narrativesEle)

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        Return parentEle.OuterXml

    End Function

    ''' <summary>
    ''' Follows LoadVehicleXml for property items: one Property element per ReportPropertyList row,
    ''' details from PropertyGet on Sqlconnection2, children appended in a fixed order, and
    ''' attachments added under item type 105. Unlike the vehicle loader, it writes the owner id as
    ''' the Owner element's text, not as an Id attribute.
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

        Try
        Sqlconnection1.Open()
        Reader = sqlCmd.ExecuteReader()

        While Reader.Read()

            sqlCmdEntity.CommandText = "dbo.[PropertyGet]"
            sqlCmdEntity.CommandType = CommandType.StoredProcedure
            sqlCmdEntity.Connection = Sqlconnection2
            Sqlconnection2.Open()
            sqlCmdEntity.Parameters.Clear()
            sqlCmdEntity.Parameters.Add(New SqlParameter("@pk_Property", SqlDbType.Int, 4))
            ' PropertyGet takes @pk_Property before @fk_User, the reverse of the vehicle call, so
            ' the parameter indexes used below must follow this order.
            sqlCmdEntity.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))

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
            Dim totalValEle As XmlElement = dom.CreateElement("TotalValue")
            Dim ownerEle As XmlElement = dom.CreateElement("Owner")
            Dim noteEle As XmlElement = dom.CreateElement("Note")
            Dim pptyOnHandEle As XmlElement = dom.CreateElement("IsPropertyOnHand")
            Dim pptyLocEle As XmlElement = dom.CreateElement("PropertyLocation")
            Dim isDamagedEle As XmlElement = dom.CreateElement("IsDamaged")
            Dim specificDamageEle As XmlElement = dom.CreateElement("SpecificDamage")

            ' The property key comes from the list reader, not the detail row, and is also the
            ' ParentId later passed to LoadDigitalMedia.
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

            ' RecoveredBy holds an id, so it becomes the TurnedInBy element's Id attribute rather
            ' than its text.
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


            ' Closed before the next row, as in the vehicle loader, so the next iteration can open
            ' Sqlconnection2 again.
            ReaderEntity.Close()
            Sqlconnection2.Close()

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

            ' Attachments for this property are appended to the caller's element while the list
            ' reader still holds Sqlconnection1.
            LoadDigitalMedia(Reader.Item("pk_property").ToString, 105, xmlDigitalMedia)

        End While

        Reader.Close()
        Sqlconnection1.Close()
        Finally
            If ReaderEntity IsNot Nothing Then ReaderEntity.Close()
            If Reader IsNot Nothing Then Reader.Close()
            Sqlconnection2.Close()
            Sqlconnection1.Close()
        End Try

        Return propertiesEle.OuterXml

    End Function


    ''' <summary>
    ''' Two more shared connections. Sqlconnection3 serves the third nesting level in LoadAnimalXml
    ''' and the entity helper loaders. Sqlconnection4 is reserved for LoadDigitalMedia, so it can
    ''' run while the other connections have open readers.
    ''' </summary>
    Dim Sqlconnection3 As SqlConnection
    Dim Sqlconnection4 As SqlConnection

    ''' <summary>
    ''' Filled from Session('LoggedInUser') by LoadCustomFieldXml and getControls before GetGroupID
    ''' is called on it. If that session entry is missing, the call on Nothing throws
    ''' NullReferenceException.
    ''' </summary>
    Private LoggedInuser As JalteNor.ZENMERELPermissions

    ''' <summary>
    ''' Returns an ExternalAgencyInformations element with one ExternalAgencyInfo child per
    ''' ReportAgencyList row. Each child carries the agency id, three timestamp groups (Contacted,
    ''' Arrived, Cleared) each split into Date and Time elements, the contact name, badge number,
    ''' external case number, note, and a SpecificInformation element. Each entry is marked
    ''' IsUpdatedDB True and IsDeleted False.
    ''' </summary>
    Public Function LoadExternalAgencyXml(ByVal ReportId As String) As String
        Dim Command1 As New SqlCommand
        Dim Reader As SqlDataReader = Nothing


        ' We need to generated the XML
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        Command1.CommandText = "dbo.[ReportAgencyList]"
        Command1.CommandType = CommandType.StoredProcedure
        Command1.Connection = Sqlconnection1

        Command1.Parameters.Clear()

        Command1.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        Command1.Parameters(0).Value = New Guid(ReportId)

        Dim xmlDocument1 As New XmlDocument
        Dim xmlExternalAgencyInformations As XmlElement = xmlDocument1.CreateElement("ExternalAgencyInformations")

        Dim xmlExternalAgencyInfo As XmlElement
        Dim xmlExternalAgency As XmlElement

        Dim xmlContactedDate As XmlElement
        Dim xmlContacted As XmlElement
        Dim xmlContactedTime As XmlElement

        Dim xmlArrivedDate As XmlElement
        Dim xmlArrived As XmlElement
        Dim xmlArrivedTime As XmlElement

        Dim xmlClearedDate As XmlElement
        Dim xmlCleared As XmlElement
        Dim xmlClearedTime As XmlElement

        Dim xmlPersonContacted As XmlElement
        Dim xmlBadgeNumber As XmlElement

        Dim xmlReferencedExternalReportNumber As XmlElement
        Dim xmlNote As XmlElement
        Dim xmlSpecificInformation As XmlElement

        Sqlconnection1.Open()
        Reader = Command1.ExecuteReader

        Do While Reader.Read

            xmlExternalAgencyInfo = xmlDocument1.CreateElement("ExternalAgencyInfo")
            ' SetAttribute receives the raw column object, which late binding converts to text. A
            ' null key simply leaves the attribute out.
            If Not (Reader.Item("pk_ReportAgency") Is System.DBNull.Value) Then xmlExternalAgencyInfo.SetAttribute("Id", Reader.Item("pk_ReportAgency"))
            xmlExternalAgencyInfo.SetAttribute("IsUpdatedDB", "True")
            xmlExternalAgencyInfo.SetAttribute("IsDeleted", "False")

            xmlExternalAgency = xmlDocument1.CreateElement("ExternalAgency")
            If Not (Reader.Item("FK_AGENCY") Is System.DBNull.Value) Then xmlExternalAgency.SetAttribute("Id", Reader.Item("FK_AGENCY"))

            xmlExternalAgencyInfo.AppendChild(xmlExternalAgency)

            xmlContacted = xmlDocument1.CreateElement("Contacted")
            xmlContactedDate = xmlDocument1.CreateElement("Date")
            xmlContactedTime = xmlDocument1.CreateElement("Time")
            If Not (Reader.Item("ContactTime") Is System.DBNull.Value) Then
                ' The timestamp is converted to text, parsed back with Date.Parse, and split.
                ' ToShortDateString gives the culture's short date, and TimeOfDay.ToString gives
                ' hh:mm:ss, so a 2:05 PM value yields '14:05:00'. A null timestamp leaves both
                ' Date and Time empty, but they are still appended.
                xmlContactedDate.InnerText = Date.Parse(Reader.Item("ContactTime")).ToShortDateString
                xmlContactedTime.InnerText = Date.Parse(Reader.Item("ContactTime")).TimeOfDay.ToString
            End If
            xmlContacted.AppendChild(xmlContactedDate)
            xmlContacted.AppendChild(xmlContactedTime)
            xmlExternalAgencyInfo.AppendChild(xmlContacted)

            xmlArrived = xmlDocument1.CreateElement("Arrived")
            xmlArrivedDate = xmlDocument1.CreateElement("Date")
            xmlArrivedTime = xmlDocument1.CreateElement("Time")
            If Not (Reader.Item("ArrivalTime") Is System.DBNull.Value) Then
                xmlArrivedDate.InnerText = Date.Parse(Reader.Item("ArrivalTime")).ToShortDateString
                xmlArrivedTime.InnerText = Date.Parse(Reader.Item("ArrivalTime")).TimeOfDay.ToString
            End If

            xmlArrived.AppendChild(xmlArrivedDate)
            xmlArrived.AppendChild(xmlArrivedTime)
            xmlExternalAgencyInfo.AppendChild(xmlArrived)

            xmlCleared = xmlDocument1.CreateElement("Cleared")
            xmlClearedDate = xmlDocument1.CreateElement("Date")
            xmlClearedTime = xmlDocument1.CreateElement("Time")
            If Not (Reader.Item("ClearedTime") Is System.DBNull.Value) Then
                xmlClearedDate.InnerText = Date.Parse(Reader.Item("ClearedTime")).ToShortDateString
                xmlClearedTime.InnerText = Date.Parse(Reader.Item("ClearedTime")).TimeOfDay.ToString
            End If

            xmlCleared.AppendChild(xmlClearedDate)
            xmlCleared.AppendChild(xmlClearedTime)
            xmlExternalAgencyInfo.AppendChild(xmlCleared)

            xmlPersonContacted = xmlDocument1.CreateElement("PersonContacted")
            If Not (Reader.Item("ContactName") Is System.DBNull.Value) Then xmlPersonContacted.InnerText = Reader.Item("ContactName")
            xmlExternalAgencyInfo.AppendChild(xmlPersonContacted)

            xmlBadgeNumber = xmlDocument1.CreateElement("BadgeNumber")
            If Not (Reader.Item("ContactId") Is System.DBNull.Value) Then xmlBadgeNumber.InnerText = Reader.Item("ContactId")
            xmlExternalAgencyInfo.AppendChild(xmlBadgeNumber)

            xmlReferencedExternalReportNumber = xmlDocument1.CreateElement("ReferencedExternalReportNumber")
            If Not (Reader.Item("CaseNumber") Is System.DBNull.Value) Then xmlReferencedExternalReportNumber.InnerText = Reader.Item("CaseNumber")
            xmlExternalAgencyInfo.AppendChild(xmlReferencedExternalReportNumber)

            xmlNote = xmlDocument1.CreateElement("Note")
            If Not (Reader.Item("Note") Is System.DBNull.Value) Then xmlNote.InnerText = Reader.Item("Note")
            xmlExternalAgencyInfo.AppendChild(xmlNote)

            xmlSpecificInformation = xmlDocument1.CreateElement("SpecificInformation")
            ' Always written empty for every agency row.
            xmlSpecificInformation.InnerText = ""
            xmlExternalAgencyInfo.AppendChild(xmlSpecificInformation)
            xmlExternalAgencyInformations.AppendChild(xmlExternalAgencyInfo)


        Loop
        Reader.Close()
        Sqlconnection1.Close()
        Return xmlExternalAgencyInformations.OuterXml

    End Function

    ''' <summary>
    ''' Reads the multi-result output of ReportCleryInfoGet in a fixed order: the first result set
    ''' is skipped, the second gives the review flag and Clery incident id, the third the bias and
    ''' location flags, the fourth the offenders, and the fifth the crimes. Reordering the
    ''' NextResult calls would read columns from the wrong set. The result is a Clerydata element
    ''' whose Id, when present, is the incident id.
    ''' </summary>
    Public Function LoadCleryDataXml(ByVal ReportId As String) As String


        Dim Command1 As New SqlCommand
        Dim Reader As SqlDataReader = Nothing


        ' We need to generated the XML
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        Command1.CommandText = "dbo.[ReportCleryInfoGet]"
        Command1.CommandType = CommandType.StoredProcedure
        Command1.Connection = Sqlconnection1

        Command1.Parameters.Clear()

        Command1.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        Command1.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        Command1.Parameters(0).Value = Me.Session.Item("userguid")
        Command1.Parameters(1).Value = New Guid(ReportId)

        Dim xmlDocument1 As New XmlDocument
        ' Clerydata
        Dim xmlClery As XmlElement = xmlDocument1.CreateElement("Clerydata")
        Dim xmlNoClery As XmlElement = xmlDocument1.CreateElement("NoClery")
        Dim xmlYesClery As XmlElement = xmlDocument1.CreateElement("YesClery")
        Dim xmlLocationCode As XmlElement = xmlDocument1.CreateElement("LocationData")
        Dim xmlIsStudentHousing As XmlElement = xmlDocument1.CreateElement("IsStudentHousing")
        Dim xml_IsOther As XmlElement = xmlDocument1.CreateElement("Other")

        Dim xmglRace As XmlElement = xmlDocument1.CreateElement("Race")
        Dim xmglGender As XmlElement = xmlDocument1.CreateElement("Gender")
        Dim xmglRelegion As XmlElement = xmlDocument1.CreateElement("Religion")
        Dim xmglSexualorientation As XmlElement = xmlDocument1.CreateElement("SexualOrientation")
        Dim xmglEthinicity As XmlElement = xmlDocument1.CreateElement("Ethinicity")
        Dim xmglDisability As XmlElement = xmlDocument1.CreateElement("Disability")
        Dim xmlCrimesList As XmlElement = xmlDocument1.CreateElement("CrimeList")
        Dim xmlOffenderList As XmlElement = xmlDocument1.CreateElement("OffenderList")
        Dim xmlTotalOffences As XmlElement = xmlDocument1.CreateElement("TotalOffences")
        Dim xmlAlchoholOffence As XmlElement = xmlDocument1.CreateElement("AlcoholOffence")
        Dim xmlAlchoholOffenceArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
        Dim xmlAlchoholOffenceRfered As XmlElement = xmlDocument1.CreateElement("Referred")
        Dim xmlDrugOffence As XmlElement = xmlDocument1.CreateElement("DrugOffence")
        Dim xmlDrugOffenceArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
        Dim xmlDrugOffenceRfered As XmlElement = xmlDocument1.CreateElement("Referred")
        Dim xmlWeaponOffence As XmlElement = xmlDocument1.CreateElement("WeaponOffence")
        Dim xmlWeaponOffenceArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
        Dim xmlWeaponOffenceRfered As XmlElement = xmlDocument1.CreateElement("Referred")
        Dim xmlMarkCleryInformedtion As XmlElement = xmlDocument1.CreateElement("MarkCleryInformation")
        '''' new usercontrol --CleryDisciplineUserControl
        Dim xmlOffender As XmlElement
        ''''
        Dim xnlCrimeData As XmlElement
        Dim x As Integer

        Sqlconnection1.Open()
        Reader = Command1.ExecuteReader

        ' Skips the first result set unread. The Read on the second set is not checked, so that
        ' set must have a row, or the IsCleryReviewed access throws.
        Reader.NextResult()
        Reader.Read()

        ' Flags go through Convert.ToBoolean of the column text and then back to text on
        ' assignment, so a bit 1 reads as 'True' and is written as 'True'. A null column becomes
        ' an empty string, which Convert.ToBoolean rejects with FormatException.
        xmlMarkCleryInformedtion.InnerText = Convert.ToBoolean(Reader("IsCleryReviewed").ToString)

        ' Chooses between NoClery and YesClery. A null or empty id, or -1, marks NoClery True; any
        ' other id, for example 12, marks YesClery True. The Id attribute is set in the non-empty
        ' branch, so -1 is still written as Id '-1' while a null id writes no Id. Or evaluates
        ' both sides, which is harmless because DBNull.ToString returns an empty string.
        If Reader("fk_CleryIncident") Is System.DBNull.Value Or Reader("fk_CleryIncident").ToString = "" Then
            xmlNoClery.InnerText = "True"
            xmlYesClery.InnerText = "False"
        Else
            If CInt(Reader.Item("fk_CleryIncident")) = -1 Then ' a user manually click Clery Reportable
                xmlNoClery.InnerText = "True"
                xmlYesClery.InnerText = "False"
            Else
                xmlNoClery.InnerText = "False"
                xmlYesClery.InnerText = "True"
            End If
            xmlClery.SetAttribute("Id", Reader("fk_CleryIncident"))
        End If
        Reader.NextResult()

        ' The third result set may be empty. In that case the bias flags, LocationData,
        ' IsStudentHousing and Other stay empty but are still appended below.
        If Reader.Read Then
            xmglRace.InnerText = Convert.ToBoolean(Reader("IsRaceRelated").ToString)
            xmglSexualorientation.InnerText = Convert.ToBoolean(Reader("IsSexualOrientRelated").ToString)
            xmglGender.InnerText = Convert.ToBoolean(Reader("IsGenderRelated").ToString)
            xmglEthinicity.InnerText = Convert.ToBoolean(Reader("IsEthnicityRelated").ToString)
            xmglRelegion.InnerText = Convert.ToBoolean(Reader("IsReligionRelated").ToString)
            xmglDisability.InnerText = Convert.ToBoolean(Reader("IsDisabilityRelated").ToString)

            xmlLocationCode.SetAttribute("Id", Reader("LocationCode"))

            xmlIsStudentHousing.InnerText = Convert.ToBoolean(Reader("IsStudentHousing").ToString)

            xml_IsOther.InnerText = Convert.ToBoolean(Reader("IsOther").ToString)
        End If
        Reader.NextResult()
        ' x numbers the offenders in the order the fourth result set returns them, giving the
        ' names 'Person 1', 'Person 2', and so on. Each Person element carries the offender key as
        ' its Id.
        x = 1

        Do While Reader.Read

            'Offender list
            xmlOffender = xmlDocument1.CreateElement("Person")

            ' The offender key object is handed to SetAttribute directly and converted to text by
            ' late binding. The six arrest and referral flags below use the same Convert.ToBoolean
            ' round trip as the review flag.
            xmlOffender.SetAttribute("Id", Reader("pk_CleryIncidentOffender"))
            xmlOffender.SetAttribute("IsUpdatedDB", "True")
            xmlOffender.SetAttribute("IsDeleted", "False")

            Dim xmlOffenderName As XmlElement = xmlDocument1.CreateElement("Name")
            xmlOffenderName.InnerText = "Person " + x.ToString
            xmlOffender.AppendChild(xmlOffenderName)

            Dim xmlOffenderAlcohol As XmlElement = xmlDocument1.CreateElement("Alcohol")
            Dim xmlOffenderAlcohlArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
            Dim xmlOffenderAlcohlRefered As XmlElement = xmlDocument1.CreateElement("Referred")
            xmlOffenderAlcohlArrested.InnerText = Convert.ToBoolean(Reader("IsAlchArrest").ToString)
            xmlOffenderAlcohlRefered.InnerText = Convert.ToBoolean(Reader("IsAlchRefer").ToString)

            xmlOffenderAlcohol.AppendChild(xmlOffenderAlcohlArrested)
            xmlOffenderAlcohol.AppendChild(xmlOffenderAlcohlRefered)
            xmlOffender.AppendChild(xmlOffenderAlcohol)

            Dim xmlOffenderDrug As XmlElement = xmlDocument1.CreateElement("Drug")
            Dim xmlOffenderDrugArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
            Dim xmlOffenderDrugRefered As XmlElement = xmlDocument1.CreateElement("Referred")
            xmlOffenderDrugArrested.InnerText = Convert.ToBoolean(Reader("IsDrugArrest").ToString)
            xmlOffenderDrugRefered.InnerText = Convert.ToBoolean(Reader("IsDrugRefer").ToString)

            xmlOffenderDrug.AppendChild(xmlOffenderDrugArrested)
            xmlOffenderDrug.AppendChild(xmlOffenderDrugRefered)
            xmlOffender.AppendChild(xmlOffenderDrug)

            Dim xmlOffenderWeapon As XmlElement = xmlDocument1.CreateElement("Weapon")
            Dim xmlOffenderWeaponArrested As XmlElement = xmlDocument1.CreateElement("Arrested")
            Dim xmlOffenderWeaponRefered As XmlElement = xmlDocument1.CreateElement("Referred")
            xmlOffenderWeaponArrested.InnerText = Convert.ToBoolean(Reader("IsWeaponArrest").ToString)
            xmlOffenderWeaponRefered.InnerText = Convert.ToBoolean(Reader("IsWeaponRefer").ToString)

            xmlOffenderWeapon.AppendChild(xmlOffenderWeaponArrested)
            xmlOffenderWeapon.AppendChild(xmlOffenderWeaponRefered)
            xmlOffender.AppendChild(xmlOffenderWeapon)

            xmlOffenderList.AppendChild(xmlOffender)
            x = x + 1
        Loop

        Dim xmlCrimeCode As XmlElement
        Dim xmlCrimeDesc As XmlElement

        ' Each crime row writes CrimeCodeDesc as the CrimeCode element's text and CrimeCode as its
        ' Id, with CrimeDesc in its own element.
        Reader.NextResult()
        Do While Reader.Read
            xnlCrimeData = xmlDocument1.CreateElement("Crime")

            xnlCrimeData.SetAttribute("Id", Reader("pk_CleryIncidentCrime"))
            xnlCrimeData.SetAttribute("IsUpdatedDB", "True")
            xnlCrimeData.SetAttribute("IsDeleted", "False")


            xmlCrimeCode = xmlDocument1.CreateElement("CrimeCode")
            xmlCrimeDesc = xmlDocument1.CreateElement("CrimeDesc")

            xmlCrimeCode.InnerText = Reader("CrimeCodeDesc")
            xmlCrimeCode.SetAttribute("Id", Reader("CrimeCode"))
            xmlCrimeDesc.InnerText = Reader("CrimeDesc")

            xnlCrimeData.AppendChild(xmlCrimeCode)
            xnlCrimeData.AppendChild(xmlCrimeDesc)

            xmlCrimesList.AppendChild(xnlCrimeData)
        Loop
        ' The reader and connection are closed before assembly. Everything after this point only
        ' arranges elements that are already filled.
        Reader.Close()
        Sqlconnection1.Close()


        ' This append order fixes the output layout: the Clery choice, location and bias flags,
        ' then the crime and offender lists, then TotalOffences with its AlcoholOffence,
        ' DrugOffence and WeaponOffence groups, and last MarkCleryInformation.
        xmlClery.AppendChild(xmlNoClery)
        xmlClery.AppendChild(xmlYesClery)
        xmlClery.AppendChild(xmlLocationCode)
        xmlClery.AppendChild(xmlIsStudentHousing)
        xmlClery.AppendChild(xml_IsOther)
        xmlClery.AppendChild(xmglRace)
        xmlClery.AppendChild(xmglGender)
        xmlClery.AppendChild(xmglRelegion)
        xmlClery.AppendChild(xmglSexualorientation)
        xmlClery.AppendChild(xmglEthinicity)
        xmlClery.AppendChild(xmglDisability)
        xmlClery.AppendChild(xmlCrimesList)
        xmlClery.AppendChild(xmlOffenderList)

        '''alcohol offence
        xmlAlchoholOffence.AppendChild(xmlAlchoholOffenceArrested)
        xmlAlchoholOffence.AppendChild(xmlAlchoholOffenceRfered)
        xmlTotalOffences.AppendChild(xmlAlchoholOffence)


        '''drug offence
        xmlDrugOffence.AppendChild(xmlDrugOffenceArrested)
        xmlDrugOffence.AppendChild(xmlDrugOffenceRfered)
        xmlTotalOffences.AppendChild(xmlDrugOffence)

        '''weapon offence
        xmlWeaponOffence.AppendChild(xmlWeaponOffenceArrested)
        xmlWeaponOffence.AppendChild(xmlWeaponOffenceRfered)
        xmlTotalOffences.AppendChild(xmlWeaponOffence)

        ''Total offences
        xmlClery.AppendChild(xmlTotalOffences)
        '' Cleryinfo information
        xmlClery.AppendChild(xmlMarkCleryInformedtion)

        Return xmlClery.OuterXml
    End Function

    ''Animal Info
    Public Function LoadAnimalXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String

        ' Builds an Animals element with one Animal per ReportAnimalList row, using three nested
        ' readers. The list is on Sqlconnection1, AnimalGetByEntityId details are on
        ' Sqlconnection2, and the animal's cautions are on Sqlconnection3 while the detail reader
        ' is still open. Attachments are added under item type 121 for every listed animal.
        Dim Command1 As New SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim Command2 As New SqlCommand
        Dim Reader1 As SqlDataReader = Nothing
        Dim Command3 As New SqlCommand
        Dim Reader2 As SqlDataReader = Nothing

        ' We need to generated the XML
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        Sqlconnection2.ConnectionString = Me.Application("SQLConnectionString")
        Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        Command1.CommandText = "dbo.[ReportAnimalList]"
        Command1.CommandType = CommandType.StoredProcedure
        Command1.Connection = Sqlconnection1

        Command1.Parameters.Clear()

        Command1.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        Command1.Parameters(0).Value = New Guid(ReportId)

        Dim xmlDocument1 As New XmlDocument
        Dim xmlAnimals As XmlElement = xmlDocument1.CreateElement("Animals")

        Dim xmlAnimal As XmlElement
        Dim xmlAnimalName As XmlElement
        Dim xmlAnimalType As XmlElement
        Dim xmlAnimalBreed As XmlElement
        Dim xmlHairLength As XmlElement
        Dim xmlAnimalHairColor As XmlElement
        Dim xmlSex As XmlElement
        Dim xmlAltered As XmlElement
        Dim xmlTattoo As XmlElement
        Dim xmlHasChipProvider As XmlElement
        Dim xmlHasOffense As XmlElement
        Dim xmlChipProviderName As XmlElement
        Dim xmlChipNumber As XmlElement
        Dim xmlOwner As XmlElement
        Dim xmlTreatment As XmlElement

        'Ticket Offense
        Dim xmlTicketOffense As XmlElement
        Dim xmlTicketNumber As XmlElement
        Dim xmlTicketDateTime As XmlElement
        Dim xmlTicketDate As XmlElement
        Dim xmlTicketTime As XmlElement
        Dim xmlCaution As XmlElement

        Sqlconnection1.Open()
        Reader = Command1.ExecuteReader

        Do While Reader.Read

            Command2.CommandText = "dbo.[AnimalGetByEntityId]"
            Command2.CommandType = CommandType.StoredProcedure
            Command2.Connection = Sqlconnection2

            ' Opened per animal and closed again at the end of the loop body, so the next Open
            ' does not find it already open.
            Sqlconnection2.Open()
            Command2.Parameters.Clear()
            Command2.Parameters.Add(New SqlParameter("@AnimalId", SqlDbType.Int, 4))
            Command2.Parameters(0).Value = Reader.Item("pk_Animal")
            Reader1 = Command2.ExecuteReader
            xmlAnimal = xmlDocument1.CreateElement("Animal")

            xmlAnimalName = xmlDocument1.CreateElement("Name")
            xmlTattoo = xmlDocument1.CreateElement("Tag")
            xmlAnimalType = xmlDocument1.CreateElement("AnimalType")
            xmlAnimalBreed = xmlDocument1.CreateElement("AnimalBreed")
            xmlHairLength = xmlDocument1.CreateElement("HairLength")
            xmlAnimalHairColor = xmlDocument1.CreateElement("AnimalHairColor")
            xmlSex = xmlDocument1.CreateElement("Sex")
            xmlAltered = xmlDocument1.CreateElement("Altered")
            xmlTreatment = xmlDocument1.CreateElement("Tattoo")
            xmlHasChipProvider = xmlDocument1.CreateElement("HasChipProvider")
            xmlChipProviderName = xmlDocument1.CreateElement("ChipProviderName")
            xmlChipNumber = xmlDocument1.CreateElement("ChipNumber")
            xmlOwner = xmlDocument1.CreateElement("Owner")
            '' newly added xmlHasOffense
            xmlHasOffense = xmlDocument1.CreateElement("HasOffense")
            xmlTicketOffense = xmlDocument1.CreateElement("TicketOffense")
            xmlTicketNumber = xmlDocument1.CreateElement("TicketNumber")
            xmlTicketDateTime = xmlDocument1.CreateElement("TicketDateTime")
            xmlTicketDate = xmlDocument1.CreateElement("Date")
            xmlTicketTime = xmlDocument1.CreateElement("Time")

            xmlCaution = xmlDocument1.CreateElement("Cautions")

            ' When the detail call returns no row, the Animal element is still appended with empty
            ' children and no Id, and no cautions are loaded for it.
            If Reader1.Read() Then
                ' Id is taken from the list row's pk_Animal, the same value later passed as the
                ' attachment parent. ImageId starts empty.
                xmlAnimal.SetAttribute("Id", Reader.Item("pk_Animal").ToString())
                xmlAnimal.SetAttribute("IsNewAnimal", "False")
                xmlAnimal.SetAttribute("IsDeleted", "False")
                xmlAnimal.SetAttribute("ImageId", "")

                ' Lookup columns for type, breed, hair colour, hair length, sex, altered, chip
                ' provider flag and offence flag go into Id attributes. Name, tag, tattoo, chip
                ' details, owner and ticket fields become element text.
                If Not (Reader1.Item("fk_AnimalType") Is System.DBNull.Value) Then xmlAnimalType.SetAttribute("Id", Reader1.Item("fk_AnimalType"))
                If Not (Reader1.Item("fk_AnimalBreed") Is System.DBNull.Value) Then xmlAnimalBreed.SetAttribute("Id", Reader1.Item("fk_AnimalBreed"))
                If Not (Reader1.Item("fk_AnimalHairColor") Is System.DBNull.Value) Then xmlAnimalHairColor.SetAttribute("Id", Reader1.Item("fk_AnimalHairColor"))
                If Not (Reader1.Item("fk_HairLength") Is System.DBNull.Value) Then xmlHairLength.SetAttribute("Id", Reader1.Item("fk_HairLength"))
                If Not (Reader1.Item("fk_Sex") Is System.DBNull.Value) Then xmlSex.SetAttribute("Id", Reader1.Item("fk_Sex"))
                If Not (Reader1.Item("Altered") Is System.DBNull.Value) Then xmlAltered.SetAttribute("Id", Reader1.Item("Altered"))
                If Not (Reader1.Item("Name") Is System.DBNull.Value) Then xmlAnimalName.InnerText = Reader1.Item("Name")
                If Not (Reader1.Item("Tag") Is System.DBNull.Value) Then xmlTattoo.InnerText = Reader1.Item("Tag")
                ' The Tag column fills the Tag element held in xmlTattoo, and the Tattoo column
                ' fills the Tattoo element held in xmlTreatment.
                If Not (Reader1.Item("Tattoo") Is System.DBNull.Value) Then xmlTreatment.InnerText = Reader1.Item("Tattoo")
                If Not (Reader1.Item("HasChipProvidor") Is System.DBNull.Value) Then xmlHasChipProvider.SetAttribute("Id", Reader1.Item("HasChipProvidor"))
                If Not (Reader1.Item("ChipNumber") Is System.DBNull.Value) Then xmlChipNumber.InnerText = Reader1.Item("ChipNumber")
                If Not (Reader1.Item("ChipProvidorName") Is System.DBNull.Value) Then xmlChipProviderName.InnerText = Reader1.Item("ChipProvidorName")
                If Not (Reader1.Item("Owner") Is System.DBNull.Value) Then xmlOwner.InnerText = Reader1.Item("Owner")
                If Not (Reader1.Item("Offence") Is System.DBNull.Value) Then xmlHasOffense.SetAttribute("Id", Reader1.Item("Offence"))

                If Not (Reader1.Item("TicketOffense") Is System.DBNull.Value) Then xmlTicketOffense.InnerText = Reader1.Item("TicketOffense")
                If Not (Reader1.Item("TicketNumber") Is System.DBNull.Value) Then xmlTicketNumber.InnerText = Reader1.Item("TicketNumber")
                ' Ticket date and time are split the same way as the external agency timestamps,
                ' into short-date text and hh:mm:ss text.
                If Not (Reader1.Item("TicketDateTime") Is System.DBNull.Value) Then
                    xmlTicketDate.InnerText = Date.Parse(Reader1.Item("TicketDateTime")).ToShortDateString
                    xmlTicketTime.InnerText = Date.Parse(Reader1.Item("TicketDateTime")).TimeOfDay.ToString
                End If
                ' To get the Animal Caution
                Command3.CommandText = "dbo.[AnimalCautionGet]"
                ' Cautions need a third connection because Reader1 still holds Sqlconnection2 open
                ' at this point.
                Command3.Connection = Sqlconnection3
                Command3.CommandType = CommandType.StoredProcedure

                Command3.Parameters.Clear()

                Command3.Parameters.Add(New SqlParameter("@AnimalId", SqlDbType.Int, 4))
                Command3.Parameters(0).Value = Reader.Item("pk_Animal")
                Dim xmlNAnimalcaution As XmlElement

                Sqlconnection3.Open()
                Reader2 = Command3.ExecuteReader()
                Do While Reader2.Read
                    ' Each caution row becomes a Caution element with its id and IsUpdatedDB True.
                    ' The Note column is converted without a null check, so it must be non-null.
                    xmlNAnimalcaution = xmlDocument1.CreateElement("Caution")
                    xmlNAnimalcaution.SetAttribute("Id", Reader2.Item("AnimalUseCautionId"))
                    xmlNAnimalcaution.SetAttribute("IsUpdatedDB", "True")
                    xmlNAnimalcaution.SetAttribute("IsDeleted", "False")
                    xmlNAnimalcaution.InnerText = Reader2.Item("Note")
                    xmlCaution.AppendChild(xmlNAnimalcaution)
                Loop
                Reader2.Close()
                Sqlconnection3.Close()
            End If
            'Modified the order. Added HasChipProviedor and ChipProvidorName, Added the Tattoo fields and Renamed Tattoo field to Treatment 
            Reader1.Close()
            Sqlconnection2.Close()
            xmlAnimal.AppendChild(xmlAnimalName)
            xmlAnimal.AppendChild(xmlTattoo)
            xmlAnimal.AppendChild(xmlAnimalType)
            xmlAnimal.AppendChild(xmlAnimalBreed)
            xmlAnimal.AppendChild(xmlHairLength)
            xmlAnimal.AppendChild(xmlAnimalHairColor)
            xmlAnimal.AppendChild(xmlSex)
            xmlAnimal.AppendChild(xmlAltered)
            xmlAnimal.AppendChild(xmlTreatment)
            xmlAnimal.AppendChild(xmlHasChipProvider)
            xmlAnimal.AppendChild(xmlChipProviderName)
            xmlAnimal.AppendChild(xmlChipNumber)
            xmlAnimal.AppendChild(xmlOwner)
            xmlAnimal.AppendChild(xmlHasOffense)
            xmlAnimal.AppendChild(xmlTicketOffense)
            xmlAnimal.AppendChild(xmlTicketNumber)
            ' TicketDate and TicketTime are nested under TicketDateTime before it is added to the
            ' Animal, giving the same Date and Time pair shape used by the agency timestamps.
            xmlTicketDateTime.AppendChild(xmlTicketDate)
            xmlTicketDateTime.AppendChild(xmlTicketTime)
            xmlAnimal.AppendChild(xmlTicketDateTime)
            xmlAnimal.AppendChild(xmlCaution)

            xmlAnimals.AppendChild(xmlAnimal)

            ' Called for each listed animal, with or without a detail row, while the list reader
            ' on Sqlconnection1 is still open.
            LoadDigitalMedia(Reader.Item("pk_Animal").ToString, 121, xmlDigitalMedia)
        Loop
        Reader.Close()
        Sqlconnection1.Close()

        Return xmlAnimals.OuterXml
    End Function
    ''' <summary>
    ''' Appends one Files element per call to xmlDigitalMedia, tagged with ParentId and ItemType,
    ''' holding one File child per DigitalMediaGet row. Each File carries id, extension, item type,
    ''' title and description as attributes, and the file contents as base64 text. A parent with no
    ''' media still gets an empty Files element. Elements are created in LoadXmlDocument, so an
    ''' element from another document makes AppendChild throw ArgumentException.
    ''' </summary>
    Public Sub LoadDigitalMedia(ByVal ParentId As String, ByVal ItemType As Integer, ByVal xmlDigitalMedia As System.Xml.XmlElement)
        Dim cmd As New SqlCommand

        Sqlconnection4.ConnectionString = Me.Application("SQLConnectionString")

        Dim Reader As SqlDataReader

        cmd.CommandText = "dbo.[DigitalMediaGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Sqlconnection4

        cmd.Parameters.Clear()

        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@parentID", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@fk_ItemType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@GetLastItem", SqlDbType.Bit, 1))

        cmd.Parameters(0).Value = Me.Session.Item("userguid")
        cmd.Parameters(1).Value = ParentId
        cmd.Parameters(2).Value = ItemType
        cmd.Parameters(3).Value = 0
        Try
            Sqlconnection4.Open()
            Reader = cmd.ExecuteReader()

            Dim xmlListofFiles As XmlElement = Me.LoadXmlDocument.CreateElement("Files")
            xmlListofFiles.SetAttribute("ParentId", ParentId)
            xmlListofFiles.SetAttribute("ItemType", ItemType)
            While (Reader.Read)

                Dim xmlFile As XmlElement = Me.LoadXmlDocument.CreateElement("File")
                xmlFile.SetAttribute("Id", Reader.Item("pk_DigitalMedia").ToString)
                ' FileName is written empty. The stored file is located by id and extension
                ' instead, as built below.
                xmlFile.SetAttribute("FileName", "")
                xmlFile.SetAttribute("Extension", Reader.Item("Extension").ToString)
                xmlFile.SetAttribute("ItemType", ItemType)
                xmlFile.SetAttribute("Title", Reader.Item("Title"))
                xmlFile.SetAttribute("IsDeleted", "False")
                xmlFile.SetAttribute("IsNew", "False")
                xmlFile.SetAttribute("Description", Reader.Item("Detail"))

                ' The stored file name is the media key plus its extension, so key 57 with
                ' extension jpg gives '57.jpg'. The group comes from the GroupId attribute of the
                ' caller's element. GetAttribute returns an empty string when that attribute is
                ' absent, which GetBase64FromFile maps to group -1.
                Dim strBase64 As String = GetBase64FromFile(Reader.Item("pk_DigitalMedia").ToString() + "." + Reader.Item("Extension").ToString, xmlDigitalMedia.GetAttribute("GroupId"))
                xmlFile.InnerText = strBase64

                xmlListofFiles.AppendChild(xmlFile)
            End While

            xmlDigitalMedia.AppendChild(xmlListofFiles)

            Reader.Close()

        Finally
            ' Reader stays Nothing if Open or ExecuteReader throws, hence the Nothing test before
            ' closing it. The connection is closed only when it is still open.
            If (Not Reader Is Nothing) Then
                If Not Reader.IsClosed Then
                    Reader.Close()
                End If
            End If
            If Sqlconnection4.State = ConnectionState.Open Then ' An exception occurred.
                Sqlconnection4.Close() ' Release the connection.
            End If

        End Try
        Return

    End Sub
    ''' <summary>
    ''' Returns a CustomFields element with one Field per CustomFieldValuesGet row for the report's
    ''' group. The group id comes from the logged-in user's GetGroupID for the report Guid. Each
    ''' Field gets its Id, a Value built with ToString (so a null value gives an empty string), a
    ''' Type mapped from FieldType, and an empty ClientID.
    ''' </summary>
    Public Function LoadCustomFieldXml(ByVal strReportId As String) As String
        Dim cmd As New SqlCommand
        Sqlconnection1.ConnectionString = Me.Application("SQLConnectionString")
        Dim Reader As SqlDataReader
        Dim groupid As Integer
        ' A malformed strReportId throws FormatException here, before any connection opens. The
        ' Guid is then boxed into an Object, which is passed both to GetGroupID and as the
        ' @ReportId value.
        Dim yid = New Guid(strReportId)
        Dim x As Object = yid
        LoggedInuser = Me.Session("LoggedInUser")
        groupid = LoggedInuser.GetGroupID(x)
        With cmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[dbo].[CustomFieldValuesGet]"
            .Parameters.Add("@GroupId", SqlDbType.Int, 4)
            .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)
            .Parameters(0).Value = groupid
            .Parameters(1).Value = x
        End With
        Dim xmlDoc As New XmlDocument
        Dim xmlFields As XmlElement = xmlDoc.CreateElement("CustomFields")
        Dim xmlField As XmlElement
        Dim strType As String
        Try

            Sqlconnection1.Open()
            Reader = cmd.ExecuteReader

            Do While Reader.Read
                xmlField = xmlDoc.CreateElement("Field")
                xmlField.SetAttribute("Id", Reader.Item("pk_CustomField").ToString)
                xmlField.SetAttribute("Value", Reader.Item("value").ToString)

                ' A FieldType other than these three gets no type.
                Select Case Reader.Item("FieldType").ToString
                    ' FieldType is matched as exact upper-case text, so 'DROPDOWN' maps to
                    ' ZENMERELDropDown while 'DropDown' falls to the Else case.
                    Case "TEXTBOX" : strType = "ZENMERELTextBox"
                    Case "DROPDOWN" : strType = "ZENMERELDropDown"
                    Case "CHECKBOX" : strType = "ZENMERELCheckbox"
                    Case Else : strType = Nothing
                End Select

                xmlField.SetAttribute("Type", strType)
                xmlField.SetAttribute("ClientID", "")
                xmlFields.AppendChild(xmlField)
            Loop

            ' Returning from inside the Try still runs the Finally, so the reader and connection
            ' are closed after OuterXml has been computed.
            Return xmlFields.OuterXml
        Finally

            If Not (Reader Is Nothing) Then
                Reader.Close()
            End If

            If Sqlconnection1.State = ConnectionState.Open Then ' One additional step, just in case.
                ' An exception occurred. Release the connection.
                Sqlconnection1.Close()
            End If

        End Try
    End Function


#Region "Module variables"


#End Region

#Region "XML Related Procedures"

    ''' <summary>
    ''' Fills xmlInjuryInfo from at most one row of dr, which the caller supplies positioned before
    ''' that row. Yes/no columns become tri-state Id attributes: null gives '-1', true '1' and false
    ''' '0', so a bit 1 in IsWearingGlasses yields Id '1'. When dr has no row, every element except
    ''' InjuryStatus is appended empty.
    ''' </summary>
    Private Sub LoadInjuryInfoXml(ByVal dr As SqlDataReader, ByVal xmlInjuryInfo As XmlElement, ByVal xmlDoc As XmlDocument, ByVal injuryStatus As String)
        Dim xmlInjureryType As XmlElement = xmlDoc.CreateElement("InjuryType")
        Dim xmlInjureryStatus As XmlElement = xmlDoc.CreateElement("InjuryStatus")
        Dim xmlDescription As XmlElement = xmlDoc.CreateElement("Description")
        Dim xmlGlasses As XmlElement = xmlDoc.CreateElement("WearingGlasses")
        Dim xmlContacts As XmlElement = xmlDoc.CreateElement("WearingContacts")
        Dim xmlPackages As XmlElement = xmlDoc.CreateElement("CarryingPackages")
        Dim xmlNumPackages As XmlElement = xmlDoc.CreateElement("NoOfPackages")
        Dim xmlShoeType As XmlElement = xmlDoc.CreateElement("ShoeType")
        Dim xmlHeelType As XmlElement = xmlDoc.CreateElement("HeelType")
        Dim xmlHeelHeight As XmlElement = xmlDoc.CreateElement("HeelHeight")
        Dim xmlSpouseName As XmlElement = xmlDoc.CreateElement("NameOfSpouseOrCompanion")
        Dim xmlPhysicalDevice As XmlElement = xmlDoc.CreateElement("PhysicalDevice")
        Dim xmlFamilyNotified As XmlElement = xmlDoc.CreateElement("WasFamilyFriendNotified")
        Dim xmlMedicalOffered As XmlElement = xmlDoc.CreateElement("WasTreatmentOffered")
        Dim xmlMedicalRefused As XmlElement = xmlDoc.CreateElement("Refused")
        Dim xmlPhysicianReferred As XmlElement = xmlDoc.CreateElement("PhysicianReferred")
        Dim xmlNoReferral As XmlElement = xmlDoc.CreateElement("ReferredReason")
        Dim xmlHospital As XmlElement = xmlDoc.CreateElement("TakenToHospital")
        Dim xmlWhatHospital As XmlElement = xmlDoc.CreateElement("WhatHospital")
        Dim xmlTransport As XmlElement = xmlDoc.CreateElement("TransportingAgency")
        Dim xmlUnitNumber As XmlElement = xmlDoc.CreateElement("UnitNo")
        Dim xmlTranportTime As XmlElement = xmlDoc.CreateElement("TimeOfTransport")
        Dim xmlCheckList As XmlElement = xmlDoc.CreateElement("CheckThoseThatApply")
        Dim xmlSlurredSpeech As XmlElement = xmlDoc.CreateElement("SlurredSpeech")
        Dim xmlOdor As XmlElement = xmlDoc.CreateElement("OdorOfAlcohol")
        Dim xmlGait As XmlElement = xmlDoc.CreateElement("StaggeredGait")
        Dim xmlEyes As XmlElement = xmlDoc.CreateElement("BloodShotEyes")

        ' The status comes from the caller and is set whether or not a row exists.
        xmlInjureryStatus.SetAttribute("Id", injuryStatus)

        If dr.Read Then

            If dr.Item("IsWearingGlasses") Is DBNull.Value Then
                xmlGlasses.SetAttribute("Id", "-1")
            Else
                xmlGlasses.SetAttribute("Id", IIf(CBool(dr.Item("IsWearingGlasses")), 1, 0))
            End If

            If dr.Item("IsCarryingPackages") Is DBNull.Value Then
                xmlPackages.SetAttribute("Id", "-1")
            Else
                xmlPackages.SetAttribute("Id", IIf(CBool(dr.Item("IsCarryingPackages")), 1, 0))
            End If

            If dr.Item("IsWearingContacts") Is DBNull.Value Then
                xmlContacts.SetAttribute("Id", "-1")
            Else
                xmlContacts.SetAttribute("Id", IIf(CBool(dr.Item("IsWearingContacts")), 1, 0))
            End If
            ' ShoeType, HeelType, fk_InjuryType, NoReferralReason, HeelHeight, fk_Hospital,
            ' fk_TransportingAgency and the three text columns at the end are converted without a
            ' DBNull check. They must be non-null, or the conversion throws InvalidCastException.
            xmlShoeType.InnerText = dr.Item("ShoeType")
            xmlHeelType.InnerText = dr.Item("HeelType")
            xmlInjureryType.SetAttribute("Id", dr.Item("fk_InjuryType"))
            ' NumberOfPackages is written only when present, through Convert.ToString, so a null
            ' leaves NoOfPackages empty.
            If dr.Item("NumberOfPackages") IsNot DBNull.Value Then xmlNumPackages.InnerText = Convert.ToString(dr.Item("NumberOfPackages"))
            If dr.Item("WasFamilyFriendNotified") Is DBNull.Value Then
                xmlFamilyNotified.SetAttribute("Id", "-1")
            Else
                xmlFamilyNotified.SetAttribute("Id", IIf(CBool(dr.Item("WasFamilyFriendNotified")), 1, 0))
            End If


            ' The four checklist flags fall back to False when null. IIf yields either False or
            ' the column value, and assigning that to InnerText writes 'False' or 'True'.
            xmlSlurredSpeech.InnerText = IIf(dr.Item("HasSlurredSpeech") Is DBNull.Value, False, dr.Item("HasSlurredSpeech"))
            xmlGait.InnerText = IIf(dr.Item("HasStaggeredGait") Is DBNull.Value, False, dr.Item("HasStaggeredGait"))
            xmlOdor.InnerText = IIf(dr.Item("HasOdorOfAlcohol") Is DBNull.Value, False, dr.Item("HasOdorOfAlcohol"))
            xmlEyes.InnerText = IIf(dr.Item("HasBloodshotEyes") Is DBNull.Value, False, dr.Item("HasBloodshotEyes"))


            If dr.Item("fk_PhysicalDevice") Is DBNull.Value Then
                xmlPhysicalDevice.SetAttribute("Id", "-1")
            Else
                xmlPhysicalDevice.SetAttribute("Id", dr.Item("fk_PhysicalDevice"))
            End If
            If dr.Item("WasMedicalOffered") Is DBNull.Value Then
                xmlMedicalOffered.SetAttribute("Id", "-1")
            Else
                xmlMedicalOffered.SetAttribute("Id", IIf(CBool(dr.Item("WasMedicalOffered")), 1, 0))
            End If

            If dr.Item("WasMedicalRefused") Is DBNull.Value Then
                xmlMedicalRefused.SetAttribute("Id", "-1")
            Else
                xmlMedicalRefused.SetAttribute("Id", IIf(CBool(dr.Item("WasMedicalRefused")), 1, 0))
            End If

            If dr.Item("WasPhysicianReferred") Is DBNull.Value Then
                xmlPhysicianReferred.SetAttribute("Id", "-1")
            Else
                xmlPhysicianReferred.SetAttribute("Id", IIf(CBool(dr.Item("WasPhysicianReferred")), 1, 0))
            End If

            xmlNoReferral.InnerText = dr.Item("NoReferralReason")
            xmlHeelHeight.InnerText = dr.Item("HeelHeight")
            If dr.Item("WasTakenToHospital") Is DBNull.Value Then
                xmlHospital.SetAttribute("Id", "-1")
            Else
                xmlHospital.SetAttribute("Id", IIf(CBool(dr.Item("WasTakenToHospital")), 1, 0))
            End If
            xmlWhatHospital.SetAttribute("Id", dr.Item("fk_Hospital"))
            ' Only the time of day of TransportTime is kept; its date part is dropped.
            If dr.Item("TransportTime") IsNot DBNull.Value Then xmlTranportTime.InnerText = Date.Parse(dr.Item("TransportTime")).TimeOfDay.ToString

            xmlTransport.SetAttribute("Id", dr.Item("fk_TransportingAgency"))

            xmlUnitNumber.InnerText = dr.Item("TransportingUnitNumber")
            xmlSpouseName.InnerText = dr.Item("SpouseOrCompanionName")
            xmlDescription.InnerText = dr.Item("InjuryDescription")
        End If


        ' This append order defines the layout: the injury elements first, then the
        ' CheckThoseThatApply group holding the four flags as the last child.
        xmlInjuryInfo.AppendChild(xmlInjureryType)
        xmlInjuryInfo.AppendChild(xmlInjureryStatus)
        xmlInjuryInfo.AppendChild(xmlDescription)
        xmlInjuryInfo.AppendChild(xmlGlasses)
        xmlInjuryInfo.AppendChild(xmlContacts)
        xmlInjuryInfo.AppendChild(xmlPackages)
        xmlInjuryInfo.AppendChild(xmlNumPackages)
        xmlInjuryInfo.AppendChild(xmlShoeType)
        xmlInjuryInfo.AppendChild(xmlHeelType)
        xmlInjuryInfo.AppendChild(xmlHeelHeight)
        xmlInjuryInfo.AppendChild(xmlSpouseName)
        xmlInjuryInfo.AppendChild(xmlPhysicalDevice)
        xmlInjuryInfo.AppendChild(xmlFamilyNotified)
        xmlInjuryInfo.AppendChild(xmlMedicalOffered)
        xmlInjuryInfo.AppendChild(xmlMedicalRefused)
        xmlInjuryInfo.AppendChild(xmlPhysicianReferred)
        xmlInjuryInfo.AppendChild(xmlNoReferral)
        xmlInjuryInfo.AppendChild(xmlHospital)
        xmlInjuryInfo.AppendChild(xmlWhatHospital)
        xmlInjuryInfo.AppendChild(xmlTransport)
        xmlInjuryInfo.AppendChild(xmlUnitNumber)
        xmlInjuryInfo.AppendChild(xmlTranportTime)

        xmlCheckList.AppendChild(xmlSlurredSpeech)
        xmlCheckList.AppendChild(xmlOdor)
        xmlCheckList.AppendChild(xmlGait)
        xmlCheckList.AppendChild(xmlEyes)
        xmlInjuryInfo.AppendChild(xmlCheckList)
    End Sub
    ''' <summary>
    ''' Appends to xmlArrested, in order: an ArrestInfo group, OffenderForceUsed holding the
    ''' caller's offender-force id, an OfficerForceUsed list, and the caller's force comment. Arrest
    ''' details come from at most one row of dr, using the same null-to-'-1', true-to-'1',
    ''' false-to-'0' mapping as the injury loader.
    ''' </summary>
    Private Sub LoadArrestInfoXml(ByVal dr As SqlDataReader, ByVal xmlArrested As XmlElement, ByVal xmlDoc As XmlDocument, ByVal OffenderForce As String, ByVal ForceComments As String, ByVal entityid As String)
        Dim xmlArrestInfo As XmlElement = xmlDoc.CreateElement("ArrestInfo")
        Dim xmlSubjectArrested As XmlElement = xmlDoc.CreateElement("WasSubjectArrested")
        Dim xmlDateOfArrest As XmlElement = xmlDoc.CreateElement("DateOfArrest")
        Dim xmlDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim xmlDidSubjectResist As XmlElement = xmlDoc.CreateElement("SubjectResist")
        Dim xmlAnyHandcufsUsed As XmlElement = xmlDoc.CreateElement("HandcuffsUsed")
        Dim xmlReasonForArrest As XmlElement = xmlDoc.CreateElement("ReasonForArrest")



        Dim xmlOffenderForceUsed As XmlElement = xmlDoc.CreateElement("OffenderForceUsed")
        Dim xmlforceUsedByOffender As XmlElement = xmlDoc.CreateElement("ForceUsedByOffender")

        Dim xmlOfficerForceUsed As XmlElement = xmlDoc.CreateElement("OfficerForceUsed")
        Dim xmlforceComment As XmlElement = xmlDoc.CreateElement("ForceComment")
        xmlforceUsedByOffender.SetAttribute("Id", OffenderForce)
        xmlforceComment.InnerText = ForceComments

        If dr.Read Then
            If dr.Item("ArrestResisted") Is DBNull.Value Then
                xmlDidSubjectResist.SetAttribute("Id", "-1")
            Else
                xmlDidSubjectResist.SetAttribute("Id", IIf(CBool(dr.Item("ArrestResisted")), 1, 0))
            End If

            If dr.Item("ArrestHandcuffsUsed") Is DBNull.Value Then
                xmlAnyHandcufsUsed.SetAttribute("Id", "-1")
            Else
                xmlAnyHandcufsUsed.SetAttribute("Id", IIf(CBool(dr.Item("ArrestHandcuffsUsed")), 1, 0))
            End If

            If dr.Item("Arrested") Is DBNull.Value Then
                ' Passes the integer -1, which SetAttribute receives as the text '-1', matching
                ' the string used in the other branches.
                xmlSubjectArrested.SetAttribute("Id", -1)
            Else
                xmlSubjectArrested.SetAttribute("Id", IIf(CBool(dr.Item("Arrested")), 1, 0))
            End If

            If dr.Item("ArrestTime") IsNot DBNull.Value Then
                xmlDate.InnerText = Date.Parse(dr.Item("ArrestTime")).ToShortDateString
                xmlTime.InnerText = Date.Parse(dr.Item("ArrestTime")).TimeOfDay.ToString
            End If

            ' ToString turns a null reason into an empty string instead of throwing.
            xmlReasonForArrest.InnerText = dr.Item("ArrestReason").ToString()

        End If
        ' Runs whether or not dr had a row. It queries on Sqlconnection3, so dr must come from a
        ' different connection; opening Sqlconnection3 while it is already open would throw
        ' InvalidOperationException.
        LoadOfficerForceXml(xmlOfficerForceUsed, xmlDoc, entityid)
        xmlArrestInfo.AppendChild(xmlSubjectArrested)
        xmlDateOfArrest.AppendChild(xmlDate)
        xmlDateOfArrest.AppendChild(xmlTime)
        xmlArrestInfo.AppendChild(xmlDateOfArrest)
        xmlArrestInfo.AppendChild(xmlDidSubjectResist)
        xmlArrestInfo.AppendChild(xmlAnyHandcufsUsed)
        xmlArrestInfo.AppendChild(xmlReasonForArrest)
        xmlArrested.AppendChild(xmlArrestInfo)
        xmlOffenderForceUsed.AppendChild(xmlforceUsedByOffender)
        xmlArrested.AppendChild(xmlOffenderForceUsed)
        xmlArrested.AppendChild(xmlOfficerForceUsed)
        xmlArrested.AppendChild(xmlforceComment)
    End Sub
    ''' <summary>
    ''' Fills the trespass group from at most one row of dr; with no row, all seven elements are
    ''' appended empty. Quickdate is appended without any value being assigned to it.
    ''' </summary>
    Private Sub LoadTrespassInfoXml(ByVal dr As SqlDataReader, ByVal xmlTressPasserInfo As XmlElement, ByVal xmlDoc As XmlDocument)
        Dim xmlExpirationDate As XmlElement = xmlDoc.CreateElement("ExpireDate")
        Dim xmlQuickDate As XmlElement = xmlDoc.CreateElement("Quickdate")
        Dim xmlBarredFrom As XmlElement = xmlDoc.CreateElement("BarredFrom")
        Dim xmlPoliceRefNo As XmlElement = xmlDoc.CreateElement("PoliceReferencedNo")
        Dim xmlPrimaryPoliceOfficer As XmlElement = xmlDoc.CreateElement("PrimaryPoliceOfficer")
        Dim xmlReasonForBarring As XmlElement = xmlDoc.CreateElement("ReasonForBarring")

        Dim xmlTrespassConditions As XmlElement = xmlDoc.CreateElement("AdditionalComments")

        If dr.Read Then
            xmlTrespassConditions.InnerText = dr.Item("TrespassConditions").ToString()
            If dr.Item("BarredFrom") IsNot DBNull.Value Then xmlBarredFrom.InnerText = dr.Item("BarredFrom")
            If dr.Item("PoliceRefNum") IsNot DBNull.Value Then xmlPoliceRefNo.InnerText = dr.Item("PoliceRefNum")
            If dr.Item("PoliceOfficer") IsNot DBNull.Value Then xmlPrimaryPoliceOfficer.InnerText = dr.Item("PoliceOfficer")
            If dr.Item("Reason") IsNot DBNull.Value Then xmlReasonForBarring.SetAttribute("Id", dr.Item("Reason"))

            ' And evaluates both tests even for DBNull, which is harmless because DBNull.ToString
            ' gives an empty string. Only a non-empty value reaches Date.Parse, and only its short
            ' date is kept.
            If Not (dr.Item("ExpirationDate") Is DBNull.Value) And Not (dr.Item("ExpirationDate").ToString = "") Then
                xmlExpirationDate.InnerText = Date.Parse(dr.Item("ExpirationDate")).ToShortDateString
            End If
        End If

        xmlTressPasserInfo.AppendChild(xmlExpirationDate)
        xmlTressPasserInfo.AppendChild(xmlQuickDate)
        xmlTressPasserInfo.AppendChild(xmlBarredFrom)
        xmlTressPasserInfo.AppendChild(xmlPoliceRefNo)
        xmlTressPasserInfo.AppendChild(xmlPrimaryPoliceOfficer)
        xmlTressPasserInfo.AppendChild(xmlReasonForBarring)
        xmlTressPasserInfo.AppendChild(xmlTrespassConditions)
    End Sub
    ''' <summary>
    ''' Fills the restraining-order group from at most one row of dr. Conditions, order number,
    ''' court and victim id are read without a DBNull check, so they must be non-null.
    ''' HasRestrainingOrder uses the null-to-'-1', true-to-'1', false-to-'0' mapping.
    ''' </summary>
    Private Sub LoadRestrainInfoXml(ByVal dr As SqlDataReader, ByVal xmlRestrainingInfo As XmlElement, ByVal xmlDoc As XmlDocument)
        Dim xmlrestrainingOrderIssued As XmlElement = xmlDoc.CreateElement("RestrainingOrderIssued")
        Dim xmlIssuedCourt As XmlElement = xmlDoc.CreateElement("IssuingCourt")
        Dim xmlRestrainingOrderNo As XmlElement = xmlDoc.CreateElement("RestrainingOrderNo")
        Dim xmlrestrainExpireDate As XmlElement = xmlDoc.CreateElement("DateRestrainingExpire")
        Dim xmlconditions As XmlElement = xmlDoc.CreateElement("ConditionsOfRestainingOrder")
        Dim xmlVictim As XmlElement = xmlDoc.CreateElement("Victim")
        If dr.Read Then

            xmlconditions.InnerText = dr.Item("RestrainingConditions")
            xmlRestrainingOrderNo.InnerText = dr.Item("OrderNumber")
            xmlIssuedCourt.InnerText = dr.Item("IssuingCourt")
            xmlVictim.SetAttribute("Id", dr.Item("fk_Victim"))
            If Not (dr.Item("HasRestrainingOrder") Is DBNull.Value) Then
                xmlrestrainingOrderIssued.SetAttribute("Id", IIf(CBool(dr.Item("HasRestrainingOrder")), 1, 0))
            Else
                xmlrestrainingOrderIssued.SetAttribute("Id", "-1")
            End If

            If Not (dr.Item("ExpirationDate") Is DBNull.Value) And Not (dr.Item("ExpirationDate").ToString = "") Then
                xmlrestrainExpireDate.InnerText = Date.Parse(dr.Item("ExpirationDate")).ToShortDateString
            End If

        End If

        xmlRestrainingInfo.AppendChild(xmlrestrainingOrderIssued)
        xmlRestrainingInfo.AppendChild(xmlIssuedCourt)
        xmlRestrainingInfo.AppendChild(xmlRestrainingOrderNo)
        xmlRestrainingInfo.AppendChild(xmlrestrainExpireDate)
        xmlRestrainingInfo.AppendChild(xmlconditions)
        xmlRestrainingInfo.AppendChild(xmlVictim)


    End Sub
    ''' <summary>
    ''' Appends one Phone element per EntityPhoneList row for the entity, each with number,
    ''' extension, and a Type element carrying both the type name and its id. entityid is parsed
    ''' before the Try, so a non-numeric value throws FormatException without Sqlconnection3 being
    ''' opened.
    ''' </summary>
    Private Sub LoadPhoneDataXml(ByVal xmlPhones As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim SqlCmd As New SqlCommand
        Dim dr As SqlDataReader
        SqlCmd.CommandText = "dbo.[EntityPhoneList]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        Me.Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        SqlCmd.Connection = Me.Sqlconnection3
        SqlCmd.Parameters.Clear()
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters(0).Value = Me.Session("userguid")
        SqlCmd.Parameters(1).Value = Integer.Parse(entityid)
        Try
            Me.Sqlconnection3.Open()
            dr = SqlCmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read

                    Dim xmlPhone As XmlElement = xmlDoc.CreateElement("Phone")
                    Dim xmlNumber As XmlElement = xmlDoc.CreateElement("Number")
                    Dim xmlExt As XmlElement = xmlDoc.CreateElement("Extension")
                    Dim xmlPhoneType As XmlElement = xmlDoc.CreateElement("Type")
                    xmlPhone.SetAttribute("Id", dr("pk_EntityPhone").ToString)
                    xmlPhone.SetAttribute("IsUpdatedDB", "True")
                    xmlPhone.SetAttribute("IsDeleted", "False")
                    xmlNumber.InnerText = dr("PhoneNumber").ToString
                    xmlExt.InnerText = dr("Extension").ToString
                    xmlPhoneType.InnerText = dr("PhoneType")
                    xmlPhoneType.SetAttribute("Id", dr("fk_PhoneType"))
                    xmlPhone.AppendChild(xmlNumber)
                    xmlPhone.AppendChild(xmlExt)
                    xmlPhone.AppendChild(xmlPhoneType)
                    xmlPhones.AppendChild(xmlPhone)
                End While
            End If
            dr.Close()
        Finally
            ' dr is still Nothing when Open or ExecuteReader fails, so it is tested before
            ' closing. Sqlconnection3 is closed in every case, so the next entity helper can set
            ' its ConnectionString and open it again.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            Me.Sqlconnection3.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Appends one Address element per GetEntityAddress row for the entity. Children are appended
    ''' with Caution placed before AddressType.
    ''' </summary>
    Private Sub LoadAddressDataXml(ByVal xmlAddresses As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim SqlCmd As New Data.SqlClient.SqlCommand
        Dim dr As Data.SqlClient.SqlDataReader
        SqlCmd.CommandText = "dbo.[GetEntityAddress]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        Me.Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        SqlCmd.Connection = Me.Sqlconnection3
        SqlCmd.Parameters.Clear()
        SqlCmd.Parameters.Add(New Data.SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters(0).Value = Integer.Parse(entityid)
        Try
            Me.Sqlconnection3.Open()
            dr = SqlCmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read

                    Dim xmlAddress As XmlElement = xmlDoc.CreateElement("Address")
                    Dim xmlStreetNumber As XmlElement = xmlDoc.CreateElement("StreetNumber")
                    Dim xmlStreetName As XmlElement = xmlDoc.CreateElement("StreetName")
                    Dim xmlStreetType As XmlElement = xmlDoc.CreateElement("StreetType")
                    Dim xmlDirection As XmlElement = xmlDoc.CreateElement("Direction")
                    Dim xmlApartment As XmlElement = xmlDoc.CreateElement("Apartment")
                    Dim xmlCity As XmlElement = xmlDoc.CreateElement("City")
                    Dim xmlState As XmlElement = xmlDoc.CreateElement("State")
                    Dim xmlZip As XmlElement = xmlDoc.CreateElement("Zip")
                    Dim xmlAddressType As XmlElement = xmlDoc.CreateElement("AddressType")
                    Dim xmlCaution As XmlElement = xmlDoc.CreateElement("Caution")

                    xmlAddress.SetAttribute("Id", dr("fk_Entity").ToString)
                    xmlAddress.SetAttribute("IsUpdatedDB", "True")
                    xmlAddress.SetAttribute("IsDeleted", "False")
                    If Not (dr("StreetNumber") Is DBNull.Value) Then xmlStreetNumber.InnerText = dr("StreetNumber").ToString
                    If Not (dr("StreetName") Is DBNull.Value) Then xmlStreetName.InnerText = dr("StreetName").ToString
                    If Not (dr("fk_StreetType") Is DBNull.Value) Then
                        ' StreetType holds the display name and fk_StreetType the key. Direction
                        ' and AddressType follow the same pattern: name and Id are both written
                        ' only when the key is present, so a name without a key is dropped.
                        xmlStreetType.InnerText = dr("StreetType")
                        xmlStreetType.SetAttribute("Id", dr("fk_StreetType"))
                    End If
                    If Not (dr("fk_Direction") Is DBNull.Value) Then
                        xmlDirection.SetAttribute("Id", dr("fk_Direction"))
                        xmlDirection.InnerText = dr("Direction").ToString
                    End If
                    If Not (dr("Apartment") Is DBNull.Value) Then xmlApartment.InnerText = dr("Apartment").ToString
                    If Not (dr("City") Is DBNull.Value) Then xmlCity.InnerText = dr("City")
                    If Not (dr("State") Is DBNull.Value) Then xmlState.InnerText = dr("State").ToString
                    If Not (dr("Zip") Is DBNull.Value) Then xmlZip.InnerText = dr("Zip")
                    If Not (dr("Caution") Is DBNull.Value) Then xmlCaution.InnerText = dr("Caution").ToString

                    If Not (dr("fk_AddressType") Is DBNull.Value) Then
                        xmlAddressType.InnerText = dr("AddressType").ToString
                        xmlAddressType.SetAttribute("Id", dr("fk_AddressType"))
                    End If
                    xmlAddress.AppendChild(xmlStreetNumber)
                    xmlAddress.AppendChild(xmlStreetName)
                    xmlAddress.AppendChild(xmlStreetType)
                    xmlAddress.AppendChild(xmlDirection)
                    xmlAddress.AppendChild(xmlApartment)
                    xmlAddress.AppendChild(xmlCity)
                    xmlAddress.AppendChild(xmlState)
                    xmlAddress.AppendChild(xmlZip)
                    xmlAddress.AppendChild(xmlCaution)
                    xmlAddress.AppendChild(xmlAddressType)
                    xmlAddresses.AppendChild(xmlAddress)
                End While
            End If
            dr.Close()
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            Me.Sqlconnection3.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one Force element per EntityOfficerForceList row to the OfficerForceUsed element
    ''' built by LoadArrestInfoXml. Each Force has its key as Id and the Fullstring column as text.
    ''' These entries are marked IsUpdatedDB False, unlike phones and addresses.
    ''' </summary>
    Private Sub LoadOfficerForceXml(ByVal xmlOfficerForceUsed As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim SqlCmd As New Data.SqlClient.SqlCommand
        Dim dr As Data.SqlClient.SqlDataReader

        SqlCmd.CommandText = "dbo.[EntityOfficerForceList]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        Me.Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        SqlCmd.Connection = Me.Sqlconnection3
        SqlCmd.Parameters.Clear()
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters(0).Value = Me.Session("userguid")
        SqlCmd.Parameters(1).Value = Integer.Parse(entityid)
        Try
            Me.Sqlconnection3.Open()
            dr = SqlCmd.ExecuteReader

            If dr.HasRows Then
                While dr.Read
                    Dim xmlOfficerForce As XmlElement = xmlDoc.CreateElement("Force")
                    xmlOfficerForce.SetAttribute("Id", dr("pk_EntityOffenderForceUsedByOfficer"))
                    xmlOfficerForce.SetAttribute("IsUpdatedDB", "False")
                    xmlOfficerForce.SetAttribute("IsDeleted", "False")
                    xmlOfficerForce.InnerText = dr("Fullstring")
                    xmlOfficerForceUsed.AppendChild(xmlOfficerForce)
                End While
            End If

        Finally
            dr.Close()
            Me.Sqlconnection3.Close()
        End Try
    End Sub
#End Region


#Region "Member Variables"
    ''' <summary>
    ''' Filled by getControls according to the IsServerControl column. Server entries are changed
    ''' through FindControl in CustomizeFields, and client entries are hidden by the script from
    ''' getInvisibleScript. CustomizeFields replaces both lists at the start of each call.
    ''' </summary>
    Private CleintControlList As ArrayList
    Private ServerControlList As ArrayList
    ''' <summary>
    ''' CustomizeFields looks up most customised controls inside this placeholder; the side-button
    ''' types are searched for on the master page itself.
    ''' </summary>
    Protected WithEvents ContentPlaceHolder1 As Global.System.Web.UI.WebControls.ContentPlaceHolder
#End Region

#Region "Public Methods"

    'This private methods loads NickNames For The Entity in the xml doc
    Private Sub LoadAliasDataXml(ByVal xmlNickNames As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)

        'This Part Of The Code Fills The Nick Names Table With The values They Are Save In The Data Base
        Dim sqlcmd As New SqlCommand
        ' Appends one NickName per EntityOtherNamesList row, with its type name and id and the
        ' name text, marked IsUpdatedDB False. Like the other entity helpers, it runs on
        ' Sqlconnection3 and sends @isMaster False.
        Dim SqlReader As SqlDataReader

        sqlcmd.CommandText = "dbo.[EntityOtherNamesList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                While SqlReader.Read
                    Dim xmlNickNamesType, xmlNickNamesName As XmlElement
                    Dim xmlNickNameElement As XmlElement = xmlDoc.CreateElement("NickName")
                    xmlNickNameElement.SetAttribute("Id", SqlReader("pk_EntityOtherNames"))
                    xmlNickNameElement.SetAttribute("IsUpdatedDB", "False")
                    xmlNickNameElement.SetAttribute("IsDeleted", "False")

                    xmlNickNamesType = xmlDoc.CreateElement("NameType")
                    xmlNickNamesName = xmlDoc.CreateElement("Name")

                    xmlNickNamesType.InnerText = SqlReader("OtherNameType")
                    xmlNickNamesType.SetAttribute("Id", SqlReader("fk_OtherNameType"))

                    xmlNickNamesName.InnerText = SqlReader("Name")

                    xmlNickNameElement.AppendChild(xmlNickNamesType)
                    xmlNickNameElement.AppendChild(xmlNickNamesName)
                    xmlNickNames.AppendChild(xmlNickNameElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads Cautions For The Entity in the xml doc
    Private Sub LoadCautionDataXml(ByVal xmlCautions As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)

        'This Part Of The Code Fills The Cautioms Table With The values They Are Save In The Data Base
        Dim sqlcmd As New SqlCommand
        ' Appends one Caution per EntityCautionList row, with a CautionType carrying both name and
        ' id and a Note, marked IsUpdatedDB True.
        Dim SqlReader As SqlDataReader

        sqlcmd.CommandText = "dbo.[EntityCautionList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlCautionType, xmlCautionNote As XmlElement
                    Dim xmlCautionElement As XmlElement = xmlDoc.CreateElement("Caution")

                    xmlCautionElement.SetAttribute("Id", SqlReader("pk_EntityUseCaution"))
                    xmlCautionElement.SetAttribute("IsUpdatedDB", "True")
                    xmlCautionElement.SetAttribute("IsDeleted", "False")

                    xmlCautionType = xmlDoc.CreateElement("CautionType")
                    xmlCautionNote = xmlDoc.CreateElement("Note")


                    xmlCautionType.InnerText = SqlReader("CautionType")
                    xmlCautionType.SetAttribute("Id", SqlReader("fk_CautionType"))

                    xmlCautionNote.InnerText = SqlReader("Note")

                    xmlCautionElement.AppendChild(xmlCautionType)
                    xmlCautionElement.AppendChild(xmlCautionNote)
                    xmlCautions.AppendChild(xmlCautionElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads associates for the Entity in the xml doc
    Private Sub LoadAssociatesDataXml(ByVal xmlKnownAssociates As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)

        'This Part Of The Code Fills The Associates Table With The values They Are Save In The Data Base

        Dim sqlcmd As New SqlCommand
        ' Appends one Associate per EntityKnownAssociateList row. RelationToContact holds the
        ' associate type name and id, and AssociateName holds the associate text.
        Dim SqlReader As SqlDataReader

        sqlcmd.CommandText = "dbo.[EntityKnownAssociateList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlAssociateTypeElement, xmlAssociateSubjectElement As XmlElement
                    Dim xmlKnownAssociateElement As XmlElement = xmlDoc.CreateElement("Associate")
                    xmlKnownAssociateElement.SetAttribute("Id", SqlReader("pk_EntityKnownAssociate"))
                    xmlKnownAssociateElement.SetAttribute("IsUpdatedDB", "True")
                    xmlKnownAssociateElement.SetAttribute("IsDeleted", "False")

                    xmlAssociateTypeElement = xmlDoc.CreateElement("RelationToContact")
                    xmlAssociateSubjectElement = xmlDoc.CreateElement("AssociateName")

                    xmlAssociateTypeElement.InnerText = SqlReader("KnownAssociateType")
                    xmlAssociateTypeElement.SetAttribute("Id", SqlReader("fk_KnownAssociateType"))
                    xmlAssociateSubjectElement.InnerText = SqlReader("Associate")

                    xmlKnownAssociateElement.AppendChild(xmlAssociateTypeElement)
                    xmlKnownAssociateElement.AppendChild(xmlAssociateSubjectElement)
                    xmlKnownAssociates.AppendChild(xmlKnownAssociateElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads Features for the Entity in the xml doc
    Private Sub LoadFeaturesDataXml(ByVal xmlDistinguishingFeatures As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)

        'This Part Of Code Fill The Disingushing Features Table With The Values They Are Saved In The Data Base
        Dim sqlcmd As New SqlCommand
        ' Appends one Feature per EntityDistinguishingFeaturesList row, with a FeatureType holding
        ' name and id and a Description.
        Dim SqlReader As SqlDataReader

        sqlcmd.CommandText = "dbo.[EntityDistinguishingFeaturesList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False
        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlFeatureTypeElement, xmlFeatureDescriptionElement As XmlElement
                    Dim xmlFeatureElement As XmlElement = xmlDoc.CreateElement("Feature")
                    xmlFeatureElement.SetAttribute("Id", SqlReader("pk_EntityDistinguishingFeatures"))
                    xmlFeatureElement.SetAttribute("IsUpdatedDB", "True")
                    xmlFeatureElement.SetAttribute("IsDeleted", "False")

                    xmlFeatureTypeElement = xmlDoc.CreateElement("FeatureType")
                    xmlFeatureDescriptionElement = xmlDoc.CreateElement("Description")

                    xmlFeatureTypeElement.InnerText = SqlReader("DistinguishingFeature")
                    xmlFeatureTypeElement.SetAttribute("Id", SqlReader("fk_DistinguishingFeature"))
                    xmlFeatureDescriptionElement.InnerText = SqlReader("Description")

                    xmlFeatureElement.AppendChild(xmlFeatureTypeElement)
                    xmlFeatureElement.AppendChild(xmlFeatureDescriptionElement)
                    xmlDistinguishingFeatures.AppendChild(xmlFeatureElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads other IDS For The Entity in the xml doc
    Private Sub LoadOtherIDSDataXml(ByVal xmlOtherIdNumbers As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)

        'FillOtherID Numbers Table
        Dim sqlcmd As New SqlCommand
        ' Appends one IdNumber per EntityOtherIDList row, with IdType (name and id) and Number,
        ' marked IsUpdatedDB False. Unlike the helpers that precede it, it sends no @isMaster
        ' parameter.
        Dim SqlReader As SqlDataReader

        sqlcmd.CommandText = "dbo.[EntityOtherIDList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader
            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlIDNumberTypeElement, xmlNumberElement As XmlElement
                    Dim xmlIdNumberElement As XmlElement = xmlDoc.CreateElement("IdNumber")
                    xmlIdNumberElement.SetAttribute("Id", SqlReader("pk_EntityOtherID"))
                    xmlIdNumberElement.SetAttribute("IsUpdatedDB", "False")
                    xmlIdNumberElement.SetAttribute("IsDeleted", "False")
                    xmlIDNumberTypeElement = xmlDoc.CreateElement("IdType")
                    xmlNumberElement = xmlDoc.CreateElement("Number")
                    xmlIDNumberTypeElement.InnerText = SqlReader("IDNumberType")
                    xmlIDNumberTypeElement.SetAttribute("Id", SqlReader("fk_IDNumberType"))
                    xmlNumberElement.InnerText = SqlReader("Number")
                    xmlIdNumberElement.AppendChild(xmlIDNumberTypeElement)
                    xmlIdNumberElement.AppendChild(xmlNumberElement)
                    xmlOtherIdNumbers.AppendChild(xmlIdNumberElement)
                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Applies the group's field settings from GetControlsList to the page. Composite-part types 36
    ''' to 48 find the composite through ControlLabelId and set text on one of its parts. Other
    ''' types are found by ControlId, hidden when marked invisible, relabelled, and given their
    ''' IsRequired setting. Client entries are then hidden through a startup script. For example,
    ''' type '12' with CustomLabel 'Agree' and no label id sets that CheckBox's Text to 'Agree'.
    ''' </summary>
    Private Sub CustomizeFields()

        'Initialize Both Server And Client Control ArrayLists
        CleintControlList = New ArrayList()
        ServerControlList = New ArrayList()

        'Get Page Controls List
        getControls()

        'Declare required Lists
        Dim objectList As ArrayList = ServerControlList
        Dim fieldItem As Field
        Dim foundControl As Control
        Dim nonTelerikControls As New ArrayList
        ' The range is stored as strings because Field.ControlType is a string, so Contains
        ' matches '36' through '48' by their text.
        For nonTelerikControlType As Int32 = 36 To 48
            nonTelerikControls.Add(nonTelerikControlType.ToString())
        Next

        'Control Customization for Server Side Controls 

        If (ServerControlList IsNot Nothing) Then
            For Each fieldItem In objectList


                If Not nonTelerikControls.Contains(fieldItem.ControlType) Then
                    ' Most controls are looked up in ContentPlaceHolder1. For the side-button
                    ' types 50 to 56, that lookup is replaced by one on the master page, and an
                    ' invisible side button with a label id also has its label hidden.
                    foundControl = ContentPlaceHolder1.FindControl(fieldItem.ControlId)
                    ' The empty-string test runs first with AndAlso because the comparisons with
                    ' 50 to 56 convert the string to a number, which an empty string would fail.
                    If (Not fieldItem.ControlType = "" AndAlso (fieldItem.ControlType = 50 Or fieldItem.ControlType = 51 Or fieldItem.ControlType = 52 Or fieldItem.ControlType = 53 Or fieldItem.ControlType = 54 Or fieldItem.ControlType = 55 Or fieldItem.ControlType = 56)) Then
                        foundControl = Me.FindControl(fieldItem.ControlId)
                        If (fieldItem.IsVisible = False And Not fieldItem.ControlLabelId = "") Then
                            CType(Me.FindControl(fieldItem.ControlLabelId), Label).Visible = fieldItem.IsVisible
                        End If
                    End If

                    If Not foundControl Is Nothing Then
                        'Make Field Visible = False
                        If (fieldItem.IsVisible = False) Then
                            ' This step only hides controls: a field marked visible leaves the
                            ' control's current Visible state untouched.
                            foundControl.Visible = fieldItem.IsVisible
                        End If

                        'Change Custom Control Label 
                        If Not fieldItem.CustomLabel Is Nothing And Not (fieldItem.CustomLabel = String.Empty) Then
                            If (Not fieldItem.ControlLabelId Is Nothing And Not fieldItem.ControlLabelId = String.Empty) Then
                                If (fieldItem.ControlType = 50 Or fieldItem.ControlType = 51 Or fieldItem.ControlType = 52 Or fieldItem.ControlType = 53 Or fieldItem.ControlType = 54 Or fieldItem.ControlType = 55 Or fieldItem.ControlType = 56) Then
                                    CType(Me.FindControl(fieldItem.ControlLabelId), Label).Text = fieldItem.CustomLabel
                                Else
                                    CType(ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId), Label).Text = fieldItem.CustomLabel

                                End If
                            Else
                                Select Case fieldItem.ControlType

                                    Case 4
                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELCheckbox).Text = fieldItem.CustomLabel

                                    Case 12

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), CheckBox).Text = fieldItem.CustomLabel

                                    Case 13

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), RadioButton).Text = fieldItem.CustomLabel

                                    Case 14

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), Label).Text = fieldItem.CustomLabel

                                    Case 15

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), Button).Text = fieldItem.CustomLabel

                                    Case 16

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), LinkButton).Text = fieldItem.CustomLabel

                                    Case 34

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), HyperLink).Text = fieldItem.CustomLabel

                                    Case 21

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), HtmlInputButton).Value = fieldItem.CustomLabel

                                    Case 60

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), Panel).GroupingText = fieldItem.CustomLabel

                                End Select
                            End If
                        End If

                        ' Pushes IsRequired onto the custom input controls; types 1, 2, 5 and 22
                        ' also switch on client-side validation. For type 30, a ControlId
                        ' containing 'attViolation' is made not required whatever the stored
                        ' setting says.
                        Select Case fieldItem.ControlType
                            Case 1
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTextBox).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTextBox).ValidateClientSide = True
                            Case 2
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDropDown).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDropDown).ValidateClientSide = True


                            Case 3
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDropDownTree).IsRequired = fieldItem.IsRequired

                            Case 5
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDatePicker).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDatePicker).ValidateClientSide = True

                            Case 6
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTimePicker).IsRequired = fieldItem.IsRequired

                            Case 7
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDateTimePicker).IsRequired = fieldItem.IsRequired

                            Case 8
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTree).IsRequired = fieldItem.IsRequired

                            Case 22
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELNewTimePicker).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELNewTimePicker).ValidateClientSide = True

                            Case 23
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELQuickDateRange).IsRequired = fieldItem.IsRequired

                            Case 26
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTreeIncident).IsRequired = fieldItem.IsRequired

                            Case 30
                                If fieldItem.ControlId.IndexOf("attViolation") = -1 Then
                                    CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), AutoTypeTextbox).IsRequired = fieldItem.IsRequired
                                Else
                                    CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), AutoTypeTextbox).IsRequired = False
                                End If
                            Case 32
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELQuickDate).IsRequired = fieldItem.IsRequired

                            Case 33
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), AutoTypeTextBoxLocation).IsRequired = fieldItem.IsRequired
                            Case 59
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTree).IsRequired = fieldItem.IsRequired
                        End Select

                    End If
                Else
                    ' Here ControlLabelId names the composite control itself, and only the text of
                    ' its inner button or label changes. Type 44 can also hide both the fine
                    ' amount label and its field.
                    Select Case fieldItem.ControlType
                        Case "36"
                            ' The FindControl result is converted to the typed variable on
                            ' assignment, so a control of another type there makes the assignment
                            ' throw InvalidCastException.
                            Dim locationButtonControl As AutoTypeTextBoxLocation = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            locationButtonControl.Button.Text = fieldItem.CustomLabel
                        Case "37"
                            Dim incidentTypesButtonControl As AutoTypeTextBoxIncidentTypes = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentTypesButtonControl.Button.Text = fieldItem.CustomLabel
                        Case "38"
                            Dim locationLabelControl As AutoTypeTextBoxLocation = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            locationLabelControl.Label.Text = fieldItem.CustomLabel

                        Case "39"
                            Dim incidentTypesLabelControl As AutoTypeTextBoxIncidentTypes = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentTypesLabelControl.Label.Text = fieldItem.CustomLabel

                        Case "40"
                            Dim forceControl As Force = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            forceControl.button.Text = fieldItem.CustomLabel
                        Case "41"
                            Dim agencyControl As Agency = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            agencyControl.button.Text = fieldItem.CustomLabel
                        Case "42"
                            Dim autoTypeButtonControl As AutoTypeTextbox = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            autoTypeButtonControl.button.Text = fieldItem.CustomLabel

                        Case "43"
                            Dim autoTypeLabelControl As AutoTypeTextbox = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            autoTypeLabelControl.Label.Text = fieldItem.CustomLabel

                        Case "44"

                            Dim fineAmountControl As AutoTypeTextbox = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            fineAmountControl.FineAmountLabel.Text = fieldItem.CustomLabel
                            If (fieldItem.IsVisible = False) Then
                                fineAmountControl.FineAmountLabel.Visible = fieldItem.IsVisible
                                fineAmountControl.FineAmountField.Visible = fieldItem.IsVisible
                            End If

                        Case "45"
                            Dim treeControl As ZENMERELTreeOffline = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            treeControl.QuickCodeLabel.Text = fieldItem.CustomLabel
                        Case "46"
                            Dim incidentQuickCodeControl As ZENMERELTreeIncidentOffline = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentQuickCodeControl.QuickCodeLabel.Text = fieldItem.CustomLabel
                        Case "47"
                            Dim incidentLabelControl As ZENMERELTreeIncidentOffline = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentLabelControl.IncidentLabel.Text = fieldItem.CustomLabel
                    End Select
                End If
            Next
        End If

        ' Hides the client-side controls. getInvisibleScript returns Nothing when the client list
        ' is Nothing, and VB treats Nothing as equal to an empty string, so no script is
        ' registered in that case.
        Dim InvisibleScript As String = Me.getInvisibleScript()

        If Not InvisibleScript = "" And Not InvisibleScript = String.Empty Then

            'RegisterStartupScript
            Me.Page.ClientScript.RegisterStartupScript(GetType(String), "StartUpInvisible", InvisibleScript)
        End If
    End Sub

#End Region

#Region "Private Functions"

    Private Function getPageName() As String

        If PageUrl <> "" Then
            getPageName = PageUrl
        Else
            getPageName = Request.AppRelativeCurrentExecutionFilePath.ToString.Substring(1)
        End If
    End Function

    ''' <summary>
    ''' Builds one script block that hides each client control by id when it exists in the page. For
    ''' ids txtA and txtB it emits two getElementById lookups, each followed by display='none'
    ''' behind a null check. With no list, strScript is never assigned and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function getInvisibleScript() As String
        'Get Invisible control Script

        Dim ControlList As ArrayList = CleintControlList
        Dim fieldItem As Field
        Dim strScript As String
        If ControlList IsNot Nothing Then
            strScript = "<script  language='javascript' type='text/javascript'> " & " var obj;"
            For Each fieldItem In ControlList
                strScript = strScript & "obj=document.getElementById('" & fieldItem.ControlId & "');" & "if(obj!=null) obj.style.display='none' ;"
            Next

            strScript = strScript & "</script>"
        End If

        Return strScript
    End Function

#End Region



#Region "Navigation Events"
    ''' <summary>
    ''' Parameterless handler types. The two events declared at the top of the class use
    ''' NavigateSaveEventHandler and SideButtonDeleteClickEventHandler.
    ''' </summary>
    Public Delegate Sub NavigateSaveEventHandler()
    Public Delegate Sub ReportFinishEventHandler()
    Public Delegate Sub ReportCloseEventHandler()
    Public Delegate Sub ReportSaveEventHandler()
    Public Delegate Sub ReportDeleteEventHandler()
    Public Delegate Sub ReportMarkCompleteEventHandler()

    Public Delegate Sub SideButtonSaveClickEventHandler()
    Public Delegate Sub SideButtonCancelTicketEventHandler()
    Public Delegate Sub SideButtonDeleteClickEventHandler()
    Public Delegate Sub SideButtonReleasePropertyEventHandler()
    Public Delegate Sub SideButtonMarkPaidEventHandler()
    Public Delegate Sub SideButtonMarkUnpaidEventHandler()

#End Region

#Region "Enum"
    ''' <summary>
    ''' Numeric codes that appear, as strings, in Field.ControlType and drive the branches in
    ''' CustomizeFields. Values 36 to 47 name parts of composite controls, 50 to 56 side buttons
    ''' found on the master page, and the rest ordinary or custom inputs. The members are not in
    ''' numeric order and have gaps, so they are matched by value.
    ''' </summary>
    Public Enum ControlType
        CESITextBox = 1
        CESIDropDown = 2
        CESIDropDownTree = 3
        CESICheckBox = 4
        CESIDatePicker = 5
        CESITimePicker = 6
        CESIDateTimePicker = 7
        CESITree = 8
        CESIBanner = 9
        CESINewTimePicker = 22

        CESIQuickDateRange = 23

        CESIAgency = 27
        CESIForce = 28
        CESITreeIncident = 26
        CESIAutoTypeTextbox = 30
        CESIQuickDate = 32
        CESIAutoTypeTextBoxLocation = 33
        CESIAutoTypeTextBoxLocationButton = 36
        CESIAutoTypeTextBoxIncidentTypesButton = 37
        CESIAutoTypeTextBoxIncidentTypes = 35
        CESIAutoTypeTextBoxLocationLabel = 38
        CESIAutoTypeTextBoxIncidentTypesLabel = 39
        CESIForceButton = 40
        CESIAgencyButton = 41

        CESIAutotypetextboxButton = 42
        CESIAutotypetextboxLabel = 43
        CESIAutotypetextboxFineAmountLabel = 44
        CESITreeQuickCodeLabel = 45
        CESITreeIncidentQuickCodeLabel = 46
        CESITreeIncidentIncidentLabel = 47
        CESITreeLocation = 59

        TextBox = 10
        DropDown = 11
        CheckBox = 12
        RadioButton = 13
        Label = 14
        Button = 15
        LinkButton = 16
        CheckBoxList = 24
        RadioList = 25
        ListBox = 29
        HyperLink = 34
        Panel = 60
        HtmlTextBox = 17
        HtmlDropDown = 18
        HtmlCheckBox = 19
        HtmlRadioButton = 20
        HtmlButton = 21
        HtmlFileInput = 31 'Attachment
        SideButtonSave = 50
        SideButtonDelete = 51
        SideButtonRelease = 52
        SideButtonPaid = 53
        SideButtonUnPaid = 54
        SideButtonCancelTicket = 55
        SideButtonPrintTrespass = 56

    End Enum
#End Region

#Region "Control Class"
    ''' <summary>
    ''' Holds one row of GetControlsList. ControlType is kept as text, and it, ControlName,
    ''' ControlLabelId and CustomLabel become empty strings when their column is null. IsVisible and
    ''' IsRequired default to False on null.
    ''' </summary>
    Private Class Field
        Public Property ControlName As String
        Public Property ControlId As String
        Public Property ControlType As String
        Public Property IsVisible As Boolean
        Public Property IsRequired As Boolean
        Public Property ControlLabelId As String
        Public Property CustomLabel As String

    End Class
#End Region

    Private Sub getControls()

        Dim objConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim objCommand As New SqlClient.SqlCommand
        objCommand.CommandText = "[dbo].[GetControlsList]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = objConnection

        objCommand.Parameters.Add(New SqlParameter("@GroupId", SqlDbType.Int, 4))
        If Request.Params("groupid") IsNot Nothing Then
            objCommand.Parameters(0).Value = Convert.ToInt32(Request.Params("groupid").ToString())
        Else
            LoggedInuser = Session("LoggedInUser")

            If Request.Params("reportid") IsNot Nothing Then
                objCommand.Parameters(0).Value = LoggedInuser.GetGroupID(New Guid(Request.Params("reportid").ToString()))
            End If

            objCommand.Parameters(0).Value = ViewState("groupid")
        End If

        objCommand.Parameters.Add(New SqlParameter("@PageUrl", SqlDbType.VarChar, 500))
        objCommand.Parameters(1).Value = getPageName()
        objCommand.Parameters.Add(New SqlParameter("@ModuleId", SqlDbType.Int, 4))
        objCommand.Parameters(2).Value = ModuleId
        objCommand.Parameters.Add(New SqlParameter("@IsAllPages", SqlDbType.Bit))
        objCommand.Parameters(3).Value = IsAllPages
        Dim objDataReader As SqlDataReader = Nothing

        Dim objField As Field
        Try
            objConnection.Open()
            objDataReader = objCommand.ExecuteReader()

            While objDataReader.Read()
                objField = New Field
                objField.ControlId = objDataReader("FieldControlId")

                If objDataReader("DisplayName") IsNot DBNull.Value Then
                    objField.ControlName = objDataReader("DisplayName")
                Else
                    objField.ControlName = String.Empty
                End If

                If objDataReader("FieldControlType") IsNot DBNull.Value Then
                    objField.ControlType = objDataReader("FieldControlType")
                Else
                    objField.ControlType = String.Empty
                End If

                If objDataReader("IsVisible") IsNot DBNull.Value Then
                    objField.IsVisible = objDataReader("IsVisible")
                Else
                    objField.IsVisible = False
                End If

                If objDataReader("IsRequired") IsNot DBNull.Value Then
                    objField.IsRequired = objDataReader("IsRequired")
                Else
                    objField.IsRequired = False
                End If

                If objDataReader("FieldControlLabelId") IsNot DBNull.Value Then
                    objField.ControlLabelId = objDataReader("FieldControlLabelId")
                Else
                    objField.ControlLabelId = String.Empty
                End If

                If objDataReader("CustomLabel") IsNot DBNull.Value Then
                    objField.CustomLabel = objDataReader("CustomLabel")
                Else
                    objField.CustomLabel = String.Empty
                End If


                ' IsServerControl decides which list the field joins: a true value sends it to the
                ' server list, which CustomizeFields changes through FindControl.
                If objDataReader("IsServerControl") Then
                    ServerControlList.Add(objField)
                Else
                    CleintControlList.Add(objField)
                End If
            End While

        Finally
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads one ReportInfoGet row and returns a four-slot Object array: index 0 holds the report
    ''' type id, 1 the group name, 2 the status as text, and 3 the group id. Dim ReportInfoArr(3)
    ''' declares upper bound 3, hence four slots. A SqlException in the Try is rethrown unchanged,
    ''' and other exceptions pass straight to the caller.
    ''' </summary>
    Public Function GetReportType(ByVal reportId As String) As Array

        Dim objConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim objCommand As New SqlClient.SqlCommand
        Dim grpId As Integer
        objCommand.CommandText = "dbo.[ReportInfoGet]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = objConnection
        objCommand.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        ' This Guid conversion sits outside the Try, so a malformed reportId throws to the caller
        ' before the connection opens.
        objCommand.Parameters(0).Value = New Guid(reportId)
        Dim ReportInfoArr(3) As Object
        Dim ReportTypeid As Integer = 0
        Dim reportName As String = String.Empty
        Dim reportStatus As String = String.Empty
        Dim objDataReader As SqlDataReader
        Dim ex As SqlException
        grpId = -1

        Try
            objConnection.Open()
            objDataReader = objCommand.ExecuteReader()
            objDataReader.Read()
            reportStatus = objDataReader("fk_Status")
            ' Integer.Parse receives the column converted to text, so an fk_ReportType of 5
            ' becomes '5' and parses back to 5.
            ReportTypeid = Integer.Parse(objDataReader("fk_ReportType"))
            reportName = objDataReader("groupname")
            grpId = CInt(objDataReader("fk_group"))
            objDataReader.Close()
            objConnection.Close()
        Catch ex
            Throw
        End Try
        ReportInfoArr(0) = ReportTypeid
        ReportInfoArr(1) = reportName
        ReportInfoArr(2) = reportStatus
        ReportInfoArr(3) = grpId
        Return ReportInfoArr
    End Function

    ''' <summary>
    ''' Sets the three group flags from the first GroupInformationGet row for ReportGroupID. Each
    ''' flag is True when its column, read by ordinal position 1, 5 or 7, is non-null.
    ''' CommandBehavior.CloseConnection makes closing the reader close the connection as well. With
    ''' no row, the flags keep their previous ViewState values.
    ''' </summary>
    Public Sub LoadGroupInfo()

        Dim objConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim objCommand As New SqlClient.SqlCommand
        objCommand = New SqlClient.SqlCommand
        objCommand.CommandText = "dbo.[GroupInformationGet]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = objConnection
        objCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        objCommand.Parameters(0).Value = ReportGroupID
        objConnection.Open()
        Dim objDataReader As SqlDataReader = objCommand.ExecuteReader(CommandBehavior.CloseConnection)
        If objDataReader.Read() Then
            If objDataReader(1) IsNot DBNull.Value Then
                HasGroupLocation = True
            Else
                HasGroupLocation = False
            End If
            If objDataReader(5) IsNot DBNull.Value Then
                HasGroupIncidentType = True
            Else
                HasGroupIncidentType = False
            End If
            If objDataReader(7) IsNot DBNull.Value Then
                HasGroupViolation = True
            Else
                HasGroupViolation = False
            End If
        End If
        objDataReader.Close()
    End Sub
End Class
