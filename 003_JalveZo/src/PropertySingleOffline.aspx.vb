' Lets a user enter one property item for a report offline and files it as XML for later syncing,
' with no database write for the item itself. On first load, Page_Load copies the request's ids
' into ViewState and puts an empty item template in the hidden field hdnXML. Page_PreRender and
' Page_PreRenderComplete set the master page's buttons and fill the drop-down lists for the
' report. On save, SaveXML copies the form fields into the XML in hdnXML and writes it into the
' report's XML file. The ViewState keys "reportid", "propertyid", "reporttype" and "fileindex" are
' shared between these steps.
Imports System.Data.SqlClient
Imports PeterBlum.PetersDatePackage

Public Class PropertySingleOffline
    Inherits System.Web.UI.Page
    Protected SqlConnection1 As New SqlConnection

    Dim _ChangePropertyTo As Integer = -99

    ''' <summary>
    ''' Declared WithEvents so the master page's save events can be handled here, and set from
    ''' Master at the start of every request.
    ''' </summary>
    Private WithEvents MPR As MasterPageReportOffline
    Protected ItemType As String

#Region "Page Properties"

#End Region

#Region "Page Events"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MPR = Master
        MPR.PageUrl = "/Reporting/PropertySingle.aspx"

        MPR.SideBtnDelete.Visible = True
        MPR.SideBtnSave.Visible = True

        Globals.Page.Licensing = "YOUR-LICENSE-KEY"

        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        ' WK 2827 Unable to delete vehicle/property
        MPR.SideBtnDelete.ToolTip = "Delete Property"

        ' Runs only on the first request: the query-string values are copied into ViewState so
        ' postback handlers such as SaveXML read them from there.
        If Not Page.IsPostBack Then

            ViewState.Add("propertyid", Request.Params("propertyid"))
            ViewState.Add("reportid", Request.Params("reportid"))
            ViewState.Add("itemtype", Request.Params("itemtype"))
            ' ItemType is set only on this first request, so it stays unset on postbacks.
            ItemType = ViewState("itemtype")
            ViewState.Add("reporttype", Request.Params("reporttype"))

            ' IncludeUCR queries the database each time, so the UCR list is shown or hidden once
            ' per first load and keeps that setting across postbacks.
            If IncludeUCR() Then
                ddUCRCode.Visible = True
                lblUcrCode.Visible = True
            Else
                ddUCRCode.Visible = False
                lblUcrCode.Visible = False
            End If

            ' The template is built only here, so a postback keeps the XML that the hidden field
            ' posts back, including whatever the last save wrote into it.
            MakeInitialXML()
        End If

        MPR.GetScreenPermission()

        ' Wires each checkbox to a browser-side function by name, so these names must match the
        ' functions in the page's script.
        cbIsPropertyOnHand.Attributes.Add("onclick", "cbIsPropertyOnHandClick();")
        cbSpecificDamage.Attributes.Add("onclick", "cbSpecificDamageClick();")
    End Sub

    ''' <summary>
    ''' Hides the master's toolbar Save and Delete and shows the side buttons instead, so saving
    ''' goes through the side button or the ReportSave event.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Delete, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Save, False)

        MPR = Master
        MPR.SideBtnDelete.Visible = True
        MPR.SideBtnSave.Visible = True

        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.New, False)

        ' Round-tripping through Guid puts the id in one standard form and throws a
        ' FormatException if the stored value is not a GUID.
        Dim reportId As String = New Guid(ViewState("reportid").ToString()).ToString()

        ' The owner and recovered-by lists run the same procedure for this report, so both offer
        ' the same entities.
        ddRecoveredBy.TableName = "SQL:Exec reportentitydropdownlist '" & reportId & "'"
        ddOwner.TableName = "SQL:Exec reportentitydropdownlist '" & reportId & "'"

        ddPropertyDisposition.TableName = "SQL:Exec dispositionlist 135"


        ddPropertyLocation.TableName = "SQL:Exec PropertyLocationByReportList '" & reportId & "'"

        MPR.ReportMenu.FirstFocusControl = ddOwner

    End Sub

    ''' <summary>
    ''' Fires after every control's PreRender, including the master page's, so this is the last word
    ''' on which toolbar buttons are shown.
    ''' </summary>
    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.New, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Delete, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Save, False)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each child name here is looked up by SaveXML with SelectSingleNode; a name missing from this
    ''' template would give Nothing there and a NullReferenceException. Empty Id and "-1" Id values
    ''' stand for no record and nothing selected.
    ''' </summary>
    Private Sub MakeInitialXML()
        hdnXML.Value = "<Property Id="""" IsNewProperty="""" " & _
        " IsDeleted=""False"" >" & _
        "<PropertyReferenceNumber></PropertyReferenceNumber>" & _
        "<PropertyDescription></PropertyDescription>" & _
        "<PropertyCategory Id = ""-1""></PropertyCategory>" & _
        "<UCR Id=""-1""></UCR>" & _
        "<PropertyDisposition Id=""-1""></PropertyDisposition>" & _
        "<PropertyType Id=""-1""></PropertyType>" & _
        "<SerialNumber></SerialNumber>" & _
        "<Brand></Brand>" & _
        "<Model></Model>" & _
        "<BarcodeNumber></BarcodeNumber>" & _
        "<RecoveredValue></RecoveredValue>" & _
        "<RecoveredDate></RecoveredDate>" & _
        "<TurnedInBy Id=""-1""></TurnedInBy>" & _
        "<ApproximateSize></ApproximateSize>" & _
        "<ApproximateValue></ApproximateValue>" & _
        "<Quantity></Quantity>" & _
        "<TotalValue></TotalValue>" & _
        "<Owner Id=""-1""></Owner>" & _
        "<Note></Note>" & _
        "<IsPropertyOnHand></IsPropertyOnHand>" & _
        "<PropertyLocation Id=""-1""></PropertyLocation>" & _
        "<IsDamaged></IsDamaged>" & _
        "<SpecificDamage></SpecificDamage>" & _
        "</Property>"
    End Sub

    ''' <summary>
    ''' Handles both the side Save button and the master's ReportSave event, so either one runs the
    ''' same save.
    ''' </summary>
    Private Sub MPR_SideButtonSaveClick() Handles MPR.SideButtonSaveClick, MPR.ReportSave
        SaveXML()
    End Sub

    ''' <summary>
    ''' Writes what was entered into the item's XML and files it, as the offline client does, in its
    ''' report's file in NetworkPath, where ReportSync reads it: the file is started with the report's
    ''' main information when the report has none yet, and a later Save replaces the item it added.
    ''' </summary>
    Private Sub SaveXML()
        Dim xDoc As New System.Xml.XmlDocument
        xDoc.LoadXml(hdnXML.Value)
        Dim item As System.Xml.XmlElement = xDoc.DocumentElement
        Dim propertyId As String = CStr(ViewState("propertyid"))

        ' CStr of a missing value gives Nothing, which VB compares equal to "", so a request with
        ' no propertyid is also filed as a new item.
        If propertyId = "" OrElse propertyId = "0" Then
            item.SetAttribute("IsNewProperty", "True")
        Else
            item.SetAttribute("Id", propertyId)
            item.SetAttribute("IsNewProperty", "False")
        End If
        item.SelectSingleNode("PropertyReferenceNumber").InnerText = tbPropertyReferenceNo.Text
        item.SelectSingleNode("PropertyDescription").InnerText = tbPropertyDescription.Text
        CType(item.SelectSingleNode("PropertyCategory"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddPropertyCategory.SelectedValue))
        CType(item.SelectSingleNode("UCR"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddUCRCode.SelectedValue))
        CType(item.SelectSingleNode("PropertyDisposition"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddPropertyDisposition.SelectedValue))
        CType(item.SelectSingleNode("PropertyType"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddPropertyType.SelectedValue))
        item.SelectSingleNode("SerialNumber").InnerText = tbSerialNumber.Text
        item.SelectSingleNode("Brand").InnerText = tbBrand.Text
        item.SelectSingleNode("Model").InnerText = tbModel.Text
        item.SelectSingleNode("BarcodeNumber").InnerText = tbBarcodeNumber.Text
        item.SelectSingleNode("RecoveredValue").InnerText = tbRecoveredValue.Text
        ' When the picker is empty the element keeps the text it already has: empty from the
        ' template, or the date written by an earlier save.
        If Not dpRecoveredDate.xIsEmpty Then item.SelectSingleNode("RecoveredDate").InnerText = dpRecoveredDate.xDate.ToShortDateString()
        CType(item.SelectSingleNode("TurnedInBy"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddRecoveredBy.SelectedValue))
        item.SelectSingleNode("ApproximateSize").InnerText = tbApproximateSize.Text
        item.SelectSingleNode("ApproximateValue").InnerText = tbApproximateValue.Text
        item.SelectSingleNode("Quantity").InnerText = tbQuantity.Text
        item.SelectSingleNode("TotalValue").InnerText = tbTotalValue.Text
        CType(item.SelectSingleNode("Owner"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddOwner.SelectedValue))
        item.SelectSingleNode("Note").InnerText = tbNote.Text
        ' CStr of a Boolean gives "True" or "False", the same spelling the template uses for
        ' IsDeleted.
        item.SelectSingleNode("IsPropertyOnHand").InnerText = CStr(cbIsPropertyOnHand.Checked)
        CType(item.SelectSingleNode("PropertyLocation"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddPropertyLocation.SelectedValue))
        item.SelectSingleNode("IsDamaged").InnerText = CStr(cbSpecificDamage.Checked)
        item.SelectSingleNode("SpecificDamage").InnerText = tbSpecificDamage.Text
        ' Writing the filled item back to the hidden field means the next postback starts from
        ' these values rather than from the empty template.
        hdnXML.Value = item.OuterXml

        Dim reportId As New Guid(ViewState("reportid").ToString())
        ' The file is named by the report GUID in its hyphenated form plus ".xml", so every item
        ' saved for a report goes into one file.
        Dim fileName As String = System.IO.Path.Combine(ZENMERELGlobals.GetNetworkPath(), reportId.ToString() & ".xml")
        Dim report As New System.Xml.XmlDocument
        If System.IO.File.Exists(fileName) Then
            report.Load(fileName)
        Else
            ' Only a new file needs the group id, the report type and the recorder; an existing
            ' file keeps the ReportMainInfo it already has.
            Dim groupId As Integer = New JalteNor.ZENMERELPermissions(CInt(Session("userguid")), CStr(Application("SQLConnectionString"))).GetGroupID(reportId)
            report.LoadXml("<Report><ReportMainInfo ReportId=""" & reportId.ToString() & """ IsNewReport=""False"" GroupId=""" & groupId & """ ReportType=""" & CStr(ViewState("reporttype")) &
                """ RecordDate=""" & ZENMERELGlobals.GetClientDate() & """ RecorderId=""" & Session("userguid") & """ IsFinished=""False"" IsDeleted=""False"" />" &
                "<Contacts/><Animals/><Vehicles/><Properties/><ExternalAgencyInformations/></Report>")
        End If
        Dim properties As System.Xml.XmlNode = report.DocumentElement.SelectSingleNode("Properties")
        Dim saved As System.Xml.XmlNode = report.ImportNode(item, True)
        ' The first save records where the item goes. For example, if Properties already holds 2
        ' items, the index is 2 and the item is appended there. Later saves replace child 2, so
        ' the order of Properties must not change between saves.
        If ViewState("fileindex") Is Nothing Then
            ViewState("fileindex") = properties.ChildNodes.Count
            properties.AppendChild(saved)
        Else
            properties.ReplaceChild(saved, properties.ChildNodes(CInt(ViewState("fileindex"))))
        End If
        report.Save(fileName)
    End Sub

    ''' <summary>
    ''' Reads the "UseUCRCodes" setting through DataGet on the shared SqlConnection1. A DBNull
    ''' result gives False, and so does a query with no rows, since Convert.ToBoolean(Nothing)
    ''' returns False.
    ''' </summary>
    Private Function IncludeUCR() As Boolean
        Dim _command As New SqlClient.SqlCommand
        _command.CommandText = "dbo.[DataGet]"
        _command.CommandType = CommandType.StoredProcedure
        _command.Connection = SqlConnection1

        Try
            _command.Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            _command.Parameters(0).Value = "UseUCRCodes"
            SqlConnection1.Open()
            Dim obj As Object = _command.ExecuteScalar()
            If obj Is DBNull.Value Then Return False
            Return Convert.ToBoolean(obj)
        Finally
            ' Closes the shared connection only if Open succeeded, so a failure while opening does
            ' not raise a second error here.
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try

    End Function

    ''' <summary>
    ''' Clones the entity id stored under "oldentity" into this report, recorded under the current
    ''' user. With no old entity set, Return Nothing gives the Integer 0.
    ''' </summary>
    Private Function EntityClone() As Integer
        If Me.ViewState("oldentity") IsNot Nothing Then
            Dim _command As New SqlClient.SqlCommand

            Dim _connection As New SqlConnection(Application("SQLConnectionString"))

            _command.CommandText = "dbo.[EntityClone]"
            _command.CommandType = CommandType.StoredProcedure
            _command.Connection = _connection

            _command.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))
            _command.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            _command.Parameters.Add(New SqlParameter("@Recorder", SqlDbType.Int, 4))

            _command.Parameters(0).Value = Integer.Parse(Me.ViewState("oldentity"))
            _command.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
            _command.Parameters(2).Value = Me.Session("userguid")

            Try
                _connection.Open()
                ' The scalar from EntityClone is converted to the Integer return value. The
                ' Finally block closes the connection even if the call fails.
                Return _command.ExecuteScalar
            Finally
                _connection.Close()
            End Try
        End If
        Return Nothing

    End Function

