' Builds an animal entry screen inside an offline report master page and keeps the animal's data
' as an XML string in the hidden field hdnXML. On the first request Page_Load binds the lookup
' dropdowns, stores the entity, report and report type in ViewState, and seeds hdnXML through
' MakeInitialXML. Later postbacks leave that XML as it is. When the master page raises a save
' event, SaveXML copies each form control into its matching element, while AddCautionsXml and
' DeleteCautionsXml append Caution children or flag them as deleted. PreRender reads the ViewState
' values back to set up the report menu, so the first-request branch of Page_Load must have run
' before any render.
Imports System.Web.UI
Imports ZENMEREL.RMS
Imports System.Web.Services
Imports Telerik.WebControls
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class AnimalOffline
	Inherits System.Web.UI.Page
	Protected ItemType As String = "121"
    Protected groupid As Integer
	Dim _changeEntityTo As Integer = -99
	Dim _changeEntityToType As Integer = -1
	''' <summary>
	''' WithEvents lets the Handles clause on the save handler bind to this master page, and the
	''' binding happens when Page_Load assigns Me.Master here.
	''' </summary>
	Private WithEvents MPR As MasterPageReportOffline
    Private _firstfocuscontrol As System.Web.UI.Control
    ''' <summary>
    ''' Only its connection string, taken from application state, is set, and that happens again on
    ''' every load.
    ''' </summary>
    Private SqlConnection1 As New SqlConnection

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        MPR = CType(Me.Master, MasterPageReportOffline)
        MPR.GetScreenPermission()
        MPR.PageUrl = "/Reporting/Animal.aspx"
        SqlConnection1.ConnectionString = CType(Application.Item("SQLConnectionString"), String)

        ' The reportid is JavaScript-encoded because it is placed inside a single-quoted script
        ' argument. The trailing return false stops the button from posting back. The popup is
        ' given hdnFieldId, which is the field SaveXML later copies into the Owner element.
        Dim AddEditPageWindow As String = "ShowAddEditName('" & System.Web.HttpUtility.JavaScriptStringEncode(Request.Params("reportid")) & "','OnClientClose','hdnFieldId'); return false;"
        btnAddEditName.Attributes.Add("onclick", AddEditPageWindow)

        btnRemove.Attributes.Add("onClick", "return onRemoveOwnerclick();")
        ddlHasChipProvider.DropDown.Attributes.Add("onchange", "OnHasChipProviderClick();")
        ddlOffense.DropDown.Attributes.Add("onchange", "OnOffenseClick();")
        ' Dropdown binding and the ViewState keys are set only on the first request; ViewState
        ' carries them across postbacks, and PreRender depends on reportid and reporttype being
        ' present.
        If Not IsPostBack Then
            LoadAnimalType()
            LoadAnimalBreed()
            LoadAnimalHairColor()
            LoadAnimalHairLength()
            LoadSex()
            LoadAltered()
            LoadOffense()
            LoadHasChipProvider()

            Dim objcesi As New JalteNor.ZENMERELPermissions(CInt(Session("userguid")), CStr(Application.Item("SQLConnectionString")))
            ' groupid is a page field, so it holds this value only on the first request and stays
            ' 0 on postbacks.
            groupid = objcesi.GetGroupID(New Guid(Request.Params("reportid")))

            ' A nonzero entityid means an existing animal, and the value is parsed and kept.
            ' Otherwise 0 is stored, and SaveXML then leaves the Animal Id attribute empty. Both
            ' branches store the same reportid, reporttype and recorder name.
            If Request.Params("entityid") <> 0 Then
                ViewState.Add("entityid", Integer.Parse(Request.Params("entityid").ToString()))
                ViewState.Add("reportid", CStr(Request.Params("reportid")))
                ViewState.Add("reporttype", CStr(Request.Params("reporttype")))
                lbl_Recorder.Text = CStr(Session("UserFirstName")) & " " & CStr(Session("UserLastName"))
            Else
                ViewState.Add("entityid", 0)
                ViewState.Add("reportid", CStr(Request.Params("reportid")))
                ViewState.Add("reporttype", CStr(Request.Params("reporttype")))
                lbl_Recorder.Text = CStr(Session("UserFirstName")) & " " & CStr(Session("UserLastName"))
            End If

            btnAddCaution.Attributes.Add("onclick", "AddCaution_Click(); return false;")
            btnDeleteCaution.Attributes.Add("onclick", "DeleteCaution_Click(); return false;")

        End If
        ' This runs on every request so the chip section follows the posted selection. Value 1
        ' shows it, and any other value, including an empty selection, hides it.
        If ddlHasChipProvider.SelectedValue = 1 Then
            chipInfo.Style.Add("display", "block")
        Else
            chipInfo.Style.Add("display", "none")
        End If
        ' The offense value shows or hides two blocks together, the offense details and the ticket
        ' offense section.
        If ddlOffense.SelectedValue = 1 Then
            OffenseInfo.Style.Add("display", "block")
            divTicketOffense.Style.Add("display", "block")
        Else
            OffenseInfo.Style.Add("display", "none")
            divTicketOffense.Style.Add("display", "none")

        End If
        ' The screen is forced editable here, so the save and delete side buttons end up visible
        ' on every request.
        MPR.ReportMenu.IsReadOnly = False
        MPR.IsScreenReadOnly = False
        MPR.SideBtnDelete.Visible = Not MPR.IsScreenReadOnly
        MPR.SideBtnSave.Visible = Not MPR.IsScreenReadOnly

        ' This runs on first load only, so postbacks keep the XML already stored in hdnXML.
        If Not IsPostBack Then MakeInitialXML()

    End Sub
    ''' <summary>
    ''' Every element starts empty except HasOffense, whose text is Yes while its Id is empty, and
    ''' IsDeleted, which starts as False. SaveXML relies on each path it selects existing in this
    ''' template.
    ''' </summary>
    Private Sub MakeInitialXML()

        hdnXML.Value = "  <Animal Id=""" & _
    """ IsNewAnimal=""""" & _
  " IsDeleted=""False"" ImageId="""">" & _
"    <Name></Name>" & _
"    <Tag></Tag>" & _
"    <AnimalType Id=""""></AnimalType>" & _
"    <AnimalBreed Id=""""></AnimalBreed>" & _
"    <HairLength Id=""""></HairLength>" & _
"    <AnimalHairColor Id=""""></AnimalHairColor>" & _
"    <Sex Id=""""></Sex>" & _
"    <Altered Id=""""></Altered>" & _
"    <Tattoo></Tattoo>" & _
"    <HasChipProvider Id=""""></HasChipProvider>" & _
"    <ChipProviderName></ChipProviderName>" & _
"    <ChipNumber></ChipNumber>" & _
"    <Owner Id="""" ></Owner>" & _
"    <HasOffense Id="""">Yes</HasOffense>" & _
"    <TicketOffense></TicketOffense>" & _
"    <TicketNumber></TicketNumber>" & _
"    <TicketDateTime>" & _
"       <Date></Date>" & _
"       <Time></Time>" & _
"    </TicketDateTime>" & _
"    <Cautions></Cautions>" & _
"  </Animal>"

    End Sub
    ''' <summary>
    ''' The XML is reloaded from hdnXML, so caution entries added earlier survive because SaveXML
    ''' never touches Cautions. Each dropdown writes both its display text and its value as Id. Any
    ''' template element that was removed would make SelectSingleNode return Nothing and the next
    ''' assignment would fail.
    ''' </summary>
    Private Sub SaveXML()
        Dim AddressElmt As System.Xml.XmlElement

        Dim xDoc As New System.Xml.XmlDocument
        xDoc.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xDoc.DocumentElement

        ' root is already the Animal element, but an absolute path resolves from the document, so
        ' /Animal finds the root itself.
        AddressElmt = CType(root.SelectSingleNode("/Animal"), System.Xml.XmlElement)
        If ViewState.Item("entityid") <> 0 Then AddressElmt.SetAttribute("Id", ViewState.Item("entityid").ToString())

        AddressElmt = CType(root.SelectSingleNode("/Animal/Name"), System.Xml.XmlElement)
        AddressElmt.InnerText = txtAnimalName.Text
        AddressElmt = CType(root.SelectSingleNode("/Animal/Tag"), System.Xml.XmlElement)
        AddressElmt.InnerText = txtTag.Text
        AddressElmt = CType(root.SelectSingleNode("/Animal/AnimalType"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlAnimalType.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlAnimalType.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/AnimalBreed"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlBreed.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlBreed.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/HairLength"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlHairLength.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlHairLength.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/AnimalHairColor"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlHairColor.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlHairColor.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/Sex"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlSex.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlSex.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/Altered"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlAltered.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlAltered.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/Tattoo"), System.Xml.XmlElement)
        AddressElmt.InnerText = txtTattoo.Text
        AddressElmt = CType(root.SelectSingleNode("/Animal/HasChipProvider"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlHasChipProvider.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlHasChipProvider.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/ChipProviderName"), System.Xml.XmlElement)
        AddressElmt.InnerText = txtChipProvider.Text
        AddressElmt = CType(root.SelectSingleNode("/Animal/ChipNumber"), System.Xml.XmlElement)
        AddressElmt.InnerText = txtChipNumber.Text
        AddressElmt = CType(root.SelectSingleNode("/Animal/Owner"), System.Xml.XmlElement)
        AddressElmt.InnerText = hdnFieldId.Value
        AddressElmt = CType(root.SelectSingleNode("/Animal/HasOffense"), System.Xml.XmlElement)
        AddressElmt.InnerText = ddlOffense.SelectedText
        AddressElmt.SetAttribute("Id", CStr(ddlOffense.SelectedValue))
        AddressElmt = CType(root.SelectSingleNode("/Animal/TicketOffense"), System.Xml.XmlElement)
        AddressElmt.InnerText = txtOffenseTicket.Text
        AddressElmt = CType(root.SelectSingleNode("/Animal/TicketNumber"), System.Xml.XmlElement)
        AddressElmt.InnerText = txtTicketNumber.Text
        AddressElmt = CType(root.SelectSingleNode("/Animal/TicketDateTime/Date"), System.Xml.XmlElement)
        AddressElmt.InnerText = CStr(dtDateTicket.xDate)
        AddressElmt = CType(root.SelectSingleNode("/Animal/TicketDateTime/Time"), System.Xml.XmlElement)
        AddressElmt.InnerText = dtTimeTicket.Text
        hdnXML.Value = root.OuterXml

    End Sub
    ''' <summary>
    ''' Both the side save button and the report save event land here, and all this does is
    ''' serialize the form into hdnXML.
    ''' </summary>
    Private Sub MPR_SideButtonSaveClick() Handles MPR.SideButtonSaveClick, MPR.ReportSave
        SaveXML()
    End Sub
    ''' <summary>
    ''' Each call appends a new Caution with the note text, even if the Id is already present, so
    ''' duplicates are possible.
    ''' </summary>
    Private Sub AddCautionsXml(ByVal Id As String)
        Dim xDoc As New System.Xml.XmlDocument
        xDoc.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xDoc.DocumentElement
        Dim partyElmt As System.Xml.XmlElement
        Dim newItem As System.Xml.XmlElement

        partyElmt = CType(root.SelectSingleNode("/Animal/Cautions"), System.Xml.XmlElement)
        newItem = xDoc.CreateElement("Caution")
        newItem.SetAttribute("Id", Id)
        newItem.SetAttribute("IsUpdatedDB", "True")
        newItem.SetAttribute("IsDeleted", "False")
        newItem.InnerText = txtNote.Text
        partyElmt.AppendChild(newItem)
        hdnXML.Value = root.OuterXml

    End Sub
    Private Sub DeleteCautionsXml(ByVal Id As String)
        Dim xDoc As New System.Xml.XmlDocument
        xDoc.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xDoc.DocumentElement
        Dim partyElmt As System.Xml.XmlElement

        ' The Id is matched as exact attribute text, and SelectSingleNode returns only the first
        ' match, so with duplicate Ids only the first is flagged.
        partyElmt = CType(root.SelectSingleNode("/Animal/Cautions/Caution[@Id='" & Id & "']"), System.Xml.XmlElement)
        ' The element is flagged rather than removed, which keeps it in the XML. An unknown Id
        ' leaves the XML unchanged, though it is still written back.
        If Not partyElmt Is Nothing Then
            partyElmt.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = root.OuterXml

    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        MPR.ReportMenu.FirstFocusControl = Nothing
        ' The two zip query fields are blanked on every render through fixed client element ids.
        ClientScript.RegisterStartupScript(GetType(String), "clearFields", "<script language='javascript'>document.getElementById('ctl00_ContentPlaceHolder1_zipQueryType').value = ''; document.getElementById('ctl00_ContentPlaceHolder1_zipQueryValue').value = '';</script>")

        Dim IsCanRead As Boolean = Not MPR.IsScreenReadOnly
        ' This parse fails if reporttype in ViewState is not numeric, and the Guid constructor
        ' needs reportid to be a well-formed GUID.
        MPR.ReportMenu.ReportType = CInt(ViewState.Item("reporttype").ToString)
        MPR.ReportMenu.PictureClass = ViewState.Item("reporttype").ToString
        MPR.ReportMenu.ReportID = New Guid(ViewState.Item("reportid").ToString)
        ' SM is filled from the query string only when the menu has no value for it yet.
        If MPR.ReportMenu.SM = "" Then MPR.ReportMenu.SM = Request.QueryString("sm")
        lbl_EntityName.Text = txtAnimalName.Text
        ' An empty animal name falls back to placeholder text in the header label.
        If lbl_EntityName.Text.Length() = 0 Then
            lbl_EntityName.Text = "No Contact Name Entered"
        End If

    End Sub

    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete

        ' Toolbar buttons are hidden by position after prerendering finishes, so the change
        ' applies after any earlier setup of the toolbar.
        MPR.ReportToolBar.ButtonVisibility(0, False)
        MPR.ReportToolBar.ButtonVisibility(2, False)
        MPR.ReportToolBar.ButtonVisibility(3, False)

    End Sub

    ''' <summary>
    ''' Each loader sets the lookup table name and then binds, so TableName must be set before
    ''' DataBind.
    ''' </summary>
    Private Sub LoadAnimalType()
        ddlAnimalType.TableName = "AnimalType"
        ddlAnimalType.DataBind()
    End Sub
    Private Sub LoadAnimalBreed()
        ddlBreed.TableName = "AnimalBreed"
        ddlBreed.DataBind()
    End Sub
    Private Sub LoadAnimalHairColor()
        ddlHairColor.TableName = "AnimalHairColor"
        ddlHairColor.DataBind()
    End Sub
    Private Sub LoadAnimalHairLength()
        ddlHairLength.TableName = "HairLength"
        ddlHairLength.DataBind()
    End Sub
    Private Sub LoadSex()
        ddlSex.TableName = "Gender"
		ddlSex.DataBind()
	End Sub
	Private Sub LoadAltered()
		' Altered, Offense and HasChipProvider all bind to the YesNo table, so Page_Load's check
		' for value 1 uses the same list for both sections it toggles.
		ddlAltered.TableName = "YesNo"
		ddlAltered.DataBind()
	End Sub
    Private Sub LoadOffense()
        ddlOffense.TableName = "YesNo"
		ddlOffense.DataBind()
	End Sub
	Private Sub LoadHasChipProvider()
		ddlHasChipProvider.TableName = "YesNo"
		ddlHasChipProvider.DataBind()
	End Sub
End Class
