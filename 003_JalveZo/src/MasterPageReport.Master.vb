' Serves as the master page for report screens. It shows the report header (title, number,
' recorder, group, status) through properties backed by labels, the toolbar or ViewState, and
' passes toolbar, menu and side button clicks on to the content page as parameterless events. On
' load it takes the report id from the request, gives it to the toolbar and menu, and fills in the
' supplement link. The page also has loaders that call stored procedures for a report's Clery
' data, animals, custom fields and entities and return the results as XML strings. Digital media
' files are appended as Base64 into an element the caller supplies. The connection fields are
' shared between loaders: each loader sets the connection string, opens the connection and closes
' it in Finally, so a loader expects its connection to be closed when it starts.
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Xml
Imports JalteNor
Imports Telerik.WebControls
Imports Microsoft.Web.UI.WebControls

Partial Class MasterPageReport
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' Used by Page_Load's supplement count, LoadCleryDataXml, LoadCustomFieldXml and the outer
    ''' animal list reader in LoadAnimalXml. Calling Open on an already open connection throws, so
    ''' these callers rely on each other closing it in their Finally blocks.
    ''' </summary>
    Private Sqlconnection1 As New SqlClient.SqlConnection
    ''' <summary>
    ''' Runs the per-animal detail query in LoadAnimalXml while Sqlconnection1 still holds the open
    ''' animal list reader. A connection with an open reader cannot run a second command, so the
    ''' detail query needs its own connection. It also carries the entity list in LoadEntityXml.
    ''' </summary>
    Private Sqlconnection2 As New SqlClient.SqlConnection
    ''' <summary>
    ''' Used only by LoadDigitalMedia. LoadAnimalXml calls that method while the animal list reader
    ''' on Sqlconnection1 is still open, so media cannot share that connection.
    ''' </summary>
    Private Sqlconnection4 As New SqlClient.SqlConnection
    ''' <summary>
    ''' Filled from session state by LoadCustomFieldXml and used there to look up the report's group
    ''' id.
    ''' </summary>
    Private LoggedInuser As JalteNor.ZENMERELPermissions

