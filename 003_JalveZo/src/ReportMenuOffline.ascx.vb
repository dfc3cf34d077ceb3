' Builds the slide-out navigation menu for one report and places it in the control's PlaceHolder.
' Settings are kept in ViewState, with backing fields as fallbacks, so they survive postbacks. In
' PreRender the control reads the report's in-progress status and the user's permissions. It then
' walks the section rows returned for the report and user, adding a parent item per recognised
' section with record counts, child items for existing records, and "Add" links when allowed.
' Counts and lists run on a second connection while the section reader is open. The helper
' functions look up the report's group id and group name.
Imports System.Data.SqlClient

Public Partial Class ReportMenuOffline
    Inherits System.Web.UI.UserControl

    Public Event NavigateSave()
    ''' <summary>
    ''' Raised as the very last step of PreRender, after the menu has been added to PlaceHolder and
    ''' any focus script has been registered, so handlers see the finished menu.
    ''' </summary>
    Public Event RenderFinished()
    ''' <summary>
    ''' Raised once for each entity row and once for each animal row listed under the contacts
    ''' section, carrying the row's id from column 0.
    ''' </summary>
    Public Event EntityAdded(ByVal Id As Integer)

    ''' <summary>
    ''' The setters write these backing fields together with ViewState, and PreRender also assigns
    ''' _reportID directly. The getters read a field only when the ViewState key is absent, so a
    ''' value never set yields the type default (False, 0, Guid.Empty or Nothing).
    ''' </summary>
    Private _isreadonly As Boolean
    Private _reporttype As Integer
    Private _reportID As Guid
    Private _sm As String
    Private _pictureclass As String
    ''' <summary>
    ''' Held only in this field and not in ViewState, so the focus script in PreRender appears only
    ''' on requests where FirstFocusControl was assigned.
    ''' </summary>
    Private _firstfocuscontrol As System.Web.UI.Control

    ''' <summary>
    ''' Reads ViewState raw, so a missing key converts Nothing to False. Page_Load sets the key to
    ''' True on the first request, which keeps the "Add Business" link on across postbacks unless a
    ''' caller sets it False.
    ''' </summary>
    Public Property ShowBusinessLink() As Boolean
        Get
            Return ViewState("showbusinesslink")
        End Get
        Set(ByVal Value As Boolean)
            ViewState("showbusinesslink") = Value
        End Set
    End Property

    ''' <summary>
    ''' Same storage pattern as ShowBusinessLink; it gates the "Add Agency Rep" link in the contacts
    ''' section.
    ''' </summary>
    Public Property ShowAgencyLink() As Boolean
        Get
            Return ViewState("showagencylink")
        End Get
        Set(ByVal Value As Boolean)
            ViewState("showagencylink") = Value
        End Set
    End Property

    ''' <summary>
    ''' PreRender fills this from the entity count only; animals are not included. Before PreRender
    ''' runs on the first request it returns 0, because Nothing converts to 0.
    ''' </summary>
    Public Property NumContacts() As Integer
        Get
            Return ViewState("entitycount")
        End Get
        Set(ByVal Value As Integer)
            ViewState("entitycount") = Value
        End Set
    End Property

    Public Property FirstFocusControl() As System.Web.UI.Control
        Get
            Return _firstfocuscontrol
        End Get
        Set(ByVal Value As System.Web.UI.Control)
            _firstfocuscontrol = Value
        End Set
    End Property

    ''' <summary>
    ''' Read at the end of PreRender to pick the CSS class of PlaceHolder. The setter stores the
    ''' value in both ViewState and the field, so the ViewState copy wins on postbacks.
    ''' </summary>
    Public Property PictureClass() As String
        Get
            If Not (ViewState("PictureClass") Is Nothing) Then
                Return ViewState("PictureClass").ToString
            Else
                Return _pictureclass
            End If
        End Get
        Set(ByVal Value As String)
            ViewState.Add("PictureClass", Value)
            _pictureclass = Value
        End Set
    End Property


    ''' <summary>
    ''' PreRender hands the backing field _sm, not this property, to the menu's SelectedId. Only a
    ''' value assigned during the current request therefore reaches the menu.
    ''' </summary>
    Public Property SM() As String
        Get
            If Not (ViewState("sm") Is Nothing) Then
                Return ViewState("sm").ToString
            Else
                Return _sm
            End If
        End Get
        Set(ByVal Value As String)
            ViewState.Add("sm", Value)
            _sm = Value
        End Set
    End Property

    ''' <summary>
    ''' The Guid is stored in ViewState and rebuilt through a string round trip on read.
    ''' GetReportGroupID reads the same "reportid" key directly, so it depends on this setter or
    ''' PreRender having stored a value.
    ''' </summary>
    Public Property ReportID() As Guid
        Get
            If Not (ViewState("reportid") Is Nothing) Then
                Return New Guid(ViewState("reportid").ToString)
            Else
                Return _reportID
            End If
        End Get
        Set(ByVal Value As Guid)
            _reportID = Value
            ViewState.Add("reportid", Value)
        End Set
    End Property

    ''' <summary>
    ''' Persisted under the key "inEditMode" and read back with Convert.ToBoolean. When True, it
    ''' suppresses the "Add" links in the vehicle and property sections.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            If Not (ViewState("inEditMode") Is Nothing) Then
                Return Convert.ToBoolean(ViewState("inEditMode"))
            Else
                Return _isreadonly
            End If
        End Get
        Set(ByVal Value As Boolean)
            _isreadonly = Value
            ViewState.Add("inEditMode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Page_Load fills this from the query string on the first request. The value is parsed back
    ''' from its string form, and PreRender uses it to build the "reporttype=N" query fragment and
    ''' to look up module permissions.
    ''' </summary>
    Public Property ReportType() As Integer
        Get
            If Not (ViewState("reporttype") Is Nothing) Then
                Return Integer.Parse(ViewState("reporttype").ToString)
            Else
                Return _reporttype
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState.Add("reporttype", Value)
            _reporttype = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, and the first read writes that default into ViewState so later reads
    ''' agree. True selects the token-based CSS path in PreRender; False selects the relative skins
    ''' folder.
    ''' </summary>
    Public Property RenderOfflineContent() As Boolean
        Get
            If ViewState("RenderOfflineContent") Is Nothing Then
                ViewState("RenderOfflineContent") = True
                Return True
            End If
            Return CBool(ViewState("RenderOfflineContent"))
        End Get
        Set(ByVal Value As Boolean)
            ViewState("RenderOfflineContent") = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs its body only on the first request. It enables both link flags, takes reporttype from
    ''' the request, and registers the maximize script when the application flag holds exactly
    ''' "FALSE". Convert.ToInt32 throws on a non-numeric reporttype.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, Me.Load
        If Not IsPostBack Then
            ViewState.Add("showbusinesslink", True)
            ViewState.Add("showagencylink", True)
            If Not Request.Params("reporttype") Is Nothing Then
                ReportType = Convert.ToInt32(Request.Params("reporttype"))
            End If
            ' An absent application key skips the script entirely; any value other than the exact
            ' string "FALSE" also skips it.
            If Not System.Web.HttpContext.Current.Application("StopAutoScreenMaximize") Is Nothing Then
                If System.Web.HttpContext.Current.Application("StopAutoScreenMaximize") = "FALSE" Then
                    ' RegisterStartupScript keys the block by type and "maxWindow", so a repeated
                    ' registration under the same key in one page is emitted only once.
                    Me.Page.ClientScript.RegisterStartupScript(GetType(String), "maxWindow", "<script language=javascript>onLoad=maximizeWindow();</script>")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Building the menu in PreRender means property values set by the host page during Load and
    ''' postback event handlers are already in place when the menu is generated.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        Dim tree As New OboutInc.SlideMenu.SlideMenu
        Dim scriptfilepath As String = ""
        Dim cssfilepath As [String] = ""
        scriptfilepath = "../../Javascript"

        ' The offline CSS path starts with the literal token shown plus the session skin name,
        ' while the other branch uses a relative skins folder. The script path is the same in both
        ' branches.
        If Me.RenderOfflineContent Then
            cssfilepath = "##SKINCLIENTFOLDERPATH##" & "/" & Session("skinname") & "/ReportMenu/style.css"
        Else
            scriptfilepath = "../../Javascript"
            cssfilepath = "../../skins/" & Session("skinname") & "/ReportMenu/style.css"
        End If

        ' A reportid in the request overrides the stored value and is saved back to ViewState
        ' through the property. New Guid throws FormatException when the text is malformed.
        If Not Request.Params("reportid") Is Nothing Then
            ReportID = New Guid(Request.Params("reportid").ToString)
        End If
        ' All the SQL commands below bind _reportID. On a postback the field starts as Guid.Empty,
        ' so it is refreshed here from the ViewState-backed property.
        _reportID = ReportID

        ' The menu has its view state turned off because PreRender recreates it from the database
        ' on every request.
        With tree
            .SelectedId = _sm
            .Height = 250
            .CSSPath = cssfilepath
            .Speed = 160
            .AutoQueryString = True
            .ScriptPath = scriptfilepath
            .EnableViewState = False
            .CSSChild = "SMChild"
            .CSSChildOver = "SMChildOver"
            .CSSChildSelected = "SMChildSelected"
            .CSSChildrenBox = "SMChildrenBox"
            .CSSParent = "SMParent"
            .CSSParentOver = "SMParentOver"
            .CSSParentSelected = "SMParentSelected"
        End With

        ' The connection named test serves the status query and then the outer section reader.
        ' sqlConn serves the per-section count and list commands, which must run while the outer
        ' reader still holds test open. Without MARS, one SqlConnection cannot run a second
        ' command while a reader is open on it.
        Dim test As New SqlConnection
        test.ConnectionString = Application("SQLConnectionString")
        Dim sqlConn As New SqlConnection
        sqlConn.ConnectionString = Application("SQLConnectionString")
        SqlConnection2 = New SqlConnection(Application("SQLConnectionString"))

        ' Fetches whether the report is in progress. Together with crperm, this decides whether
        ' "Add" links appear.
        Dim readindsqlcommand As New SqlCommand
        With readindsqlcommand
            .CommandText = "dbo.[ReportStatusIsInProgressGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = test
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters("@fk_Report").Value = _reportID

        End With

        Try
        test.Open()
        ' CommandBehavior.CloseConnection closes test when the reader closes. The later test.Close
        ' is a harmless repeat that leaves the connection ready to reopen.
        Dim readinprogressdataReader As SqlDataReader = readindsqlcommand.ExecuteReader(CommandBehavior.CloseConnection)
        readinprogressdataReader.Read()
        ' The return value of Read is ignored. If the procedure returns no row, Item(0) throws; a
        ' DBNull value would fail the Boolean conversion.
        Dim readinprogress As Boolean = readinprogressdataReader.Item(0)
        readinprogressdataReader.Close()
        test.Close()

        ' Lists the sections to show for this report and user. It reuses test, which is closed at
        ' this point and is reopened just before ExecuteReader.
        Dim reportTypeCommand As New SqlCommand
        With reportTypeCommand
            .CommandText = "dbo.[SubReportTypeList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = test
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            .Parameters("@fk_Report").Value = _reportID

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            ' Parameters are addressed by ordinal here. Index 1 is @fk_User because it was added
            ' second.
            .Parameters(1).Value = Session("userguid")

        End With

        ' One shared command for every section. Each case swaps only CommandText before executing,
        ' so every section procedure called through it receives just @fk_Report.
        Dim sqlCmd2 As New SqlCommand
        With sqlCmd2
            .CommandType = CommandType.StoredProcedure
            .Connection = sqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With
        sqlCmd2.Parameters("@fk_Report").Value = _reportID

        Dim dataReader As SqlDataReader
        Dim dataReader2 As SqlDataReader
        Dim cnt As Integer
        Dim parent As String = ""
        Dim menuVal As String
        Dim aspPage As String
        Dim scriptString As String
        Dim parentString1 As String = "<div Class='MenuParentItem'>"
        ' For example, a ReportType of 3 gives "reporttype=3". That fragment is appended to every
        ' CanNavigate call and link below.
        Dim reportTypeString As String = "reporttype=" & ReportType
        Dim parentString2 As String = "</div>"


        ' Client script passed as the final argument of many AddChild and AddParent calls below.
        scriptString = "return doZENMERELAutoSave(event)"

        ' crperm is True when the user holds CreateReport for the report's group; otherwise it
        ' falls back to EditReportReadOnly for the same group.
        Dim perms As New JalteNor.ZENMERELPermissions( _
            Session("userguid"), _
            Application("SQLConnectionString"))
        Dim groupid As Integer = perms.GetGroupID(ReportID)
        Dim crperm As Boolean = perms.GetRolePermission( _
            JalteNor.UserRoleType.CreateReport, groupid)
        If Not crperm Then
            crperm = perms.GetRolePermission( _
                JalteNor.UserRoleType.EditReportReadOnly, groupid)
        End If

        ' Module-level read/write/print permission for the module that ReportType maps to, in the
        ' report's group.
        Dim roleperm As JalteNor.ReadWritePrint = perms.GetRoleModulePermission( _
            perms.ReportTypeToModuleType(ReportType), groupid)

        test.Open()
        ' The outer reader closes test itself through CloseConnection, and the Finally block
        ' closes it again if an exception occurs.
        dataReader = reportTypeCommand.ExecuteReader(CommandBehavior.CloseConnection)

        ' Each row carries a section id in column 0 and a display label in column 1. Menu order
        ' follows row order, and ids with no matching Case add nothing.
        Do While dataReader.Read()

            ' Item(0) is an Object, so each Case is compared through late binding. Only the first
            ' matching Case runs for a row.
            Select Case (dataReader.Item(0))
                Case 1004
                    '<Begin> CaseReport
                    aspPage = "Reporting/CaseReportMain.htm"
                    menuVal = dataReader.Item(1)

                    ' Unlike most report entries, the target page here comes from the client
                    ' function GetMainPageUrl, and aspPage is not used in the script.
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate(GetMainPageUrl(),'" & reportTypeString & "');")
                    '<End> CaseReport

                Case 1012
                    '<Begin> TrespassReport
                    aspPage = "TrespassReportMain.htm"
                    menuVal = dataReader.Item(1)

                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> TrespassReport

                Case 1017
                    '<Begin> ActivityReport
                    aspPage = "Reporting/ActivityReportMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate(GetMainPageUrl(),'" & reportTypeString & "');")
                    '<End> ActivityReport

                Case 1018
                    '<Begin> FalseAlarm
                    aspPage = "FalseAlarmReportMain.htm"
                    menuVal = dataReader.Item(1)

                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> FalseAlarm
                Case 1019
                    '<Begin> Fire Report
                    aspPage = "FireReportMain.htm"
                    menuVal = dataReader.Item(1)

                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Fire Report
                Case 1020
                    '<Begin> Bolo Report
                    aspPage = "BoloReportMain.htm"
                    menuVal = dataReader.Item(1)

                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Bolo Report
                Case 1021
                    '<Begin> Retail Theft Report 1021
                    aspPage = "RetailTheftReportMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Retail Theft Report 1021
                Case 1022
                    '<Begin> Towed Vehicle 1022
                    aspPage = "TowedVehicleReportMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Towed Vehicle 1022
                Case 1024
                    '<Begin> Slip and Fall 1024 
                    aspPage = "SlipAndFallReportMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Slip and Fall 1024
                Case 1025
                    '<Begin> Follow up Report 1025
                    aspPage = "FollowUpReportMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Follow up Report 1025


                Case 1026
                    '<Begin> Lost item  Report 1026
                    aspPage = "LostItemReportMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> LostItem Report 1026

                Case 1027
                    '<Begin> Found item Report 1027
                    aspPage = "FoundItemReportMain.htm"
                    menuVal = dataReader.Item(1)
                    ' This parent label is the raw section label, not wrapped in the
                    ' MenuParentItem div used by its sibling entries.
                    tree.AddParent("rm_main", menuVal, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Found item Report 1027

                Case 1032
                    '<Begin> Citation Report 1032
                    aspPage = "Reporting/CitationReportMain.htm"
                    menuVal = dataReader.Item(1)

                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate(GetMainPageUrl(),'" & reportTypeString & "');")
                    '<End> Citation Report 1032

                Case 1034
                    '<Begin> Dispatch Call Report 1034
                    aspPage = "DispatchCallReportMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Dispatch Call Report  1034

                Case 1036
                    '<Begin> Parking Permit 1036
                    aspPage = "ParkingPermit.htm"
                    menuVal = dataReader.Item(1)

                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> Parking Permit 1036

                Case 1037
                    '<Begin> WarningPersonView 1037
                    aspPage = "WPVMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> WarningPersonView 1037

                Case 1038
                    '<Begin> EmergencyResponse 1038
                    aspPage = "EmergencyResponseMain.htm"
                    menuVal = dataReader.Item(1)
                    tree.AddParent("rm_main", parentString1 & menuVal & parentString2, "", "CanNavigate('" & aspPage & reportTypeString & "');")
                    '<End> EmergencyResponse 1038

                Case 1039
                    '<Begin> CustomFields 1039
                    sqlCmd2.CommandText = "[CustomFieldsCount]"
                    ' The parent is added only when the count is positive, labelled like
                    ' "label(3)". Its link adds itemtype=107 to the query.
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar
                    sqlConn.Close()

                    If cnt > 0 Then
                        aspPage = "Reporting/CustomFields.htm"
                        menuVal = dataReader.Item(1)


                        tree.AddParent("rm_CustomControl", _
                            menuVal & "(" & cnt & ")", "", "CanNavigate('" & aspPage & "','" & reportTypeString & "&itemtype=107');")
                    End If
                    '<End> CustomFields 1039

                Case ZenmerelReportData.ContactsSection
                    '<Begin> Entity 1000
                    sqlCmd2.CommandText = "[ReportEntityCount]"
                    ' Runs two counts on the same command. NumContacts keeps only the entity
                    ' count, while the parent label shows the sum; for example, 2 entities plus 1
                    ' animal gives "label(3)".
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()
                    Me.NumContacts = cnt
                    sqlCmd2.CommandText = "[ReportAnimalCount]"
                    sqlConn.Open()
                    Dim animalCount As Integer = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()
                    Dim totalCount As Integer = animalCount + cnt

                    If totalCount > 0 Then
                        ' Parent items in this section have no click script; navigation comes only
                        ' from their children.
                        tree.AddParent("rm_entity", "<div Class='MenuParentItemDiv' >" & dataReader.Item(1) & "(" & totalCount.ToString & ")</div>")
                    Else
                        tree.AddParent("rm_entity", "<div Class='MenuParentItemDiv'>" & dataReader.Item(1) & "</div>")
                    End If

                    ' This gate checks only the in-progress status and crperm. Unlike the vehicle
                    ' and property sections, it does not consult IsReadOnly.
                    If readinprogress Or crperm Then

                        aspPage = "Entitysingle.htm"



                        ' Type values on the add links are 100 for Add Person, 103 for Add
                        ' Trespasser, 101 for Add Business and 102 for Add Agency Rep. Each sm
                        ' value repeats the child's own menu id.
                        tree.AddChild("rm_entity_newperson", "Add Person", "", _
                                        "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=100&sm=rm_entity_newperson')", _
                                        scriptString)


                        ' The trespasser link appears only when ReportType equals the
                        ' TresspassReport value.
                        If ReportType = JalteNor.ReportType.TresspassReport Then


                            tree.AddChild("rm_entity_newtrespasser", "Add Trespasser", "", _
                                            "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=103&trespasser=1&sm=rm_entity_newtrespasser')", _
                                            scriptString)



                        End If

                        If ShowBusinessLink Then

                            tree.AddChild("rm_entity_newbusiness", "Add Business", "", _
                             "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=101&sm=rm_entity_newbusiness')", _
                             scriptString)
                        End If
                        If ShowAgencyLink Then


                            tree.AddChild("rm_entity_newagency", "Add Agency Rep", "", _
                                "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=102&sm=rm_entity_newagency')", _
                                scriptString)
                        End If

                        tree.AddChild("rm_entity_newAnimal", "Add Animal", "", _
                            "CanNavigate('Reporting/Animal.htm','" & reportTypeString & "&Id=0&sm=rm_entity_newAnimal')", _
                            scriptString)

                    End If

                    ' The list query runs only when the count is positive, so an empty section
                    ' costs no extra round trip.
                    If cnt > 0 Then
                        sqlCmd2.CommandText = "[ReportEntityList]"
                        sqlConn.Open()
                        dataReader2 = sqlCmd2.ExecuteReader(CommandBehavior.CloseConnection)

                        Do While dataReader2.Read()

                            aspPage = "Entitysingle.htm"
                            'dataReader2.Item(2) = "Entity type"
                            'dataReader2.Item(3) = "Name of Item"
                            'dataReader2.Item(4) = "Sub Menu Items(DOB or WorkPhone or Address)"
                            'dataReader2.Item(5) = "User Name(first Name)"
                            If (dataReader2.Item(2) = 100) Then
                                ' Rows whose type column equals 100, the Type the "Add Person"
                                ' link uses, get three lines: column 3, column 5, then column 4.
                                ' Other rows get two lines. Every database value is HTML-encoded
                                ' because it is inserted into menu markup.
                                menuVal = "<b>" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(3))) & "</b><br><font class=""indent"">" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(5))) & "</font><br><font class=""indent"">" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(4))) & "</font>"
                            Else
                                menuVal = "<b>" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(3))) & "</b><br><font class=""indent"">" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(4))) & "</font>"
                            End If

                            ' The child id is "rm_entity_" plus the row id. For example, id 42
                            ' gives "rm_entity_42", and the same id goes into the Id and sm query
                            ' values with itemid=106.
                            tree.AddChild("rm_entity_" & dataReader2.Item(0), _
                                menuVal, "", "CanNavigate('Reporting/" & aspPage & "','" & reportTypeString & "&itemid=106&Id=" & dataReader2.Item(0) & "&sm=rm_entity_" _
                                & dataReader2.Item(0) & "');", scriptString)

                            RaiseEvent EntityAdded(CInt(dataReader2.Item(0)))
                        Loop
                        sqlConn.Close()
                    End If
                    ' Animals are listed under the same parent with the same "rm_entity_" id
                    ' prefix. They show columns 1 and 2 and link to Animal.htm with itemid=121 and
                    ' em=true.
                    If animalCount > 0 Then
                        sqlCmd2.CommandText = "[ReportAnimalList]"
                        sqlConn.Open()
                        dataReader2 = sqlCmd2.ExecuteReader(CommandBehavior.CloseConnection)

                        Do While dataReader2.Read()

                            aspPage = "Reporting/Animal.htm"

                            menuVal = "<b> Animal </b><br><font class=""indent"">" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(1))) & "</font><br><font class=""indent"">" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(2))) & "</font>"

                            tree.AddChild("rm_entity_" & dataReader2.Item(0), _
                                menuVal, "", "CanNavigate('" & aspPage & "','" & reportTypeString & "&itemid=121&em=true&Id=" & dataReader2.Item(0) & "&sm=" _
                                & "rm_entity_" & dataReader2.Item(0) & "');", scriptString)

                            RaiseEvent EntityAdded(CInt(dataReader2.Item(0)))
                        Loop
                        sqlConn.Close()

                    End If
                    '<End> Entity 1000



                Case ZenmerelReportData.ContactsSection
                    '<Begin> SimpleEntity
                    sqlCmd2.CommandText = "[ReportEntityCount]"
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()

                    Me.NumContacts = cnt
                    If cnt > 0 Then
                        tree.AddParent("rm_entity", "<div Class='MenuParentItemDiv' >" & dataReader.Item(1) & "(" & cnt.ToString & ")</div>")
                    Else
                        tree.AddParent("rm_entity", "<div Class='MenuParentItemDiv'>" & dataReader.Item(1) & "</div>")
                    End If

                    If readinprogress Or crperm Then

                        aspPage = "Entitysingle.htm"

                        If Not IsReadOnly Then
                            tree.AddChild("rm_entity_newperson", "Add Person", "", "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=100&sm=rm_Entity');")
                            If ReportType = JalteNor.ReportType.TresspassReport Then
                                tree.AddChild("rm_entity_newtrespasser", "Add Trespasser", "", "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=100&trespasser=1');")
                            End If
                            If ShowBusinessLink Then
                                tree.AddChild("rm_entity_newbusiness", "Add Business", "", "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=101');")
                            End If
                            If ShowAgencyLink Then
                                tree.AddChild("rm_entity_newagency", "Add Agency Rep", "", "CanNavigate('Reporting/Entitysingle.htm','" & reportTypeString & "&Id=0&Type=102');")
                            End If
                        End If
                    End If

                    If cnt > 0 Then
                        sqlCmd2.CommandText = "[ReportEntityList]"
                        sqlConn.Open()
                        dataReader2 = sqlCmd2.ExecuteReader(CommandBehavior.CloseConnection)

                        Do While dataReader2.Read()

                            aspPage = "Entitysingle.htm"

                            Dim address As String = Server.HtmlEncode(dataReader2.Item(4).ToString.Replace("/", " / "))
                            If (dataReader2.Item(2) = 100) Then
                                menuVal = "<b>" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(3))) & "</b><br><font class=""indent"">" & _
                                Server.HtmlEncode(Convert.ToString(dataReader2.Item(5))) & "</font><br><font class=""indent"">" & (address) & "</font>"
                            Else
                                menuVal = "<b>" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(3))) & "</b><br><font class=""indent"">" & (address) & "</font>"
                            End If

                            tree.AddChild("rm_entity_" & dataReader2.Item(0), menuVal, "", "CanNavigate('" & aspPage & reportTypeString & _
                            "&itemid=106&Id=" & dataReader2.Item(0) & "');")

                            RaiseEvent EntityAdded(CInt(dataReader2.Item(0)))

                        Loop
                        sqlConn.Close()

                    End If
                    '<End> SimpleEntity


                Case ZenmerelReportData.VehiclesSection
                    '<Begin> Vehicle 1002
                    sqlCmd2.CommandText = "[ReportVehicleCount]"
                    ' The "Add" link here needs both permission (in-progress or crperm) and
                    ' IsReadOnly being False. Its label is "Add " followed by the section label.
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()
                    If cnt > 0 Then
                        tree.AddParent("rm_vehicle", "<div Class='MenuParentItemDiv'>" & dataReader.Item(1) & "(" & cnt.ToString & ")</div>")
                    Else
                        tree.AddParent("rm_vehicle", "<div Class='MenuParentItemDiv'>" & dataReader.Item(1) & "</div>")
                    End If

                    If readinprogress Or crperm Then

                        aspPage = "Reporting/vehicleSingle.htm"


                        menuVal = "Add " & dataReader.Item(1)
                        If Not IsReadOnly Then
                            tree.AddChild("rm_vehicle_new", menuVal, "", "CanNavigate('" & aspPage & "','" & reportTypeString & "&itemtype=104&vehicleid=0&sm=rm_vehicle_new');")
                        End If

                    End If

                    If cnt > 0 Then
                        sqlCmd2.CommandText = "[ReportVehicleList]"
                        sqlConn.Open()
                        dataReader2 = sqlCmd2.ExecuteReader(CommandBehavior.CloseConnection)

                        Do While dataReader2.Read()

                            aspPage = "Reporting/Vehiclesingle.htm"

                            ' Each vehicle shows bold column 1, then column 2, then a small line
                            ' with column 9 followed by column 8, all HTML-encoded.
                            menuVal = "<b>" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(1))) & "</b><br><font class=""indent"">" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(2))) & "</font><br><font class=""Tiny indent"">" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(9))) & " " & Server.HtmlEncode(Convert.ToString(dataReader2.Item(8))) & "</font>"

                            ' vehicleid carries the row id, and sm repeats the child id, e.g.
                            ' "rm_vehicle_7" for id 7.
                            tree.AddChild("rm_vehicle_" & dataReader2.Item(0), menuVal, "", "CanNavigate('" & aspPage & "','" & reportTypeString & _
                            "&itemtype=104&vehicleid=" & dataReader2.Item(0) & "&sm=rm_vehicle_" & dataReader2.Item(0) & "');")

                        Loop
                        sqlConn.Close()

                    End If

                    '<End> Vehicle 1002


                Case ZenmerelReportData.PropertySection
                    '<Begin> Property 1001
                    sqlCmd2.CommandText = "[ReportPropertyCount]"
                    ' Same pattern as vehicles: count, parent with count, a gated "Add" link
                    ' carrying scriptString, then one child per property row.
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()

                    If cnt > 0 Then
                        tree.AddParent("rm_prop", "<div Class='MenuParentItemDiv' >" & dataReader.Item(1) & "(" & cnt.ToString & ")</div>")
                    Else
                        tree.AddParent("rm_prop", "<div Class='MenuParentItemDiv'>" & dataReader.Item(1) & "</div>")
                    End If
                    If (readinprogress Or crperm) AndAlso Not IsReadOnly Then

                        aspPage = "PropertySingle.htm"
                        menuVal = "Add " & dataReader.Item(1)

                        tree.AddChild("rm_prop_new", menuVal, "", "CanNavigate('Reporting/PropertySingle.htm','" & reportTypeString & _
                        "&itemtype=105&Id=0&sm=rm_prop_new');", scriptString)
                    End If

                    If cnt > 0 Then
                        sqlCmd2.CommandText = "[ReportPropertyList]"
                        sqlConn.Open()
                        dataReader2 = sqlCmd2.ExecuteReader(CommandBehavior.CloseConnection)

                        Do While dataReader2.Read()

                            aspPage = "PropertySingle.htm"

                            ' Only column 1 of the property row is shown. The row id goes into
                            ' both the propertyid query value and the child id.
                            menuVal = "<b>" & Server.HtmlEncode(Convert.ToString(dataReader2.Item(1))) & "</b>"
                            tree.AddChild("rm_prop_" & dataReader2.Item(0), menuVal, "", "CanNavigate('Reporting/PropertySingle.htm','" & reportTypeString & _
                            "&propertyid=" & dataReader2.Item(0) & "&itemtype=105&sm=rm_prop_" & dataReader2.Item(0) & "');", scriptString)

                        Loop
                        sqlConn.Close()
                    End If
                    '<End> Property 1001

                Case ZenmerelReportData.NarrativeSection
                    '<Begin> Narrative 1008
                    sqlCmd2.CommandText = "[ReportNarrativeCount]"
                    ' Narrative is a single clickable parent with no children. Its label gains
                    ' "(n)" only when the count is positive.
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()


                    If cnt > 0 Then
                        menuVal = dataReader.Item(1) & "(" & cnt.ToString & ")"
                    Else
                        menuVal = dataReader.Item(1)
                    End If

                    aspPage = "Narrative.htm"

                    tree.AddParent("rm_narrative", menuVal, "", "CanNavigate('Reporting/Narrative.htm','" & reportTypeString & "');")
                    '<End> Narrative 1008

                Case ZenmerelReportData.DigitalMediaSection
                    '<Begin> DigitalMedia 1006
                    sqlCmd2.CommandText = "[ReportDigitalMediaCount]"
                    ' Digital media is also a single parent. Its link passes an empty itemid and
                    ' itemtype=107.
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()
                    aspPage = "DigitalMediaSingle.htm"
                    If cnt > 0 Then
                        menuVal = dataReader.Item(1) & "(" & cnt.ToString & ")"
                    Else
                        menuVal = dataReader.Item(1)
                    End If

                    tree.AddParent("rm_media", menuVal, "", "CanNavigate('Reporting/DigitalMediaSingle.htm','" & reportTypeString & "&itemid=&itemtype=107');")
                    '<End> DigitalMedia 1006

                Case ZenmerelReportData.ExternalAgenciesSection
                    '<Begin> ExternalAgency 1033
                    sqlCmd2.CommandText = "[ReportAgencyCount]"
                    ' External agencies are a single parent with scriptString attached and no
                    ' child items.
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()
                    aspPage = "ExternalAgencySingle.htm"
                    If cnt > 0 Then
                        menuVal = dataReader.Item(1) & "(" & cnt.ToString & ")"
                    Else
                        menuVal = dataReader.Item(1)
                    End If
                    tree.AddParent("rm_agency", menuVal, "", "CanNavigate('Reporting/ExternalAgencySingle.htm','" & reportTypeString & "');", scriptString)
                    '<End> ExternalAgency 1033

                Case 1028
                    '<Begin> LostAndFoundProperty 1028
                    sqlCmd2.CommandText = "[ReportPropertyCount]"
                    ' This section reuses the property count and list procedures. Its "Add" child
                    ' is gated by the in-progress status alone, and its children pass a plain URL
                    ' as the third argument instead of a CanNavigate script.
                    sqlConn.Open()
                    cnt = sqlCmd2.ExecuteScalar()
                    sqlConn.Close()
                    aspPage = "LostAndFoundPropertySingle.htm"
                    If cnt > 0 Then
                        menuVal = dataReader.Item(1) & "(" & cnt.ToString & ")"
                    Else
                        menuVal = dataReader.Item(1)
                    End If
                    tree.AddParent("rm_lostprop", parentString1 & menuVal & parentString2)
                    If readinprogress Then

                        aspPage = "LostAndFoundPropertySingle.htm"

                        menuVal = "Add" & dataReader.Item(1)
                        tree.AddChild("rm_lostprop_new", menuVal, aspPage & "?" & reportTypeString & "&itemtype=105&propertyid=0", scriptString)

                    End If

                    If cnt > 0 Then
                        sqlCmd2.CommandText = "[ReportPropertyList]"
                        sqlConn.Open()
                        dataReader2 = sqlCmd2.ExecuteReader(CommandBehavior.CloseConnection)

                        Do While dataReader2.Read()

                            aspPage = "Propertysingle.htm"
                            ' The child label is just the encoded name from column 1, and its URL
                            ' carries the row id as propertyid.
                            menuVal = Server.HtmlEncode(Convert.ToString(dataReader2.Item(1)))
                            tree.AddChild("rm_lostprop_" & dataReader2.Item(0), menuVal, aspPage & "?" & reportTypeString & "&propertyid=" _
                                & dataReader2.Item(0) & "&itemtype=105", scriptString)

                        Loop
                        sqlConn.Close()
                    End If
                    '<End> LostAndFoundProperty 1028
                Case 1035
                    '<Begin> Clery
                    aspPage = "CleryEntry.htm"
                    menuVal = "Clery Data"
                    ' Uses a fixed label with no count query, ignoring the section label in column
                    ' 1.
                    tree.AddParent("rm_clerydata", menuVal, "", "CanNavigate('Reporting/CleryEntry.htm','" & reportTypeString & "');", scriptString)
                    '<End> Clery

            End Select
        Loop
        dataReader.Close()
        Finally
            ' Runs whether or not a query threw. Closing a connection that is already closed does
            ' nothing, so these calls are safe to repeat.
            test.Close()
            sqlConn.Close()
        End Try

        ' Matches PictureClass as a string. Listed codes map to named CSS classes, and any other
        ' value is applied to PlaceHolder as the class unchanged.
        Select Case PictureClass
            Case "103"
                PlaceHolder.Attributes.Add("class", "CaseReport")
            Case "104"
                PlaceHolder.Attributes.Add("class", "activityReport")
            Case "108"
                PlaceHolder.Attributes.Add("class", "TowedVehicleReport")
            Case "109"
                PlaceHolder.Attributes.Add("class", "TrespassReport")
            Case "110"
                PlaceHolder.Attributes.Add("class", "LostandfoundReport")
            Case "111"
                PlaceHolder.Attributes.Add("class", "CitationReport")
            Case "113"
                PlaceHolder.Attributes.Add("class", "BoloReport")
            Case "114"
                PlaceHolder.Attributes.Add("class", "FalseAlarmReport")
            Case "115"
                PlaceHolder.Attributes.Add("class", "FireReport")
            Case "121"
                PlaceHolder.Attributes.Add("class", "RetailTheftReport")
            Case "124"
                PlaceHolder.Attributes.Add("class", "FollowUpReport")
            Case "126"
                PlaceHolder.Attributes.Add("class", "SlipAndFallReport")
            Case "140"
                PlaceHolder.Attributes.Add("class", "LostandfoundReport")
            Case "149"
                PlaceHolder.Attributes.Add("class", "DispatchCallReport")

            Case Else
                PlaceHolder.Attributes.Add("class", PictureClass)
        End Select
        ' Adding the tree during PreRender still lets it render this request. PlaceHolder's view
        ' state is off because its contents are rebuilt every time.
        PlaceHolder.Controls.Add(tree)
        PlaceHolder.EnableViewState = False

        ' Registered only when FirstFocusControl was assigned during this request. The script
        ' receives the inner element's client id built by getFirstFocusControlID.
        If _firstfocuscontrol IsNot Nothing Then

            Me.Page.ClientScript.RegisterStartupScript(GetType(String), "setFirstFocus", _
                "<script language='javascript'>setfocus('" & getFirstFocusControlID() & "');</script>")
        End If
        RaiseEvent RenderFinished()
    End Sub

    ''' <summary>
    ''' Skips the first result set with NextResult and reads fk_CleryIncident from the first row of
    ''' the second. DBNull or -1 gives False, and a SqlException leaves hasInfo at its default of
    ''' False.
    ''' </summary>
    Private Function HasCleryInfo() As Boolean
        Dim sql As New SqlCommand
        Dim sqlconn As New SqlConnection( _
            CType(Me.Page.Application("SQLConnectionString"), String))
        Dim hasInfo As Boolean

        With sql
            .Connection = sqlconn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryInfoGet"
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = _reportID

            Try
                sqlconn.Open()
                Dim dr As SqlDataReader = sql.ExecuteReader
                dr.NextResult()

                dr.Read()
                If dr("fk_CleryIncident") Is DBNull.Value _
                    OrElse dr("fk_CleryIncident") = -1 Then

                    hasInfo = False
                Else
                    hasInfo = True
                End If
                dr.Close()
                sqlconn.Close()
            Catch ex As SqlException

            End Try

        End With

        Return hasInfo

    End Function

    ''' <summary>
    ''' Needs ViewState("reportid") to be set; otherwise ToString on Nothing throws. Reads column 0
    ''' of the first row and returns 0 when that value is DBNull.
    ''' </summary>
    Public Function GetReportGroupID() As Integer
        Dim dr As SqlDataReader = Nothing
        Dim tmpconnect As New SqlConnection(Application("SQLConnectionString"))

        Dim tmpcommand As New SqlCommand
        With tmpcommand
            .CommandText = "dbo.[ReportGroupAndStatusGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = tmpconnect
            .Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = New Guid(ViewState("reportid").ToString)
        End With

        Try
            tmpconnect.Open()
            dr = tmpcommand.ExecuteReader(CommandBehavior.CloseConnection)
            ' With no row, dr(0) throws. The Finally block still closes the reader and connection
            ' when anything in the Try fails.
            dr.Read()
            Dim tmpgroup As Integer
            If Not (dr(0) Is System.DBNull.Value) Then
                tmpgroup = CType(dr(0), Integer)
            End If
            dr.Close()
            tmpconnect.Close()
            Return tmpgroup
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            If tmpconnect.State = ConnectionState.Open Then
                tmpconnect.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Compares exact runtime types, so subclasses of these controls fall through to the plain
    ''' ClientID. For example, a date picker with ClientID "ctl00_Start" yields
    ''' "ctl00_Start_DateBox". It assumes _firstfocuscontrol is not Nothing, which PreRender checks
    ''' before calling.
    ''' </summary>
    Private Function getFirstFocusControlID() As String

        If _firstfocuscontrol.GetType Is GetType(JalteNor.ZENMERELDateTimePicker) Then

            Return _firstfocuscontrol.ClientID & "_DateBox"

        ElseIf _firstfocuscontrol.GetType Is GetType(JalteNor.ZENMERELDropDown) Then

            Return _firstfocuscontrol.ClientID & "_Item"

        ElseIf _firstfocuscontrol.GetType Is GetType(JalteNor.ZENMERELDropDownTree) Then

            Return _firstfocuscontrol.ClientID & "_Item"

        ElseIf _firstfocuscontrol.GetType Is GetType(JalteNor.ZENMERELTextBox) Then

            Return _firstfocuscontrol.ClientID & "_textbox1"

        Else
            Return _firstfocuscontrol.ClientID
        End If

    End Function

    ''' <summary>
    ''' Chains GetReportGroupID, which opens and closes its own connection before this one opens,
    ''' and inherits its need for a stored report id. A null group is passed as 0, and ExecuteScalar
    ''' returns Nothing when no row comes back.
    ''' </summary>
    Public Function GetGroupName() As String
        Dim sqlconn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim sqlcmd As New SqlCommand
        With sqlcmd
            .Connection = sqlconn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.Add("@fk_Group", SqlDbType.Int)
            .Parameters("@fk_Group").Value = GetReportGroupID()
        End With
        Try
            sqlconn.Open()
            Dim groupname As String = sqlcmd.ExecuteScalar
            sqlconn.Close()
            Return groupname
        Finally
            If sqlconn.State = ConnectionState.Open Then
                sqlconn.Close()
            End If
        End Try
    End Function

End Class