#End Region

#Region "PropertyVariables"

    ''' <summary>
    ''' Returns the entity's FullName, or "" when the id is 0 or less, when no row comes back, or
    ''' when the name is DBNull.
    ''' </summary>
    Private Function LoadEntityName(ByVal pk_Entity As Int32) As String
        Dim _EntityName As String = ""

        If pk_Entity > 0 Then
            Dim _command As New SqlClient.SqlCommand


            Dim _connection As New SqlConnection(Application("SQLConnectionString"))

            _command.CommandText = "dbo.[EnityInfo]"
            _command.CommandType = CommandType.StoredProcedure
            _command.Connection = _connection

            _command.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))

            _command.Parameters(0).Value = pk_Entity

            Dim _reader As SqlClient.SqlDataReader = Nothing

            Try
                _connection.Open()

                ' CloseConnection makes closing the reader also close the connection. The Finally
                ' block covers the case where an exception skips the Close below.
                _reader = _command.ExecuteReader(CommandBehavior.CloseConnection)

                'Property Name
                If _reader.Read() AndAlso _reader.Item("FullName") IsNot System.DBNull.Value Then
                    _EntityName = _reader.Item("FullName")

                End If
                _reader.Close()

            Finally
                If _reader IsNot Nothing AndAlso _reader.IsClosed = False Then _reader.Close()
                If _connection.State = ConnectionState.Open Then _connection.Close()
            End Try
        End If
        Return _EntityName

    End Function

#End Region

End Class