#Region "Events"
    ''' <summary>
    ''' Content pages subscribe to these through their Master reference. Every handler takes no
    ''' arguments, so a handler reads any report context it needs from this page's properties, such
    ''' as ReportId or ReportGroupID.
    ''' </summary>
    Public Event ReportDelete As ReportDeleteEventHandler
    Public Event ReportSave As ReportSaveEventHandler
    Public Event ReportFinish As ReportFinishEventHandler
    Public Event ReportClose As ReportCloseEventHandler
    Public Event ReportMarkComplete As ReportMarkCompleteEventHandler
    Public Event ReportMarkCancel As ReportMarkCancelEventHandler
    Public Event NavigateSave As NavigateSaveEventHandler
    Public Event SaveAndPrintTrespassInfo As SaveAndPrintTrespassInfoEventHandler
    Public Event SideButtonSaveClick As SideButtonSaveClickEventHandler
    Public Event SideButtonDeleteClick As SideButtonDeleteClickEventHandler
    Public Event SideButtonReleaseProperty As SideButtonReleasePropertyEventHandler
    Public Event SideButtonMarkPaid As SideButtonMarkPaidEventHandler
    Public Event SideButtonMarkUnpaid As SideButtonMarkUnpaidEventHandler
    Public Event SideButtonCancelTicket As SideButtonCancelTicketEventHandler
#End Region

#Region "Properties"
    ''' <summary>
    ''' The header properties read and write label text directly, so whatever the content page
    ''' assigns is exactly what the header shows.
    ''' </summary>
    Public Property TitlePage() As String
        Get
            Return PageTitle.Text
        End Get
        Set(ByVal value As String)
            PageTitle.Text = value
        End Set
    End Property

    Public Property ReportNumber() As String
        Get
            Return lblReportNumber.Text
        End Get
        Set(ByVal value As String)
            lblReportNumber.Text = value
        End Set
    End Property

    Public Property ReportRecorder() As String
        Get
            Return lblRecorder.Text
        End Get
        Set(ByVal value As String)
            lblRecorder.Text = value
        End Set
    End Property

    Public Property ReportGroup() As String
        Get
            Return lblGroup.Text
        End Get
        Set(ByVal value As String)
            lblGroup.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Kept by the toolbar, which shows the buttons of that status.
    ''' </summary>
    Public Property ReportStatus() As Integer
        Get
            Return ReportToolBar1.ReportStatus
        End Get
        Set(ByVal value As Integer)
            ' Sets both the toolbar and the visible label so they always agree. For example,
            ' status 3 makes the toolbar switch its buttons and the label show "3".
            ReportToolBar1.ReportStatus = value
            lblStatus.Text = value.ToString()
        End Set
    End Property

    Public Property ReportGroupID() As Integer
        Get
            ' Returns -1 until a value has been stored. A LoadGroupInfo call made before the
            ' content page sets the group therefore queries group -1.
            If (ViewState("groupid") Is Nothing) Then
                Return -1
            Else
                Return CInt(ViewState("groupid"))
            End If
        End Get
        Set(ByVal value As Integer)
            ViewState("groupid") = value
            ' The toolbar gets the group too, so it stays in step with the value kept in
            ' ViewState.
            ReportToolBar1.GroupID = value
        End Set
    End Property

    Public Property ReportId() As String
        Get
            ' Returns Nothing when no id has been stored. Visual Basic treats Nothing as equal to
            ' "" in string comparison, which is why Page_Load's ReportId <> "" test skips the
            ' report setup in that case.
            Return CStr(ViewState("reportid"))
        End Get
        Set(ByVal value As String)
            ViewState("reportid") = value
        End Set
    End Property

    Public Property ReportToolBar As JalveZo.ReportToolBarOffline
        Get
            Return ReportToolBar1
        End Get
        Set(ByVal value As JalveZo.ReportToolBarOffline)
            ' The setter only replaces the page's reference to the control. It does not move or
            ' re-add a control in the page's control tree.
            ReportToolBar1 = value
        End Set
    End Property

    Public Property ReportMenu As JalveZo.ReportMenuOffline
        Get
            Return ReportMenu1
        End Get
        Set(ByVal value As JalveZo.ReportMenuOffline)
            ReportMenu1 = value
        End Set
    End Property

    Public Property IsScreenReadOnly As Boolean
        Get
            ' Defaults to False until GetScreenPermission or a content page stores a value.
            If (ViewState("isreadonly") Is Nothing) Then
                Return False
            Else
                Return CBool(ViewState("isreadonly"))
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState("isreadonly") = value
        End Set
    End Property

    Public Property PageUrl() As String
        Get
            ' Defaults to an empty string when nothing has been stored.
            If (ViewState("PageUrl") Is Nothing) Then
                Return ""
            Else
                Return CStr(ViewState("PageUrl"))
            End If
        End Get
        Set(ByVal value As String)
            ViewState("PageUrl") = value
        End Set
    End Property

    Public Property HasOfflineSupport() As Boolean
        Get
            ' AndAlso makes an unset key read as False, and CBool is only applied to a stored
            ' value.
            Return ViewState("hasofflinesupport") IsNot Nothing AndAlso CBool(ViewState("hasofflinesupport"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasofflinesupport") = value
        End Set
    End Property

    ''' <summary>
    ''' The three group settings are set by LoadGroupInfo.
    ''' </summary>
    Public Property HasGroupLocation() As Boolean
        Get
            ' False until LoadGroupInfo finds a group row with a location value.
            Return ViewState("hasgrouplocation") IsNot Nothing AndAlso CBool(ViewState("hasgrouplocation"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasgrouplocation") = value
        End Set
    End Property

    Public Property HasGroupIncidentType() As Boolean
        Get
            ' False until LoadGroupInfo finds a non-null value in column 5 of the group row.
            Return ViewState("hasgroupincidenttype") IsNot Nothing AndAlso CBool(ViewState("hasgroupincidenttype"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasgroupincidenttype") = value
        End Set
    End Property

    Public Property HasGroupViolation() As Boolean
        Get
            ' False until LoadGroupInfo finds a non-null value in column 7 of the group row.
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

    ''' <summary>
    ''' Runs on every request. It redirects to logon when the application has no connection string,
    ''' then, if a report id is known, wires that id into the toolbar, the menu and the supplement
    ''' link.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.Application("SQLConnectionString") Is Nothing Then
            ' Response.Redirect with one argument ends the response, so no later step runs without
            ' a connection string.
            Me.Response.Redirect("~/Logon.aspx")
        End If

        ' Request.Params looks at the query string, form, cookies and server variables. A reportid
        ' found there replaces the value kept in ViewState on that request, and when it is absent
        ' the earlier ViewState value is kept.
        If (Not (Me.Request.Params("reportid") Is Nothing)) Then
            ReportId = Me.Request.Params("reportid")
        End If

        ' Offline content is turned off for both controls on every request, whatever the content
        ' page set before.
        ReportToolBar1.RenderOfflineContent = False
        ReportMenu1.RenderOfflineContent = False

        If (ReportId <> "") Then
            ReportToolBar1.ReportID = ReportId
            ' New Guid throws FormatException when the id is not in GUID form, so a malformed
            ' reportid stops the page here.
            ReportMenu1.ReportID = New Guid(ReportId)
            ' The connection string must be set before LoadSupplementDataCount, which opens
            ' Sqlconnection1 without setting it itself.
            Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
            LoadSupplementDataCount()
            hykSupplementIn.NavigateUrl = "~/Reporting/SupplementToReports.aspx?reportid=" & ReportId
        End If
    End Sub

    ''' <summary>
    ''' PreRender comes after the content page's load and click handlers, so each caption follows
    ''' whatever visibility the content page last gave its button.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        labelSave.Visible = SideBtnSave.Visible
        labelDelete.Visible = SideBtnDelete.Visible
    End Sub

    ''' <summary>
    ''' Only relays the click. Whatever the save does is up to the content page that handles
    ''' SideButtonSaveClick.
    ''' </summary>
    Private Sub SideBtnSave_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles SideBtnSave.Click
        RaiseEvent SideButtonSaveClick()
    End Sub

    ''' <summary>
    ''' Only relays the click to SideButtonDeleteClick handlers.
    ''' </summary>
    Private Sub SideBtnDelete_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles SideBtnDelete.Click
        RaiseEvent SideButtonDeleteClick()
    End Sub

    Private Sub ReportToolBar1_MenuSave() Handles ReportToolBar1.MenuSave
        ' The toolbar's Save item reaches content pages only through this event.
        RaiseEvent ReportSave()
    End Sub

    ' A page that handles ReportMarkComplete completes the report itself; otherwise the toolbar does.
    Private Sub ReportToolBar1_MenuMarkComplete(ByRef Handled As Boolean) Handles ReportToolBar1.MenuMarkComplete
        ' ReportMarkCompleteEvent is the backing delegate field Visual Basic creates for the
        ' event, and it is Nothing when no handler is attached. Handled is assigned before the
        ' event is raised and passed ByRef, so the toolbar reads it after this method returns.
        Handled = ReportMarkCompleteEvent IsNot Nothing
        RaiseEvent ReportMarkComplete()
    End Sub

    Private Sub ReportMenu1_NavigateSave() Handles ReportMenu1.NavigateSave
        ' Passes the menu's navigate-save on so the content page can save before the menu moves to
        ' another screen.
        RaiseEvent NavigateSave()
    End Sub

    ''' <summary>
    ''' Copies the toolbar's read-only flag into ViewState through IsScreenReadOnly and returns it,
    ''' so later postbacks can read the flag without asking the toolbar again.
    ''' </summary>
    Function GetScreenPermission() As Boolean
        IsScreenReadOnly = ReportToolBar.IsScreenReadOnly
        Return IsScreenReadOnly
    End Function

    ''' <summary>
    ''' Returns the stored file as Base64, or Nothing when the document store returns no bytes.
    ''' An empty groupId selects document group -1.
    ''' </summary>
    Public Function GetBase64FromFile(ByVal fileName As String, ByVal groupId As String) As String
        Dim docGroup As Integer = -1
        If (groupId <> "") Then
            ' Integer.Parse throws on a non-numeric value. For example, "12" selects group 12 and
            ' an empty string keeps -1.
            docGroup = Integer.Parse(groupId)
        End If
        Dim zip As Integer
        ' The document manager is chosen per document group, so a file is looked up in the store
        ' of the group passed in.
        Dim bufferBinary() As Byte = ZENMERELGlobals.getDocumentManagerObject(docGroup).GetEncryptedFiles(fileName, zip, False)
        If (Not bufferBinary Is Nothing) Then
            Return Convert.ToBase64String(bufferBinary)
        End If
        Return Nothing
    End Function

#Region "Clery Report"
    ''' <summary>
    ''' Reads five result sets from ReportCleryInfoGet in order and builds a detached Clerydata
    ''' element. The first set is skipped. The second gives the review flag and the incident link,
    ''' the third the bias and location flags, the fourth one row per offender, and the fifth one
    ''' row per crime.
    ''' </summary>
    Public Function LoadCleryDataXml(ByVal ReportId As String) As String
        Dim sqlCmdr As SqlCommand = New SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing

        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        'Command to read Clery Text Information
        sqlCmdr.CommandText = "dbo.[ReportCleryInfoGet]"
        sqlCmdr.CommandType = CommandType.StoredProcedure
        sqlCmdr.Connection = Sqlconnection1
        sqlCmdr.Parameters.Clear()
        ' The user parameter is typed Int and filled from the session's "userguid" entry, which
        ' therefore has to hold a value that converts to an integer.
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmdr.Parameters
            .Item(0).Value = Session.Item("userguid")
            .Item(1).Value = New Guid(ReportId)
        End With

        Dim xmldoc As XmlDocument
        Dim xmlPerson As XmlElement

        Dim xmlSection As XmlElement

        Dim xmlnoClery As XmlElement
        Dim xmlyesClery As XmlElement
        Dim xmllocation As XmlElement
        Dim xmlhousing As XmlElement
        Dim xmlOther As XmlElement
        Dim xmlRace As XmlElement
        Dim xmlGender As XmlElement
        Dim xmlReligion As XmlElement
        Dim xmlOreintation As XmlElement
        Dim xmlEthinicity As XmlElement
        Dim xmlDisability As XmlElement

        Dim xmlcrime As XmlElement

        Dim xmlAlchol As XmlElement
        Dim xmlAlcholArrested As XmlElement
        Dim xmlAlcholReferred As XmlElement

        Dim xmlDrug As XmlElement
        Dim xmlDrugArrested As XmlElement
        Dim xmlDrugReferred As XmlElement
        Dim xmlWeapon As XmlElement
        Dim xmlWeaponArrested As XmlElement
        Dim xmlWeaponReferred As XmlElement

        Dim xmlPersonAlchol As XmlElement
        Dim xmlPersonAlcholArrested As XmlElement
        Dim xmlPersonAlcholReferred As XmlElement
        Dim xmlPersonDrug As XmlElement
        Dim xmlPersonDrugArrested As XmlElement
        Dim xmlPersonDrugReferred As XmlElement
        Dim xmlPersonWeapon As XmlElement
        Dim xmlPersonWeaponArrested As XmlElement
        Dim xmlPersonWeaponReferred As XmlElement

        Dim xmlMarkClery As XmlElement

        Dim xmlcrimelist As XmlElement
        Dim xmloffenderList As XmlElement
        Dim xmlNoOffenceList As XmlElement

        ' All section elements are created before the query runs. A result set with no rows still
        ' produces its empty element, such as an empty Race, in the returned XML.
        xmldoc = New XmlDocument
        xmlSection = xmldoc.CreateElement("Clerydata")
        xmlnoClery = xmldoc.CreateElement("NoClery")
        xmlyesClery = xmldoc.CreateElement("YesClery")
        xmllocation = xmldoc.CreateElement("LocationData")
        xmlhousing = xmldoc.CreateElement("IsStudentHousing")
        xmlOther = xmldoc.CreateElement("Other")
        xmlRace = xmldoc.CreateElement("Race")
        xmlGender = xmldoc.CreateElement("Gender")
        xmlReligion = xmldoc.CreateElement("Religion")
        xmlOreintation = xmldoc.CreateElement("SexualOrientation")
        xmlEthinicity = xmldoc.CreateElement("Ethinicity")
        xmlDisability = xmldoc.CreateElement("Disability")

        xmlcrimelist = xmldoc.CreateElement("CrimeList")
        xmloffenderList = xmldoc.CreateElement("OffenderList")
        ' TotalOffences and its Arrested and Referred children are never given text here, so they
        ' are always returned empty.
        xmlNoOffenceList = xmldoc.CreateElement("TotalOffences")
        xmlAlchol = xmldoc.CreateElement("AlcoholOffence")
        xmlAlcholArrested = xmldoc.CreateElement("Arrested")
        xmlAlcholReferred = xmldoc.CreateElement("Referred")
        xmlDrug = xmldoc.CreateElement("DrugOffence")
        xmlDrugArrested = xmldoc.CreateElement("Arrested")
        xmlDrugReferred = xmldoc.CreateElement("Referred")
        xmlWeapon = xmldoc.CreateElement("WeaponOffence")
        xmlWeaponArrested = xmldoc.CreateElement("Arrested")
        xmlWeaponReferred = xmldoc.CreateElement("Referred")
        xmlMarkClery = xmldoc.CreateElement("MarkCleryInformation")
        Try
        Sqlconnection1.Open()
        reader = sqlCmdr.ExecuteReader

        ' Skips the first result set, whose rows are not used. The second set must then have a
        ' row, because its columns are read without checking what Read returned.
        reader.NextResult()
        'Read meta information
        reader.Read()
        ' save all data
        xmlMarkClery.InnerText = Convert.ToBoolean(reader("IsCleryReviewed").ToString())
        ' Or evaluates both sides, but a DBNull value's ToString is "", so both tests agree on
        ' null. With 7, YesClery becomes "True" and Id becomes "7". With -1, NoClery becomes
        ' "True" and Id becomes "-1". With null, NoClery becomes "True" and no Id attribute is
        ' written.
        If reader.Item("fk_CleryIncident") Is System.DBNull.Value Or reader.Item("fk_CleryIncident").ToString() = "" Then
            xmlnoClery.InnerText = "True"
            xmlyesClery.InnerText = "False"
        Else
            If (CInt(reader.Item("fk_CleryIncident")) = -1) Then
                xmlnoClery.InnerText = "True"
                xmlyesClery.InnerText = "False"
            Else
                xmlnoClery.InnerText = "False"
                xmlyesClery.InnerText = "True"
            End If
            ' The Id attribute is written for -1 as well as for a real incident, because it sits
            ' outside the inner If.
            xmlSection.SetAttribute("Id", Convert.ToString(reader.Item("fk_CleryIncident")))
        End If

        'Read Clery related meta information
        reader.NextResult()
        ' If the third set has no row, the flag elements and LocationData stay empty with no Id.
        If reader.Read Then
            xmlRace.InnerText = Convert.ToBoolean(reader("IsRaceRelated").ToString())
            xmlOreintation.InnerText = Convert.ToBoolean(reader("IsSexualOrientRelated").ToString())
            xmlGender.InnerText = Convert.ToBoolean(reader("IsGenderRelated").ToString())
            xmlEthinicity.InnerText = Convert.ToBoolean(reader("IsEthnicityRelated").ToString())
            xmlReligion.InnerText = Convert.ToBoolean(reader("IsReligionRelated").ToString())
            xmlDisability.InnerText = Convert.ToBoolean(reader("IsDisabilityRelated").ToString())
            ' The location code goes into an Id attribute rather than inner text, unlike the other
            ' flags here.
            xmllocation.SetAttribute("Id", reader("LocationCode"))
            xmlhousing.InnerText = Convert.ToBoolean(reader("IsStudentHousing").ToString())
            xmlOther.InnerText = Convert.ToBoolean(reader("IsOther").ToString())
        End If
        'Read clery people information
        reader.NextResult()
        ' Offenders are named by position in the result set, so the first row becomes "Person 1",
        ' the second "Person 2", and so on.
        Dim i As Integer = 1
        While reader.Read
            xmlPerson = xmldoc.CreateElement("Person")
            xmlPerson.SetAttribute("Id", reader.Item("pk_CleryIncidentOffender"))
            ' IsUpdatedDB "True" and IsDeleted "False" mark the person as an existing, live
            ' database row.
            xmlPerson.SetAttribute("IsUpdatedDB", "True")
            xmlPerson.SetAttribute("IsDeleted", "False")

            Dim xmlname As XmlElement
            xmlname = xmldoc.CreateElement("Name")
            xmlname.InnerText = "Person " + i.ToString
            xmlPerson.AppendChild(xmlname)
            xmlPersonAlchol = xmldoc.CreateElement("Alcohol")
            xmlPersonAlcholArrested = xmldoc.CreateElement("Arrested")
            xmlPersonAlcholReferred = xmldoc.CreateElement("Referred")
            ' The column text is parsed with Convert.ToBoolean, and assigning the Boolean to
            ' InnerText turns it into "True" or "False". A DBNull column gives "", which
            ' Convert.ToBoolean rejects with a FormatException.
            xmlPersonAlcholArrested.InnerText = Convert.ToBoolean(reader("IsAlchArrest").ToString())
            xmlPersonAlcholReferred.InnerText = Convert.ToBoolean(reader("IsAlchRefer").ToString())
            xmlPersonAlchol.AppendChild(xmlPersonAlcholArrested)
            xmlPersonAlchol.AppendChild(xmlPersonAlcholReferred)
            xmlPerson.AppendChild(xmlPersonAlchol)

            xmlPersonDrug = xmldoc.CreateElement("Drug")
            xmlPersonDrugArrested = xmldoc.CreateElement("Arrested")
            xmlPersonDrugReferred = xmldoc.CreateElement("Referred")
            xmlPersonDrugArrested.InnerText = Convert.ToBoolean(reader("IsDrugArrest").ToString())
            xmlPersonDrugReferred.InnerText = Convert.ToBoolean(reader("IsDrugRefer").ToString())
            xmlPersonDrug.AppendChild(xmlPersonDrugArrested)
            xmlPersonDrug.AppendChild(xmlPersonDrugReferred)
            xmlPerson.AppendChild(xmlPersonDrug)

            xmlPersonWeapon = xmldoc.CreateElement("Weapon")
            xmlPersonWeaponArrested = xmldoc.CreateElement("Arrested")
            xmlPersonWeaponReferred = xmldoc.CreateElement("Referred")
            xmlPersonWeaponArrested.InnerText = Convert.ToBoolean(reader("IsWeaponArrest").ToString())
            xmlPersonWeaponReferred.InnerText = Convert.ToBoolean(reader("IsWeaponRefer").ToString())
            xmlPersonWeapon.AppendChild(xmlPersonWeaponArrested)
            xmlPersonWeapon.AppendChild(xmlPersonWeaponReferred)
            xmlPerson.AppendChild(xmlPersonWeapon)
            xmloffenderList.AppendChild(xmlPerson)

            i = i + 1

        End While

        'read clery crime information
        reader.NextResult()
        ' Crimes come from the fifth result set. Each crime keeps its key in Id and its code and
        ' description as child elements.
        While reader.Read
            xmlcrime = xmldoc.CreateElement("Crime")
            xmlcrime.SetAttribute("Id", reader.Item("pk_CleryIncidentCrime"))
            xmlcrime.SetAttribute("IsUpdatedDB", "True")
            xmlcrime.SetAttribute("IsDeleted", "False")
            Dim xmlCrimeCode As XmlElement
            Dim xmlCrimeDesc As XmlElement
            xmlCrimeCode = xmldoc.CreateElement("CrimeCode")
            xmlCrimeDesc = xmldoc.CreateElement("CrimeDesc")
            xmlCrimeCode.InnerText = reader.Item("CrimeCodeDesc")
            ' The crime code sits in the Id attribute, while the code's description goes into the
            ' element's text.
            xmlCrimeCode.SetAttribute("Id", reader.Item("CrimeCode"))
            xmlCrimeDesc.InnerText = reader.Item("CrimeDesc")
            xmlcrime.AppendChild(xmlCrimeCode)
            xmlcrime.AppendChild(xmlCrimeDesc)
            xmlcrimelist.AppendChild(xmlcrime)
        End While
        ' The reader and connection are closed here on success. The Finally block tests IsClosed
        ' and State, so it only closes what an exception left open.
        reader.Close()
        Sqlconnection1.Close()
        Finally
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
        ' The append order fixes the element order of the returned XML. It runs after the Try, so
        ' when a query fails the exception leaves the method before anything is returned.
        xmlSection.AppendChild(xmlnoClery)
        xmlSection.AppendChild(xmlyesClery)
        xmlSection.AppendChild(xmllocation)
        xmlSection.AppendChild(xmlhousing)
        xmlSection.AppendChild(xmlOther)
        xmlSection.AppendChild(xmlRace)
        xmlSection.AppendChild(xmlGender)
        xmlSection.AppendChild(xmlReligion)
        xmlSection.AppendChild(xmlOreintation)
        xmlSection.AppendChild(xmlEthinicity)
        xmlSection.AppendChild(xmlDisability)
        xmlSection.AppendChild(xmlcrimelist)
        xmlSection.AppendChild(xmloffenderList)
        xmlAlchol.AppendChild(xmlAlcholArrested)
        xmlAlchol.AppendChild(xmlAlcholReferred)
        xmlNoOffenceList.AppendChild(xmlAlchol)
        xmlDrug.AppendChild(xmlDrugArrested)
        xmlDrug.AppendChild(xmlDrugReferred)
        xmlNoOffenceList.AppendChild(xmlDrug)
        xmlWeapon.AppendChild(xmlWeaponArrested)
        xmlWeapon.AppendChild(xmlWeaponReferred)
        xmlNoOffenceList.AppendChild(xmlWeapon)
        xmlSection.AppendChild(xmlNoOffenceList)
        xmlSection.AppendChild(xmlMarkClery)
        ' xmlSection is never added to xmldoc, but OuterXml still serializes a detached element
        ' and its children.
        Return (xmlSection.OuterXml)

    End Function

#End Region

#Region "Animals"
    ''' <summary>
    ''' Builds an Animals element with one Animal per row of ReportAnimalList. For each animal it
    ''' reads the detail row, then its cautions, then its digital media, which goes into the
    ''' caller's xmlDigitalMedia element.
    ''' </summary>
    Public Function LoadAnimalXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String
        Dim sqlCmdr As SqlCommand = New SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing

        Dim sqlCmdr1 As SqlCommand = New SqlCommand
        Dim reader1 As SqlClient.SqlDataReader = Nothing

        Dim sqlCmdr2 As SqlCommand = New SqlCommand
        Dim reader2 As SqlClient.SqlDataReader = Nothing

        ' Three connections are needed because the queries are nested. The list reader stays open
        ' on Sqlconnection1 while details run on Sqlconnection2, and the detail reader stays open
        ' on Sqlconnection2 while cautions run on Sqlconnection3.
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        Sqlconnection2.ConnectionString = Application.Item("SQLConnectionString")
        Sqlconnection3.ConnectionString = Application.Item("SQLConnectionString")

        'Command to read Animal Information
        sqlCmdr.CommandText = "dbo.[ReportAnimalList]"
        sqlCmdr.CommandType = CommandType.StoredProcedure
        sqlCmdr.Connection = Sqlconnection1

        sqlCmdr.Parameters.Clear()
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmdr.Parameters
            .Item(0).Value = New Guid(ReportId)

        End With

        Dim xmldoc As XmlDocument = New XmlDocument
        Dim xmlAnimal As XmlElement
        Dim xmlAnimalMain As XmlElement

        Dim xmlName As XmlElement
        Dim xmlSpecies As XmlElement
        Dim xmlBreed As XmlElement
        Dim xmlHairLenght As XmlElement
        Dim xmlHairColor As XmlElement
        Dim xmlSex As XmlElement
        Dim xmlAltered As XmlElement
        Dim xmlTag As XmlElement
        Dim xmlTattos As XmlElement

        Dim xmlHasChipProvidor As XmlElement
        Dim xmlChipProvidor As XmlElement
        Dim xmlChipNumber As XmlElement
        Dim xmlOwner As XmlElement

        Dim xmlHasOffense As XmlElement
        Dim xmlTicketOffense As XmlElement
        Dim xmlTicketNumber As XmlElement

        Dim xmlTicketDateTime As XmlElement
        Dim xmlTicketDate As XmlElement
        Dim xmlTicketTime As XmlElement
        Dim xmlcaution As XmlElement


        xmlAnimalMain = xmldoc.CreateElement("Animals")


        Try
        Sqlconnection1.Open()
        reader = sqlCmdr.ExecuteReader
        While reader.Read
            sqlCmdr1.CommandText = "dbo.[AnimalGetByEntityId]"
            sqlCmdr1.CommandType = CommandType.StoredProcedure
            sqlCmdr1.Connection = Sqlconnection2
            ' Sqlconnection2 is opened and closed once per animal, so it must be closed before the
            ' next loop pass reaches Open again.
            Sqlconnection2.Open()
            sqlCmdr1.Parameters.Clear()

            sqlCmdr1.Parameters.Add(New SqlClient.SqlParameter("@AnimalId", SqlDbType.Int, 4))
            sqlCmdr1.Parameters(0).Value = reader.Item("pk_Animal")


            reader1 = sqlCmdr1.ExecuteReader

            ' The child elements are made new for each animal. When the detail query returns no
            ' row, the Animal is still appended with empty children and no Id attribute.
            xmlAnimal = xmldoc.CreateElement("Animal")
            xmlName = xmldoc.CreateElement("Name")
            xmlTag = xmldoc.CreateElement("Tag")
            xmlSpecies = xmldoc.CreateElement("AnimalType")
            xmlBreed = xmldoc.CreateElement("AnimalBreed")
            xmlHairLenght = xmldoc.CreateElement("HairLength")
            xmlHairColor = xmldoc.CreateElement("AnimalHairColor")
            xmlSex = xmldoc.CreateElement("Sex")
            xmlAltered = xmldoc.CreateElement("Altered")
            xmlTattos = xmldoc.CreateElement("Tattoo")

            xmlHasChipProvidor = xmldoc.CreateElement("HasChipProvider")
            xmlChipProvidor = xmldoc.CreateElement("ChipProviderName")
            xmlChipNumber = xmldoc.CreateElement("ChipNumber")
            xmlOwner = xmldoc.CreateElement("Owner")

            xmlHasOffense = xmldoc.CreateElement("HasOffense")
            xmlTicketOffense = xmldoc.CreateElement("TicketOffense")
            xmlTicketNumber = xmldoc.CreateElement("TicketNumber")
            xmlTicketDateTime = xmldoc.CreateElement("TicketDateTime")
            xmlTicketDate = xmldoc.CreateElement("Date")
            xmlTicketTime = xmldoc.CreateElement("Time")

            xmlcaution = xmldoc.CreateElement("Cautions")

            If reader1.Read Then
                ' The Id comes from the list reader's key, not from the detail row.
                xmlAnimal.SetAttribute("Id", reader.Item("pk_Animal").ToString())

                xmlAnimal.SetAttribute("IsNewAnimal", "False")

                xmlAnimal.SetAttribute("IsDeleted", "False")
                xmlAnimal.SetAttribute("ImageId", "")

                ' Each lookup column is copied only when it is not null, so a missing value leaves
                ' its element without an Id attribute rather than holding an empty one.
                If reader1.Item("fk_AnimalType") IsNot DBNull.Value Then
                    xmlSpecies.SetAttribute("Id", reader1.Item("fk_AnimalType"))
                End If

                If reader1.Item("fk_AnimalBreed") IsNot DBNull.Value Then

                    xmlBreed.SetAttribute("Id", reader1.Item("fk_AnimalBreed"))
                End If
                If reader1.Item("fk_AnimalHairColor") IsNot DBNull.Value Then
                    xmlHairColor.SetAttribute("Id", reader1.Item("fk_AnimalHairColor"))
                End If
                If reader1.Item("fk_HairLength") IsNot DBNull.Value Then
                    xmlHairLenght.SetAttribute("Id", reader1.Item("fk_HairLength"))
                End If
                If reader1.Item("fk_Sex") IsNot DBNull.Value Then
                    xmlSex.SetAttribute("Id", reader1.Item("fk_Sex"))
                End If
                If reader1.Item("Altered") IsNot DBNull.Value Then
                    xmlAltered.SetAttribute("Id", reader1.Item("Altered"))
                End If

                If reader1.Item("Name") IsNot DBNull.Value Then
                    xmlName.InnerText = reader1.Item("Name")
                End If
                If reader1.Item("Tag") IsNot DBNull.Value Then
                    xmlTag.InnerText = reader1.Item("Tag")
                End If
                If reader1.Item("Tattoo") IsNot DBNull.Value Then
                    xmlTattos.InnerText = reader1.Item("Tattoo")
                End If

                ' The chip flag is written as an Id attribute, while the chip number and provider
                ' name are written as text.
                If reader1.Item("HasChipProvidor") IsNot DBNull.Value Then
                    xmlHasChipProvidor.SetAttribute("Id", reader1.Item("HasChipProvidor"))
                End If

                If reader1.Item("ChipNumber") IsNot DBNull.Value Then
                    xmlChipNumber.InnerText = reader1.Item("ChipNumber")
                End If
                If reader1.Item("ChipProvidorName") IsNot DBNull.Value Then
                    xmlChipProvidor.InnerText = reader1.Item("ChipProvidorName")
                End If
                If reader1.Item("Owner") IsNot DBNull.Value Then
                    xmlOwner.InnerText = reader1.Item("Owner")
                End If

                If reader1.Item("Offence") IsNot DBNull.Value Then
                    xmlHasOffense.SetAttribute("Id", reader1.Item("Offence"))
                End If

                If reader1.Item("TicketOffense") IsNot DBNull.Value Then
                    xmlTicketOffense.InnerText = reader1.Item("TicketOffense")
                End If
                If reader1.Item("TicketNumber") IsNot DBNull.Value Then
                    xmlTicketNumber.InnerText = reader1.Item("TicketNumber")
                End If
                If reader1.Item("TicketDateTime") IsNot DBNull.Value Then
                    ' The value is turned into text and parsed back using the current culture. The
                    ' date part is shown in the short date format, and TimeOfDay gives a time of
                    ' day such as "14:05:00".
                    xmlTicketDate.InnerText = Date.Parse(reader1.Item("TicketDateTime")).ToShortDateString

                    xmlTicketTime.InnerText = Date.Parse(reader1.Item("TicketDateTime")).TimeOfDay.ToString
                End If

                ' Cautions are queried only when a detail row was found, and they run on
                ' Sqlconnection3 while reader1 is still open.
                sqlCmdr2.CommandText = "dbo.[AnimalCautionGet]"
                sqlCmdr2.Connection = Sqlconnection3
                sqlCmdr2.CommandType = CommandType.StoredProcedure
                sqlCmdr2.Parameters.Clear()
                sqlCmdr2.Parameters.Add(New SqlClient.SqlParameter("@AnimalId", SqlDbType.Int, 4))
                sqlCmdr2.Parameters(0).Value = reader.Item("pk_Animal")


                Sqlconnection3.Open()
                reader2 = sqlCmdr2.ExecuteReader
                Dim xmlcautinital As XmlElement
                While reader2.Read
                    xmlcautinital = xmldoc.CreateElement("Caution")
                    ' Each caution keeps its key in Id, is marked as an existing undeleted row,
                    ' and holds its note as text.
                    xmlcautinital.SetAttribute("Id", reader2("AnimalUseCautionId"))

                    xmlcautinital.SetAttribute("IsUpdatedDB", "True")
                    xmlcautinital.SetAttribute("IsDeleted", "False")

                    xmlcautinital.InnerText = reader2("Note")
                    xmlcaution.AppendChild(xmlcautinital)
                End While
                reader2.Close()
                Sqlconnection3.Close()
            End If
            ' Closing reader1 and Sqlconnection2 inside the loop lets the next animal reopen them.
            reader1.Close()
            Sqlconnection2.Close()

            xmlAnimal.AppendChild(xmlName)
            xmlAnimal.AppendChild(xmlTag)
            xmlAnimal.AppendChild(xmlSpecies)
            xmlAnimal.AppendChild(xmlBreed)
            xmlAnimal.AppendChild(xmlHairLenght)
            xmlAnimal.AppendChild(xmlHairColor)
            xmlAnimal.AppendChild(xmlSex)
            xmlAnimal.AppendChild(xmlAltered)
            xmlAnimal.AppendChild(xmlTattos)
            xmlAnimal.AppendChild(xmlHasChipProvidor)
            xmlAnimal.AppendChild(xmlChipProvidor)
            xmlAnimal.AppendChild(xmlChipNumber)
            xmlAnimal.AppendChild(xmlOwner)

            xmlAnimal.AppendChild(xmlHasOffense)
            xmlAnimal.AppendChild(xmlTicketOffense)
            xmlAnimal.AppendChild(xmlTicketNumber)
            ' Date and Time are nested under TicketDateTime and stay empty when the ticket time
            ' was null.
            xmlTicketDateTime.AppendChild(xmlTicketDate)
            xmlTicketDateTime.AppendChild(xmlTicketTime)
            xmlAnimal.AppendChild(xmlTicketDateTime)
            xmlAnimal.AppendChild(xmlcaution)
            xmlAnimalMain.AppendChild(xmlAnimal)
            ' Media for this animal is loaded under item type 121 while the list reader on
            ' Sqlconnection1 is still open. That works because LoadDigitalMedia uses
            ' Sqlconnection4.
            LoadDigitalMedia(reader.Item("pk_Animal").ToString(), 121, xmlDigitalMedia)
        End While
        reader.Close()
        Sqlconnection1.Close()
        Finally
            ' Readers are closed from the innermost outward, before their connections, and only
            ' what is still open is touched.
            If Not reader2 Is Nothing AndAlso Not reader2.IsClosed Then
                reader2.Close()
            End If
            If Not reader1 Is Nothing AndAlso Not reader1.IsClosed Then
                reader1.Close()
            End If
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If Sqlconnection3.State = ConnectionState.Open Then
                Sqlconnection3.Close()
            End If
            If Sqlconnection2.State = ConnectionState.Open Then
                Sqlconnection2.Close()
            End If
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
        Return (xmlAnimalMain.OuterXml)

    End Function


    ''' <summary>
    ''' Appends one Files element for ParentId and ItemType to xmlDigitalMedia, holding a File child
    ''' per DigitalMediaGet row whose text is the stored file as Base64.
    ''' </summary>
    Public Sub LoadDigitalMedia(ByVal ParentId As String, ByVal ItemType As Integer, ByVal xmlDigitalMedia As XmlElement)
        Dim sqlCmd As SqlCommand = New SqlCommand
        Dim dataReader As SqlDataReader = Nothing
        Dim fileContents As String
        Sqlconnection4.ConnectionString = Application.Item("SQLConnectionString")

        sqlCmd.CommandText = "dbo.[DigitalMediaGet]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = Sqlconnection4

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@parentID", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_ItemType", SqlDbType.Int, 4))
        ' GetLastItem is sent as 0.
        sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@GetLastItem", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Item(0).Value = Session.Item("userguid")
        sqlCmd.Parameters.Item(1).Value = ParentId
        sqlCmd.Parameters.Item(2).Value = ItemType
        sqlCmd.Parameters.Item(3).Value = 0

        Try
            Sqlconnection4.Open()
            dataReader = sqlCmd.ExecuteReader()

            Dim xmlElementfiles As Xml.XmlElement = LoadXmlDocument.CreateElement("Files")
            ' The Files element is appended even when the query returns no rows. An item with no
            ' media therefore still yields an empty Files element carrying its ParentId and
            ' ItemType.
            xmlElementfiles.SetAttribute("ParentId", ParentId)
            xmlElementfiles.SetAttribute("ItemType", ItemType)

            Do While dataReader.Read()
                Dim xmlElementFile As Xml.XmlElement = LoadXmlDocument.CreateElement("File")
                xmlElementFile.SetAttribute("Id", dataReader("pk_DigitalMedia").ToString())
                xmlElementFile.SetAttribute("FileName", "")
                xmlElementFile.SetAttribute("Extension", dataReader("Extension").ToString())
                xmlElementFile.SetAttribute("ItemType", ItemType)
                xmlElementFile.SetAttribute("Title", dataReader.Item("Title"))

                xmlElementFile.SetAttribute("IsDeleted", "False")
                xmlElementFile.SetAttribute("IsNew", "False")
                xmlElementFile.SetAttribute("Description", dataReader("Detail"))
                ' The stored file name is the media key plus its extension. For example, key 42
                ' with extension "jpg" gives "42.jpg". The group comes from xmlDigitalMedia's
                ' GroupId attribute, and GetAttribute returns "" when that attribute is missing,
                ' which GetBase64FromFile maps to group -1.
                fileContents = GetBase64FromFile(dataReader("pk_DigitalMedia").ToString() + "." + dataReader("Extension").ToString(), xmlDigitalMedia.GetAttribute("GroupId"))
                xmlElementFile.InnerText = fileContents
                xmlElementfiles.AppendChild(xmlElementFile)
            Loop

            ' This appends into the caller's element, so repeated calls for several animals or
            ' entities add a new Files element each time.
            xmlDigitalMedia.AppendChild(xmlElementfiles)

            dataReader.Close()
        Finally
            If Not dataReader Is Nothing Then
                If Not dataReader.IsClosed Then
                    dataReader.Close()
                End If
            End If

            If Sqlconnection4.State = ConnectionState.Open Then
                Sqlconnection4.Close()
            End If
        End Try
    End Sub

#End Region

#Region "CustomField"

    ''' <summary>
    ''' Returns a CustomFields element with one Field per row of CustomFieldValuesGet for the
    ''' report's group. Each Field holds the field key, its value and a control type name.
    ''' </summary>
    Public Function LoadCustomFieldXml(ByVal strReportId As String) As String

        Dim sqlCmd As SqlCommand = New SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim groupId As Integer
        ' fetch group information
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        ' The Guid is boxed once and used both for the group lookup and as the command parameter.
        Dim reportGuid As Object = New Guid(strReportId)
        ' The session must hold a ZENMERELPermissions object under "LoggedInUser"; it is kept in
        ' the LoggedInuser field.
        LoggedInuser = Session.Item("LoggedInUser")
        ' The group is taken from the logged-in user's permissions for this report, not from
        ' ReportGroupID.
        groupId = LoggedInuser.GetGroupID(reportGuid)


        With sqlCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[dbo].[CustomFieldValuesGet]"
            .Parameters.Add("@GroupId", SqlDbType.Int, 4)
            .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)
            .Parameters.Item(0).Value = groupId
            .Parameters.Item(1).Value = reportGuid
        End With

        Dim xmldoc As XmlDocument = New XmlDocument
        Dim xmlCustomField As XmlElement
        Dim xmlcustomfields As XmlElement

        xmlcustomfields = xmldoc.CreateElement("CustomFields")
        Dim strtype As String = Nothing

        Try
            Sqlconnection1.Open()
            reader = sqlCmd.ExecuteReader

            While reader.Read
                xmlCustomField = xmldoc.CreateElement("Field")
                xmlCustomField.SetAttribute("Id", reader("pk_CustomField").ToString())
                xmlCustomField.SetAttribute("Value", reader("value").ToString())

                ' The match is exact and case-sensitive. For example, "DROPDOWN" gives
                ' "ZENMERELDropDown", and "Dropdown" or any other type falls to Case Else, which
                ' gives Nothing.
                Select Case reader("FieldType").ToString()
                    Case ("TEXTBOX")
                        strtype = "ZENMERELTextBox"
                    Case ("DROPDOWN")
                        strtype = "ZENMERELDropDown"

                    Case ("CHECKBOX")
                        strtype = "ZENMERELCheckbox"
                    Case Else
                        strtype = Nothing
                End Select
                xmlCustomField.SetAttribute("Type", strtype)
                ' ClientID is written empty here.
                xmlCustomField.SetAttribute("ClientID", "")

                xmlcustomfields.AppendChild(xmlCustomField)

            End While
        Finally
            ' Close is called whenever a reader exists. Closing an already closed reader does no
            ' harm, so no IsClosed test is needed.
            If Not reader Is Nothing Then
                reader.Close()
            End If

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        Return (xmlcustomfields.OuterXml)
    End Function

#End Region

#Region "Entity"
    ''' <summary>
    ''' Returns a Contacts element with one Contact per row of ReportEntityList. Each Contact is
    ''' filled by LoadEntitySingleXml while the entity reader is still open on Sqlconnection2.
    ''' </summary>
    Public Function LoadEntityXml(ByVal ReportId As String, ByVal xmlDigitalMedia As XmlElement) As String

        Dim sqlCmdr As SqlCommand = New SqlCommand
        sqlCmdr.CommandText = "dbo.[ReportEntityList]"
        sqlCmdr.CommandType = CommandType.StoredProcedure
        Dim reader As SqlClient.SqlDataReader = Nothing
        Sqlconnection2.ConnectionString = Application.Item("SQLConnectionString")
        sqlCmdr.Connection = Sqlconnection2
        sqlCmdr.Parameters.Clear()
        sqlCmdr.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        With sqlCmdr.Parameters
            .Item(0).Value = New Guid(ReportId)
        End With

        Dim xmlDoc As XmlDocument = New XmlDocument
        Dim xmlEntities As XmlElement = xmlDoc.CreateElement("Contacts")

        Try
            Sqlconnection2.Open()
            reader = sqlCmdr.ExecuteReader
            While reader.Read()
                ' The key is passed as Object and turned into a string by LoadEntitySingleXml. The
                ' same xmlDoc is passed so every Contact is created in the document that owns
                ' xmlEntities.
                LoadEntitySingleXml(xmlDoc, reader("pk_entity"), xmlEntities, xmlDigitalMedia)
            End While
        Finally
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If

            If Sqlconnection2.State = ConnectionState.Open Then
                Sqlconnection2.Close()
            End If
        End Try

        ' As with the other loaders, the root stays detached from xmlDoc and only its OuterXml is
        ' returned.
        Return (xmlEntities.OuterXml)
    End Function

    ''' <summary>
    ''' Appends one Contact element for the entity to xmlEntities, holding its phones, addresses,
    ''' other names, cautions, known associates, distinguishing features, other id numbers and the
    ''' officer force used, each read by its loader.
    ''' </summary>
    Public Sub LoadEntitySingleXml(ByVal xmlDoc As XmlDocument, ByVal entityid As Object, ByVal xmlEntities As XmlElement, ByVal xmlDigitalMedia As XmlElement)
        Dim xmlContact As XmlElement = xmlDoc.CreateElement("Contact")
        Dim xmlPhones As XmlElement = xmlDoc.CreateElement("Phones")
        Dim xmlAddresses As XmlElement = xmlDoc.CreateElement("Addresses")
        Dim xmlNickNames As XmlElement = xmlDoc.CreateElement("NickNames")
        Dim xmlCautions As XmlElement = xmlDoc.CreateElement("Cautions")
        Dim xmlKnownAssociates As XmlElement = xmlDoc.CreateElement("KnownAssociates")
        Dim xmlDistinguishingFeatures As XmlElement = xmlDoc.CreateElement("DistinguishingFeatures")
        Dim xmlOtherIdNumbers As XmlElement = xmlDoc.CreateElement("OtherIdNumbers")
        Dim xmlOfficerForceUsed As XmlElement = xmlDoc.CreateElement("OfficerForceUsed")

        ' The entity key goes into the Contact's Id attribute, and the same string is passed to
        ' each section loader.
        xmlContact.SetAttribute("Id", entityid.ToString())
        ' Each loader receives its container and the shared document. The containers are appended
        ' below whether or not the loaders added anything.
        LoadPhoneDataXml(xmlPhones, xmlDoc, entityid.ToString())
        LoadAddressDataXml(xmlAddresses, xmlDoc, entityid.ToString())
        LoadAliasDataXml(xmlNickNames, xmlDoc, entityid.ToString())
        LoadCautionDataXml(xmlCautions, xmlDoc, entityid.ToString())
        LoadAssociatesDataXml(xmlKnownAssociates, xmlDoc, entityid.ToString())
        LoadFeaturesDataXml(xmlDistinguishingFeatures, xmlDoc, entityid.ToString())
        LoadOtherIDSDataXml(xmlOtherIdNumbers, xmlDoc, entityid.ToString())
        LoadOfficerForceXml(xmlOfficerForceUsed, xmlDoc, entityid.ToString())

        ' This order is the order of the sections inside each Contact.
        xmlContact.AppendChild(xmlPhones)
        xmlContact.AppendChild(xmlAddresses)
        xmlContact.AppendChild(xmlNickNames)
        xmlContact.AppendChild(xmlCautions)
        xmlContact.AppendChild(xmlKnownAssociates)
        xmlContact.AppendChild(xmlDistinguishingFeatures)
        xmlContact.AppendChild(xmlOtherIdNumbers)
        xmlContact.AppendChild(xmlOfficerForceUsed)
        xmlEntities.AppendChild(xmlContact)
    End Sub

#End Region

#Region " Delegate Declarations "


    ' Event fired when the Delete button is clicked
    Public Delegate Sub ReportDeleteEventHandler()

    ' Event fired when the Save button is clicked
    Public Delegate Sub ReportSaveEventHandler()


    ''' <summary>
    ''' Like the other delegates here, it takes no arguments, so the raising code passes no state
    ''' with the event.
    ''' </summary>
    Public Delegate Sub ReportFinishEventHandler()

    ' Event fired when the Close button is clicked
    Public Delegate Sub ReportCloseEventHandler()

    Public Delegate Sub ReportMarkCompleteEventHandler()

    Public Delegate Sub ReportMarkCancelEventHandler()

    ''' <summary>
    ''' Used by NavigateSave, which is raised when the menu asks for a save before navigating.
    ''' </summary>
    Public Delegate Sub NavigateSaveEventHandler()

    Public Delegate Sub SaveAndPrintTrespassInfoEventHandler()

    Public Delegate Sub SideButtonAddRelativeEventHandler()
    Public Delegate Sub SideButtonCancelTicketEventHandler()
    Public Delegate Sub SideButtonDeleteClickEventHandler()
    Public Delegate Sub SideButtonEditEventHandler()
    Public Delegate Sub SideButtonMarkPaidEventHandler()
    Public Delegate Sub SideButtonMarkUnpaidEventHandler()
    Public Delegate Sub SideButtonReleasePropertyEventHandler()
    Public Delegate Sub SideButtonSaveClickEventHandler()

#End Region


    ''' <summary>
    ''' Its text and link are set only when a report id is known, by LoadSupplementDataCount and
    ''' Page_Load.
    ''' </summary>
    Protected WithEvents hykSupplementIn As System.Web.UI.WebControls.HyperLink

#Region " Enumerations "
    ''' <summary>
    ''' Reads the row for ReportGroupID from GroupInformationGet and sets the three group flags by
    ''' whether columns 1, 5 and 7 hold a value. Column order in the procedure's result therefore
    ''' matters. When no row comes back, the flags keep their earlier values.
    ''' </summary>
    Sub LoadGroupInfo()
        Dim objConn As New SqlConnection(CStr(Page.Application("SQLConnectionString")))
        Dim objReader As SqlDataReader
        Dim objCommandGet As New SqlCommand

        objCommandGet = New SqlCommand
        objCommandGet.CommandText = "dbo.[GroupInformationGet]"
        objCommandGet.CommandType = CommandType.StoredProcedure
        objCommandGet.Connection = objConn
        objCommandGet.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        objCommandGet.Parameters.Item(0).Value = ReportGroupID
        objConn.Open()
        ' CommandBehavior.CloseConnection ties objConn to the reader, so the objReader.Close at
        ' the end also closes the connection.
        objReader = objCommandGet.ExecuteReader(CommandBehavior.CloseConnection)


        If objReader.Read() = True Then
            ' Only null versus non-null matters here. Any stored value, including 0, sets the flag
            ' to True, while DBNull sets it to False.
            If objReader(1) IsNot DBNull.Value Then
                HasGroupLocation = True
            Else
                HasGroupLocation = False
            End If
            If objReader(5) IsNot DBNull.Value Then
                HasGroupIncidentType = True
            Else
                HasGroupIncidentType = False
            End If
            If objReader(7) IsNot DBNull.Value Then
                HasGroupViolation = True
            Else
                HasGroupViolation = False
            End If
        End If
        objReader.Close()
    End Sub
    ''' <summary>
    ''' Counts the reports this report is a supplement to and puts the count in the link text. It
    ''' uses Sqlconnection1, so Page_Load must set its connection string first.
    ''' </summary>
    Private Sub LoadSupplementDataCount()

        Dim objCommand As New SqlCommand


        objCommand.CommandText = "dbo.[ReportSupplementalToList]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = Sqlconnection1
        objCommand.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        ' ReportId is parsed into a Guid again here, so the same GUID format rule as in Page_Load
        ' applies.
        objCommand.Parameters.Item(0).Value = New Guid(ReportId.ToString)

        Try
            Sqlconnection1.Open()
            objCommand.ExecuteNonQuery()


            Dim dtStagingTable As DataTable
            Dim sdaStagingAdapter As SqlDataAdapter

            dtStagingTable = New DataTable("T")
            sdaStagingAdapter = New SqlDataAdapter(objCommand)
            ' Fill runs the command and copies every row into the table. The count comes from
            ' those rows, not from ExecuteNonQuery. Because the connection was already open, Fill
            ' leaves it open, and the Finally block closes it.
            sdaStagingAdapter.Fill(dtStagingTable)
            ' For example, three rows give "Supplement to (3) Reports", and no rows give
            ' "Supplement to (0) Reports".
            hykSupplementIn.Text = "Supplement to (" & dtStagingTable.Rows.Count & ") Reports"
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Cuts the text to at most 16 characters. For example, a 20-character recorder name keeps its
    ''' first 16 characters and "Abcde" comes back unchanged. A Nothing argument throws on the
    ''' Length check.
    ''' </summary>
    Private Function FormatText(ByVal strRecorder As String) As String
        Dim strWorkString As Object = String.Empty
        If strRecorder.Length > 16 Then
            strWorkString = strRecorder.Substring(0, 16).ToString()
        Else
            strWorkString = strRecorder
        End If
        Return CStr(strWorkString)
    End Function

#End Region

#Region " Data Classes "

    ''' <summary>
    ''' Holds the settings of one screen field. Each property only reads or writes its backing
    ''' field, with no checks or side effects.
    ''' </summary>
    Private Class Field

        ''' <summary>
        ''' The string fields start as Nothing and the Boolean fields as False until set.
        ''' </summary>
        Private _ControlName As String
        Private _ControlId As String
        Private _ControlType As String
        Private _IsRequired As Boolean
        Private _IsVisible As Boolean
        Private _ControlLabelId As String
        Private _CustomLabel As String

        ''' <summary>
        ''' The underlying field name from the database.
        ''' </summary>
        Public Property ControlName() As String
            Get
                Return _ControlName
            End Get
            Set(ByVal Value As String)
                _ControlName = Value
            End Set
        End Property

        ''' <summary>
        ''' UniqueIdentifier of the database record
        ''' that contains information about this field
        ''' for the current process.
        ''' </summary>
        Public Property ControlId() As String
            Get
                Return _ControlId
            End Get
            Set(ByVal Value As String)
                _ControlId = Value
            End Set
        End Property

        ''' <summary>
        ''' The type of control.
        ''' </summary>
        Public Property ControlType() As String
            Get
                Return _ControlType
            End Get
            Set(ByVal Value As String)
                _ControlType = Value
            End Set
        End Property

        ''' <summary>
        ''' Is this field visible to the user.
        ''' </summary>
        Public Property IsVisible() As Boolean
            Get
                Return _IsVisible
            End Get
            Set(ByVal Value As Boolean)
                _IsVisible = Value
            End Set
        End Property

        ''' <summary>
        ''' Is this field required to successfully complete the process.
        ''' </summary>
        Public Property IsRequired() As Boolean
            Get
                Return _IsRequired
            End Get
            Set(ByVal Value As Boolean)
                _IsRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' The UniqueIdentifier of the ControlLabelId
        ''' for the current Field and Process.
        ''' </summary>
        Public Property ControlLabelId() As String
            Get
                Return _ControlLabelId
            End Get
            Set(ByVal value As String)
                _ControlLabelId = value
            End Set
        End Property

        ''' <summary>
        ''' Currently active custom label for this field and process.
        ''' </summary>
        Public Property CustomLabel() As String
            Get
                Return _CustomLabel
            End Get
            Set(ByVal value As String)
                _CustomLabel = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Every value is given explicitly and the list is not in numeric order. For example,
    ''' ZENMERELTreeIncident = 26 is listed after 28. Compare members by name or value, never by
    ''' position. Visual Basic accepts duplicate enum values without complaint, so a new member must
    ''' take an unused number such as 48 or 49 to avoid making two names equal.
    ''' </summary>
    Public Enum ControlType
        ZENMERELTextBox = 1
        ZENMERELDropDown = 2
        ZENMERELDropDownTree = 3
        ZENMERELCheckBox = 4
        ZENMERELDatePicker = 5
        ZENMERELTimePicker = 6
        ZENMERELDateTimePicker = 7
        ZENMERELTree = 8
        ZENMERELBanner = 9
        ZENMERELNewTimePicker = 22
        ZENMERELQuickDateRange = 23
        ZENMERELAgency = 27
        ZENMERELForce = 28
        ZENMERELTreeIncident = 26
        ZENMERELAutoTypeTextbox = 30
        ZENMERELQuickDate = 32
        ZENMERELAutoTypeTextBoxLocation = 33
        ZENMERELAutoTypeTextBoxLocationButton = 36
        ZENMERELAutoTypeTextBoxIncidentTypesButton = 37
        ZENMERELAutoTypeTextBoxIncidentTypes = 35
        ZENMERELAutoTypeTextBoxLocationLabel = 38
        ZENMERELAutoTypeTextBoxIncidentTypesLabel = 39
        ZENMERELForceButton = 40
        ZENMERELAgencyButton = 41
        ZENMERELAutotypetextboxButton = 42
        ZENMERELAutotypetextboxLabel = 43
        ZENMERELAutotypetextboxFineAmountLabel = 44
        ZENMERELTreeQuickCodeLabel = 45
        ZENMERELTreeIncidentQuickCodeLabel = 46
        ZENMERELTreeIncidentIncidentLabel = 47
        ZENMERELTreeLocation = 59
        ''' <summary>
        ''' The plain web control kinds are spread across 10–16, 24, 25, 29, 34, 58 and 60 instead
        ''' of one block.
        ''' </summary>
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
        ImageButton = 58
        Panel = 60

        ''' <summary>
        ''' The HTML input kinds take 17–21, plus 31 for file input.
        ''' </summary>
        HtmlTextBox = 17
        HtmlDropDown = 18
        HtmlCheckBox = 19
        HtmlRadioButton = 20
        HtmlButton = 21
        HtmlFileInput = 31
        ''' <summary>
        ''' The side button kinds take the block 50–56, and TabStripTab takes 57.
        ''' </summary>
        SideButtonSave = 50
        SideButtonDelete = 51
        SideButtonRelease = 52
        SideButtonPaid = 53
        SideButtonUnPaid = 54
        SideButtonCancelTicket = 55
        SideButtonPrintTrespass = 56
        TabStripTab = 57
    End Enum

#End Region

End Class
