' Builds the shared frame for offline module pages: the navigation menu, the skin images and
' stylesheets, the company name banner, and per-group field customization of the content page's
' controls. On every load, Page_Load checks that an application connection string exists and
' applies the skin on the first request only. It then rebuilds the whole menu from permission
' checks and stored-procedure counts, records the client clock offset once per session, and loads
' the company name. At PreRender, CustomizeFields reads customization rows keyed by group,
' PageUrl, ModuleId and IsAllPages, so a content page must set those before PreRender. It applies
' visibility, labels and required flags to controls inside ContentPlaceHolder1, and hides
' client-only elements with a startup script. Menu building depends on LoadModuleList filling the
' ViewState "ModuleList" table before any GetModuleCustomLabel call.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports MenuItem = ComponentArt.Web.UI.MenuItem
Imports JalteNor
Imports PeterBlum.PetersDatePackage

Partial Public Class MasterPageModuleOffline
    Inherits System.Web.UI.MasterPage
    Private _IsAllPages As Boolean = False
    Private _ModuleId As Int32 = -1

    ''' <summary>
    ''' Customization rows whose IsServerControl column is false. getInvisibleScript hides each of
    ''' them in the browser by element id, whatever its IsVisible value. The list is recreated in
    ''' every CustomizeFields call.
    ''' </summary>
    Private CleintControlList As ArrayList
    ''' <summary>
    ''' Customization rows whose IsServerControl column is true. CustomizeFields looks each of them
    ''' up by ControlId in ContentPlaceHolder1 and changes its visibility, label and required
    ''' settings on the server.
    ''' </summary>
    Private ServerControlList As ArrayList

    ''' <summary>
    ''' Each value is a FieldControlType number from the customization rows. Field.ControlType holds
    ''' it as a string, so CustomizeFields compares it either through Val() against these members or
    ''' as the literal strings "36" to "47". The numbers are grouped by kind here, not in numeric
    ''' order.
    ''' </summary>
    Public Enum ControlType As Integer
        ZENMERELTextBox = 1
        ZENMERELDropDown = 2
        ZENMERELDropDownTree = 3
        ZENMERELCheckBox = 4
        ZENMERELDatePicker = 5
        ZENMERELTimePicker = 6
        ZENMERELDateTimePicker = 7
        ZENMERELTree = 8
        ZENMERELBanner = 9

        ''' <summary>
        ''' Values 22 and 23 come after the plain and Html groups numerically, but belong to the
        ''' same custom control family as 1 to 9.
        ''' </summary>
        ZENMERELNewTimePicker = 22
        ZENMERELQuickDateRange = 23

        ''' <summary>
        ''' Agency and Force (27, 28) have no required-flag case in CustomizeFields. Only their
        ''' button parts, 40 and 41, are customized.
        ''' </summary>
        ZENMERELAgency = 27
        ZENMERELForce = 28
        ZENMERELTreeIncident = 26

        ''' <summary>
        ''' Values 30, 32, 33 and 35 are whole controls, while 36 to 47 below name a button or label
        ''' inside a composite control. CustomizeFields locates those composites through
        ''' ControlLabelId rather than ControlId.
        ''' </summary>
        ZENMERELAutoTypeTextbox = 30
        ZENMERELQuickDate = 32
        ZENMERELAutoTypeTextBoxLocation = 33
        ''' <summary>
        ''' Because CustomizeFields treats 36 through 48 as label parts, these entries skip the
        ''' visibility and required-flag logic. They only receive CustomLabel text on their
        ''' sub-control.
        ''' </summary>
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

        'Plain old Controls
        TextBox = 10
        ''' <summary>
        ''' Of the plain controls, only CheckBox, RadioButton, Label, Button and LinkButton receive
        ''' CustomLabel text directly when no separate label control is named. The rest are changed
        ''' only by visibility.
        ''' </summary>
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

        'Html Controls
        HtmlTextBox = 17
        ''' <summary>
        ''' HtmlButton is the only Html type that gets a custom label, written to the input's Value.
        ''' The others are affected only by visibility or the client hide script.
        ''' </summary>
        HtmlDropDown = 18
        HtmlCheckBox = 19
        HtmlRadioButton = 20
        HtmlButton = 21
        HtmlFileInput = 31
    End Enum

    ''' <summary>
    ''' The getter reads only Title, while the setter writes both PageTitle and Title so the two
    ''' always show the same text after an assignment.
    ''' </summary>
    Public Property WindowTitle() As String
        Get
            Return Title.Text
        End Get
        Set(ByVal Value As String)
            PageTitle.Text = Value
            Title.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to Image1, so the image shows whatever URL form the caller supplies
    ''' (app-relative "~/" or absolute).
    ''' </summary>
    Public Property WindowImageUrl() As String
        Get
            Return Image1.ImageUrl
        End Get
        Set(ByVal Value As String)
            Image1.ImageUrl = Value
        End Set
    End Property

    Public Property ModuleId() As Int32
        Get
            Return _ModuleId
        End Get
        Set(ByVal Value As Int32)
            _ModuleId = Value
        End Set
    End Property

    Public Property IsAllPages() As Boolean
        Get
            Return _IsAllPages
        End Get
        Set(ByVal Value As Boolean)
            _IsAllPages = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by ViewState, so the value survives postbacks. It returns -1 until a caller assigns
    ''' it, and nothing in this class reads it.
    ''' </summary>
    Public Property ReportGroupID() As Int32
        Get
            If Me.ViewState("groupid") Is Nothing Then
                Return -1
            Else
                Return CInt(Me.ViewState("groupid"))
            End If
        End Get
        Set(ByVal Value As Int32)
            Me.ViewState("groupid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Write-only switch for the menu holder's visibility. Page_Load assigns False on every load,
    ''' so the holder stays hidden unless something sets True later in the page cycle.
    ''' </summary>
    Public WriteOnly Property HasMenu() As Boolean
        Set(ByVal Value As Boolean)
            MenuHolder.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses an inline display style rather than Visible, so the header table is still rendered and
    ''' client script can show it. False writes an empty display value, which restores the element's
    ''' default display.
    ''' </summary>
    Public WriteOnly Property HideHeader() As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                tblHeader.Style.Add("display", "none")
            Else
                tblHeader.Style.Add("display", "")
            End If
        End Set
    End Property

    Property PageUrl() As String
        Get
            If ViewState("PageUrl") Is Nothing Then
                ViewState("PageUrl") = ""
                Return CType(ViewState("PageUrl"), String)
            Else
                Return CType(ViewState("PageUrl"), String)
            End If
        End Get

        Set(ByVal Value As String)
            ViewState("PageUrl") = Value
        End Set
    End Property
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a connection string none of the database calls below could work, so the user is
        ' sent to the logon page. Response.Redirect with one argument ends the response, so the
        ' rest of Page_Load does not run.
        If Application("SQLConnectionString") Is Nothing Then Response.Redirect("Logon.aspx")

        Globals.Page.Licensing = "LICENSE-KEY-PLACEHOLDER"

        ' Skin paths are set only on the first request. Attribute changes made during Load are
        ' kept in view state, so postbacks keep the same hrefs and backgrounds.
        If (Not IsPostBack) Then
            LoadSkin(Me)
        End If

        ' The menu is rebuilt on every request, postbacks included, so its counts and
        ' permission-based items are requeried each time.
        InitializeMenu()
        ' Runs on every load but does real work only once per session, after the client has filled
        ' tbClientDateTime.
        GetClientTimeOffset()
        GetCompanyName()
        HasMenu = False
        ' Copies an application-wide setting into a hidden field so client script can read it.
        hdnStopAutoWindowMaximize.Value = Application("StopAutoScreenMaximize")
    End Sub

    ''' <summary>
    ''' PreRender runs after the content page's Load and event handlers. Properties such as PageUrl,
    ''' ModuleId and IsAllPages set there are therefore in place when the customization query runs.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender
        CustomizeFields()
    End Sub

    ''' <summary>
    ''' Every skin path is built from the application path, "/Skins/", and the session "skinname".
    ''' For example, application path "/app" with skin "Blue" gives
    ''' "/app/Skins/Blue/Form/formleft.jpg". The X1 to X15 form cells are optional and skipped when
    ''' absent. PeteDate, Style1, TD1, TD2 and Img1 are dereferenced without a check, so the markup
    ''' must contain them.
    ''' </summary>
    Public Sub LoadSkin(ByRef aPage As System.Web.UI.MasterPage)
        Dim PeteDate As HtmlLink
        ' FindControl searches the master page's own naming container, so these ids refer to
        ' controls declared in the master markup.
        PeteDate = aPage.FindControl("PeteDate")
        PeteDate.Href = aPage.Request.ApplicationPath & "/Skins/" & HttpContext.Current.Session("skinname") & "/PetersDatePackage/StyleSheet1.css"


        ' The application stylesheet is pointed at the same skin folder before the form images are
        ' set.
        LoadAppSkinStyleSheet()

        ' Each of X1 to X15 is a cell or image of the form frame. A control the markup omits comes
        ' back as Nothing and is skipped below.
        Dim FormTL As HtmlTableCell = aPage.FindControl("X1")
        Dim FormTM As HtmlTableCell = aPage.FindControl("X2")
        Dim FormTR As HtmlTableCell = aPage.FindControl("X3")
        Dim TopLeft As HtmlImage = aPage.FindControl("X4")
        Dim TopRight As HtmlImage = aPage.FindControl("X5")
        Dim FormTopCellLeft As HtmlTableCell = aPage.FindControl("X6")
        Dim FormTopCell2 As HtmlTableCell = aPage.FindControl("X7")
        Dim FormTopCell3 As HtmlTableCell = aPage.FindControl("X8")
        Dim FormTopcell4 As HtmlImage = aPage.FindControl("X9")

        Dim FormML As HtmlTableCell = aPage.FindControl("X10")
        Dim FormMR As HtmlTableCell = aPage.FindControl("X11")

        Dim FormBL As HtmlTableCell = aPage.FindControl("X12")
        Dim FormBM As HtmlTableCell = aPage.FindControl("X13")
        Dim FormBR As HtmlTableCell = aPage.FindControl("X14")
        Dim BottomRight As HtmlImage = aPage.FindControl("X15")

        ' Shared folder for the frame images, e.g. "/app/Skins/Blue/Form/" for skin "Blue".
        Dim sSkinFolderPath As String = aPage.Request.ApplicationPath & "/Skins/" & HttpContext.Current.Session("skinname") & "/Form/"

        'Draw Top Bar
        If (FormTL IsNot Nothing) Then
            FormTL.Attributes("background") = sSkinFolderPath & "formTopleft.jpg"
        End If
        If (FormTM IsNot Nothing) Then
            FormTM.Attributes("background") = sSkinFolderPath & "Topform.jpg"
        End If
        If (FormTR IsNot Nothing) Then
            FormTR.Attributes("background") = sSkinFolderPath & "formTopright.jpg"
        End If
        If (TopLeft IsNot Nothing) Then
            TopLeft.Src = sSkinFolderPath & "formbarleft.jpg"
        End If
        If (TopRight IsNot Nothing) Then
            TopRight.Src = sSkinFolderPath & "formbarright.jpg"
        End If
        If (FormTopCellLeft IsNot Nothing) Then
            ' The top-left cell reuses formTopleft.jpg, and X7 and X8 both use the top-right
            ' image, with differing capitalization in the file name.
            FormTopCellLeft.Attributes("background") = sSkinFolderPath & "formTopleft.jpg"
        End If
        If (FormTopCell2 IsNot Nothing) Then
            FormTopCell2.Attributes("background") = sSkinFolderPath & "formTopRight.jpg"
        End If
        If (FormTopCell3 IsNot Nothing) Then
            FormTopCell3.Attributes("background") = sSkinFolderPath & "formTopright.jpg"
        End If
        If (FormTopcell4 IsNot Nothing) Then
            FormTopcell4.Src = sSkinFolderPath & "formTop.jpg"
        End If

        If (FormML IsNot Nothing) Then
            FormML.Attributes("background") = sSkinFolderPath & "formleft.jpg"
        End If
        If (FormMR IsNot Nothing) Then
            FormMR.Attributes("background") = sSkinFolderPath & "formright.jpg"
        End If

        If (FormBL IsNot Nothing) Then
            FormBL.Attributes("background") = sSkinFolderPath & "formbottomleft.jpg"
        End If
        If (FormBM IsNot Nothing) Then
            FormBM.Attributes("background") = sSkinFolderPath & "formbottom.jpg"
        End If
        If (FormBR IsNot Nothing) Then
            FormBR.Attributes("background") = sSkinFolderPath & "formbottomRight.jpg"
        End If
        If (BottomRight IsNot Nothing) Then
            ' The bottom-right image uses formbottom.jpg, the same file as the middle bottom cell.
            BottomRight.Src = sSkinFolderPath & "formbottom.jpg"
        End If


        Dim TD1 As HtmlTableCell = Me.FindControl("TD1")
        Dim TD2 As HtmlTableCell = Me.FindControl("TD2")
        Dim TD3 As HtmlTableCell = Me.FindControl("TD3")
        ' The header cells take their background from the skin's images folder rather than its
        ' Form folder.
        TD1.Attributes("background") = Me.Request.ApplicationPath & "/Skins/" & Me.Session("skinname") & "/images/ent_ui_02.jpg"
        TD2.Attributes("background") = Me.Request.ApplicationPath & "/Skins/" & Me.Session("skinname") & "/images/ent_ui_03.jpg"


        Dim Img1 As HtmlImage = Me.FindControl("Img1")
        ' Unlike the paths above, this one is app-relative with "~/", which the HtmlImage resolves
        ' against the application root when it renders.
        Img1.Src = "~/Skins/" & Me.Session("skinname") & "/images/ent_ui_01.jpg"


    End Sub

    ''' <summary>
    ''' Points the Style1 link at the skin's AppStyle.css. It throws if the master markup has no
    ''' Style1 link or the session has no skin name to build a meaningful path.
    ''' </summary>
    Public Sub LoadAppSkinStyleSheet()

        Dim Style1 As HtmlLink = Me.FindControl("Style1")
        Style1.Href = Request.ApplicationPath & "/Skins/" & HttpContext.Current.Session.Item("skinname") & "/AppStyle.css"
    End Sub

    ''' <summary>
    ''' Maps a report type code to the URL of its entry page with the group id appended, without a
    ''' leading "~/". For example, (103, 7) gives
    ''' "Reporting/CaseReportMain.aspx?refreshp=y&amp;groupid=7", and SetupLinkForGroups then
    ''' prefixes "~/". Codes 143 and 151 ignore the group id, and any code not listed gives "".
    ''' Callers must keep this list in step with GetGroupsByReportType.
    ''' </summary>
    Private Function GenerateLink(ByVal ReportType As Integer, ByVal GroupId As Integer) As String
        Dim tp As New ZENMERELPermissions(CInt(Session.Item("userguid")), CStr(Application("SQLConnectionString")))

        Select Case ReportType
            Case 100 'Daily event
                ' Code 100 returns a do-nothing JavaScript URL. For Daily Events the real client
                ' action is carried in the Target string passed to SetupLinkForGroups.
                Return "javascript:void(0);"
            Case 101 'Shift information
                Return "Modules/EventShift/ShiftInformationSingle.aspx?windowed=0&id=new&groupid=" & GroupId
            Case 103 'Case Report
                Return "Reporting/CaseReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 104 'Activity Report
                Return "Reporting/ActivityReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 108 'Tow Vehicle Report
                Return "Reporting/TowedVehicleReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 109 'Trespass Reports
                Return "Reporting/TrespassReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 110 'Lost Item Report
                Return "Reporting/LostItemReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 111 'Citation Report
                Return "Reporting/CitationReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 113 'BOLO Reports
                Return "Reporting/BoloReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 124 'Followup Reports
                Return "Reporting/FollowUpReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 136 'Visitor Tracking
                Return "Modules/VisitorTracking/VisitorTracking.aspx?groupid=" & GroupId
            Case 140 'Found Items
                Return "Reporting/FoundItemReportMain.aspx?refreshp=y&groupid=" & GroupId
            Case 142 'Property Manager
                Return "Modules/PropertyOnHand/PropertyManager.aspx?groupid=" & GroupId
            Case 143 'Property Search

                ' Property Search takes no group id, so the URL ends with a bare "?".
                Return "PropertySearchMain.aspx?"
            Case 150 'Shift Question Setup
                Return "Modules/EventShift/ShiftQuestionSetup.aspx?windowed=0&groupid=" & GroupId
            Case 151 'My Shift Information
                ' "My Shift Information" opens the latest entry rather than a per-group new one,
                ' so GroupId is not appended.
                Return "Modules/EventShift/ShiftInformationSingle.aspx?windowed=0&id=latest&"
            Case 152 'Outside Crime
                Return "Modules/Clery/OutsideCrime.aspx?windowed=0&groupid=" & GroupId
            Case 153 'Outside Crime Contact log
                Return "Modules/Clery/OutsideCrimeContactLog.aspx?windowed=0&groupid=" & GroupId
            Case 156 'Parking Permit
                Return "Reporting/ParkingPermit.aspx?groupid=" & GroupId
            Case 157 'Traffic Stop
                Return "Modules/TrafficStop/TrafficStop.aspx?groupid=" & GroupId

            Case 159 'WPV Report
                Return "Reporting/WPVMain.aspx?refreshp=y&groupid=" & GroupId

            Case 160 'Emergency Response
                Return "Reporting/EmergencyResponseMain.aspx?refreshp=y&groupid=" & GroupId

            ' 9998 and 9999 are menu codes defined here rather than database report types. They
            ' let supervisor shift entry and group documents use the same per-group link
            ' machinery.
            Case 9998 'Add Supervisor Shift
                Return "Modules/EventShift/ShiftInformationGroup.aspx?windowed=0&groupid=" & GroupId
            Case 9999 'Add group Document
                Return "DocumentInsert.aspx?groupid=" & GroupId
            Case -1

                Return ""
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the groups in which the current user holds the permission needed for a report type
    ''' code, and that DataTable drives SetupLinkForGroups. Column 0 is read as the group id and
    ''' column 1 as the group's display name. Unknown codes return Nothing, and SetupLinkForGroups
    ''' reads .Rows on the result, so it must only be called with codes listed here.
    ''' </summary>
    Private Function GetGroupsByReportType(ByVal ReportType As Integer) As DataTable
        Dim LoggedInUser As New ZENMERELPermissions(CInt(Session.Item("userguid")), CStr(Application("SQLConnectionString")))

        Select Case ReportType
            Case 100 'Daily event
                ' Daily event (100) and new shift (101) share the same requirement: Daily_event
                ' with ReadWrite.
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Daily_event, ReadWritePrintType.ReadWrite, 0, 0)

            Case 101 'Shift information
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Daily_event, ReadWritePrintType.ReadWrite, 0, 0)
            Case 103 'Case Report
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Case_Reports, ReadWritePrintType.ReadWrite, 0, 0)

            Case 104 'Activity Report
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Activity_Report, ReadWritePrintType.ReadWrite, 0, 0)
            Case 108 'Tow Vehicle Report
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Towed_Vehicle_Report, ReadWritePrintType.ReadWrite, 0, 0)
            Case 109 'Trespass Reports
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Trespass_Report, ReadWritePrintType.ReadWrite, 0, 0)

            Case 110 'Lost Item Report
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Lost_Item_Report, ReadWritePrintType.ReadWrite, 0, 0)
            Case 111 'Citation Report
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Citation_Report, ReadWritePrintType.ReadWrite, 0, 0)
            Case 113 'BOLO Reports
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.BOLO_Report, ReadWritePrintType.ReadWrite, 0, 0)
            Case 124 'Followup Reports
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Follow_Up_Report, ReadWritePrintType.ReadWrite, 0, 0)
            Case 136 'Visitor Tracking
                ' Visitor tracking checks the ReportingOnly level rather than ReadWrite, matching
                ' the gate in SetupVisitorTracking.
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Visitor_Tracking, ReadWritePrintType.ReportingOnly, 0, 0)
            Case 140 'Found Items
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Found_Items_Report, ReadWritePrintType.ReadWrite, 0, 0)
            Case 142 'Property Manager
                ' Property Manager requires CreateUpdateDelete on the module and also the
                ' Property_Manager_search role passed as the third argument.
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Property_Manager, ReadWritePrintType.CreateUpdateDelete, UserRoleType.Property_Manager_search, 0)
            Case 143 'Property Search

                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Property_Manager, ReadWritePrintType.ReadOnly, 0, 0)

            Case 150 'Shift Question Setup
                ' Shift Question Setup (150) and supervisor shift entry (9998) use the same query:
                ' the Supervisor role with ReportingOnly on Daily_event.
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Daily_event, ReadWritePrintType.ReportingOnly, UserRoleType.Supervisor, 0)
            Case 151 'My Shift Information
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Daily_event, ReadWritePrintType.ReadWrite, 0, 0)
            Case 152 'Outside Crime
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Clery, ReadWritePrintType.ReadWrite, 0, 0)
            Case 153 'Outside Crime Contact log
                ' The law enforcement contact log (153) is limited to groups at the UserOnly level
                ' of the Clery module.
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Clery, ReadWritePrintType.UserOnly, 0, 0)
            Case 156 'Parking Permit
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Parking_Permit, ReadWritePrintType.ReadWrite, 0, 0)
            Case 157 'Traffic Stop
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Traffic_Stop, ReadWritePrintType.ReportingOnly, 0, 0)
            Case 159 'WPV Report
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Workplace_Violence, ReadWritePrintType.ReadWrite, 0, 0)

            Case 160 'Emergency Response
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Emergency_Response, ReadWritePrintType.ReadWrite, 0, 0)

            Case 9998 'Add Supervisor Shift
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Daily_event, ReadWritePrintType.ReportingOnly, UserRoleType.Supervisor, 0)
            Case 9999 'Add group Document
                ' Group documents (9999) are offered for every group where the user has ReadOnly
                ' on the Clery module.
                Return LoggedInUser.GetGroupsByPermissions(ModuleType.Clery, ReadWritePrintType.ReadOnly, 0, 0)
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Reads ModuleMenuListGet for the session user into a three-column table and stores it in
    ''' ViewState under "ModuleList", where GetModuleCustomLabel finds it. InitializeMenu calls this
    ''' before any menu setup on every request, so labels always come from a fresh read. Because the
    ''' table lives in ViewState, it is serialized into the page's view state on each response.
    ''' </summary>
    Public Sub LoadModuleList()    'Load Permission list

        Dim PermissionReader As SqlDataReader
        Dim PermissionConnection As New SqlConnection()
        Dim PermissionCommand As New SqlCommand()
        Dim PermissionListTable As DataTable
        Dim PermissionRow As DataRow
        PermissionConnection.ConnectionString = Application("SQLConnectionString")
        PermissionListTable = New DataTable()
        Dim Col As New DataColumn("pk_Module", GetType(System.Int32))
        PermissionListTable.Columns.Add(Col)
        Col = New DataColumn("CustomLabel", GetType(System.String))
        PermissionListTable.Columns.Add(Col)
        Col = New DataColumn("Module", GetType(System.String))
        PermissionListTable.Columns.Add(Col)

        PermissionCommand.CommandText = "dbo.[ModuleMenuListGet]"
        PermissionCommand.CommandType = CommandType.StoredProcedure
        PermissionCommand.Connection = PermissionConnection

        Dim Parameter As New SqlParameter("@fk_user", SqlDbType.Int, 4)
        PermissionCommand.Parameters.Add(Parameter)
        PermissionCommand.Parameters("@fk_User").Value = Session("userguid")

        PermissionConnection.Open()
        ' With CloseConnection, closing the reader also closes the connection. The later explicit
        ' Close is then a harmless second close.
        PermissionReader = PermissionCommand.ExecuteReader(CommandBehavior.CloseConnection)

        While PermissionReader.Read()
            PermissionRow = PermissionListTable.NewRow
            ' Columns are copied by position, so the procedure's first three columns must be the
            ' module key, the custom label and the module name, in that order.
            PermissionRow(0) = PermissionReader(0)
            PermissionRow(1) = PermissionReader(1)
            PermissionRow(2) = PermissionReader(2)
            PermissionListTable.Rows.Add(PermissionRow)
        End While

        PermissionReader.Close()
        PermissionListTable.AcceptChanges()
        ' The module list is stored after the reader is closed, so a read failure leaves any
        ' earlier list from view state in place.
        ViewState.Item("ModuleList") = PermissionListTable
        PermissionConnection.Close()

    End Sub

    ''' <summary>
    ''' Scans the ViewState module list row by row for a matching module key and returns its
    ''' CustomLabel. For example, GetModuleCustomLabel(100) gives the label used for the Daily
    ''' Events submenu. An id with no row returns "", which leaves that menu item's text empty. It
    ''' depends on LoadModuleList having run in the same request, because an absent table causes a
    ''' NullReferenceException.
    ''' </summary>
    Private Function GetModuleCustomLabel(ByVal pk_Module As Int32) As String

        Dim dtModuleList As DataTable = ViewState.Item("ModuleList")
        Dim i As Int32 = 0
        For i = 0 To dtModuleList.Rows.Count - 1
            ' Column 0 holds a boxed Int32 and is compared with late-bound equality, so a DBNull
            ' key would fail this comparison rather than be skipped.
            If dtModuleList.Rows(i)(0) = pk_Module Then
                Return CType(dtModuleList.Rows(i)("CustomLabel"), String)

            End If
        Next
        Return ""

    End Function

    ''' <summary>
    ''' Runs ReportTypeList for the session user and returns key, custom label and type name by
    ''' column position. When the procedure returns no rows the table is empty but keeps its three
    ''' columns, so callers can loop over Rows without a check. MenuSetupSearch adds one report
    ''' search child for each row.
    ''' </summary>
    Public Function GetReportTypeList() As DataTable
        Dim PConnection As New SqlConnection(CStr(Application("SQLConnectionString")))
        Dim PCommand As New SqlCommand()
        Dim dtReportType As New DataTable()
        Dim PReader As SqlDataReader

        Dim Drow As DataRow

        'Add columns to Product list
        dtReportType.Columns.Add("pk_ReportType", GetType(System.Int32))
        dtReportType.Columns.Add("CustomLabel", GetType(System.String))
        dtReportType.Columns.Add("ReportType", GetType(System.String))
        PCommand.Parameters.Add("@input", SqlDbType.Int, 4)
        PCommand.Connection = PConnection
        PCommand.CommandType = CommandType.StoredProcedure
        PCommand.Parameters("@input").Value = Session("userguid")
        PCommand.CommandText = "ReportTypeList"

        PConnection.Open()
        PReader = PCommand.ExecuteReader(CommandBehavior.CloseConnection)
        'Ensure Datareader actually returned values
        If PReader.HasRows Then
            While PReader.Read
                Drow = dtReportType.NewRow
                Drow(0) = PReader(0)
                Drow(1) = PReader(1)
                Drow(2) = PReader(2)
                dtReportType.Rows.Add(Drow)
            End While
        End If
        ' The connection was opened with CloseConnection on the reader, and the reader is never
        ' closed explicitly here. This Close is what releases the connection.
        PConnection.Close()

        Return dtReportType

    End Function

    ''' <summary>
    ''' ReviewIsReviewer returns a count for the session user: 0 gives False and any value of 1 or
    ''' more gives True. A negative value matches no case and falls through to End Function, which
    ''' yields the Boolean default False.
    ''' </summary>
    Private Function UserCanReview() As Boolean
        Dim UserIsReviewer As Integer
        Dim PConnection As New SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim PCommand As New SqlClient.SqlCommand()
        PCommand.CommandText = "ReviewIsReviewer"
        PCommand.Connection = PConnection
        PCommand.CommandType = CommandType.StoredProcedure
        PCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int))
        PCommand.Parameters("@fk_User").Value = Session("userguid")
        PConnection.Open()
        UserIsReviewer = CInt(PCommand.ExecuteScalar)
        PConnection.Close()
        Select Case UserIsReviewer
            Case 0
                Return False
            Case Is >= 1
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Rebuilds the entire menu from nothing on each request. LoadModuleList runs first because
    ''' several setup methods read module labels from it. The top-level order is Dashboard,
    ''' Reporting, Modules, Searches, My Information, Supervisor, Logout. Reporting and Modules
    ''' appear only when they have children, and Supervisor only when the user qualifies.
    ''' </summary>
    Private Sub InitializeMenu()
        Dim LoggedInUser As New ZENMERELPermissions(CInt(Session.Item("userguid")), CStr(Application("SQLConnectionString")))
        ApplySkinning()
        LoadModuleList()
        ' Clearing first prevents duplicate top-level items when the menu keeps items from view
        ' state across postbacks.
        Menu1.Items.Clear()
        MenuSetupDashboard(LoggedInUser)
        MenuSetupReporting(LoggedInUser)
        MenuSetupModule(LoggedInUser)
        MenuSetupSearch(LoggedInUser)
        MenuSetupMyInformation(LoggedInUser)
        MenuSetupSupervisor(LoggedInUser)
        MenuSetupLogout(LoggedInUser)
    End Sub

    Private Sub ApplySkinning()
        LoadAppStyleSheet()

    End Sub

    Private Sub LoadAppStyleSheet()
    End Sub
    ''' <summary>
    ''' The Dashboard item is added for every user, with no permission check.
    ''' </summary>
    Private Sub MenuSetupDashboard(ByRef LoggedInUser As ZENMERELPermissions)
        Dim PMI As New MenuItem
        PMI.Text = "Dashboard"
        PMI.NavigateUrl = "~/Dashboard.aspx"
        PMI.KeyboardShortcut = "d"
        PMI.LookId = "dashboard"
        Menu1.Items.Add(PMI)
    End Sub
    ''' <summary>
    ''' Children come from GetNewReportsListing, one per report type the user can create. The
    ''' Reporting item is added only if at least one child was produced, so a user with no
    ''' reportable groups sees no Reporting menu.
    ''' </summary>
    Private Sub MenuSetupReporting(ByRef LoggedInUser As ZENMERELPermissions)

        Dim PMI As New MenuItem

        PMI.Text = "Reporting"
        PMI.CssClass = "Reporting"

        PMI.KeyboardShortcut = "r"
        ' 155 by 42 is the size every top-level menu item uses here.
        PMI.Width = New Unit(155)
        PMI.Height = New Unit(42)
        PMI.LookId = "reporting"
        GetNewReportsListing(LoggedInUser, PMI)
        If PMI.Items.Count > 0 Then Menu1.Items.Add(PMI)

    End Sub

    ''' <summary>
    ''' Each Setup call below appends its own submenu only when its permission check passes, and the
    ''' call order is the order shown on screen. The Modules item is omitted when none of them added
    ''' anything.
    ''' </summary>
    Private Sub MenuSetupModule(ByRef LoggedInUser As ZENMERELPermissions)
        Dim PMI As New MenuItem
        PMI.Text = "Modules"
        PMI.CssClass = "Modules"
        PMI.AccessKey = "o"
        PMI.Height = New Unit(42)
        PMI.Width = New Unit(155)
        PMI.LookId = "modules"

        SetupDailyEvents(LoggedInUser, PMI)
        SetupClery(LoggedInUser, PMI)
        SetupKeyTracking(LoggedInUser, PMI)
        SetupTraining(LoggedInUser, PMI)
        SetupVisitorTracking(LoggedInUser, PMI)
        SetupWorkPlaceViolence(LoggedInUser, PMI)
        SetupEmergencyResponse(LoggedInUser, PMI)
        SetupPropertyManager(LoggedInUser, PMI)
        SetupInvestigation(LoggedInUser, PMI)
        SetupTrafficStop(LoggedInUser, PMI)
        SetupParkingPermit(LoggedInUser, PMI)
        If PMI.Items.Count > 0 Then Menu1.Items.Add(PMI)
    End Sub

    ''' <summary>
    ''' Builds every candidate search item first and then adds them in a fixed order: Animals,
    ''' Businesses, Citations, Contacts, Emergency Response, Permits, Property, Reports,
    ''' Trespassers, Vehicles, Work Place Violence. Only Citations, Emergency Response, Permits,
    ''' Property, Trespassers and Work Place Violence depend on permissions. The Searches item
    ''' itself is always added to the menu.
    ''' </summary>
    Private Sub MenuSetupSearch(ByRef LoggedInUser As ZENMERELPermissions)
        Dim RType As DataTable
        ' The trespass and citation checks use the ReportingOnly level. Citations and Trespassers
        ' are listed only when these are True.
        Dim IsTrespass As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Trespass_Report, ReadWritePrintType.ReportingOnly)
        Dim IsCitation As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Citation_Report, ReadWritePrintType.ReportingOnly)

        'Menu Declarations
        Dim SearchItem As MenuItem
        Dim AnimalSearch As MenuItem
        Dim BusinessSearch As MenuItem
        Dim CitationSearch As MenuItem
        Dim ContactSearch As MenuItem
        Dim EmergencyResponse As MenuItem
        Dim ParkingPermit As MenuItem
        Dim PropertySearh As MenuItem
        Dim ReportSearch As MenuItem
        Dim TrespassSearch As MenuItem
        Dim VehicleSearch As MenuItem
        Dim TempItem As MenuItem
        Dim i As Integer
        Dim WorkPlaceViolence As MenuItem
        'Build Searches
        SearchItem = New MenuItem
        SearchItem.Text = "Searches"
        SearchItem.AccessKey = "s"
        SearchItem.Height = New Unit(42)
        SearchItem.Width = New Unit(155)
        SearchItem.LookId = "searches"

        AnimalSearch = New MenuItem
        AnimalSearch.Text = "Animals"
        AnimalSearch.NavigateUrl = "~/Reporting/AnimalSearchFull.aspx"
        SearchItem.CssClass = "Search"
        ' Animals is added right away, which places it first among the search items.
        SearchItem.Items.Add(AnimalSearch)

        BusinessSearch = New MenuItem
        BusinessSearch.Text = "Businesses"
        BusinessSearch.NavigateUrl = "~/Reporting/BusinesscontactSearch.aspx"

        SearchItem.CssClass = "Search"

        CitationSearch = New MenuItem
        CitationSearch.Text = "Citations"
        CitationSearch.NavigateUrl = "~/Reporting/CitationSearch.aspx"
        ContactSearch = New MenuItem
        ContactSearch.Text = "Contacts"
        ContactSearch.NavigateUrl = "~/Reporting/EntitySearchFull.aspx"

        ' The property search item stays Nothing unless the user has ReadOnly or Print on
        ' Property_Manager. The Nothing check further down decides whether it appears.
        PropertySearh = Nothing
        ParkingPermit = New MenuItem
        ParkingPermit.Text = "Permits"
        ParkingPermit.NavigateUrl = "~/Modules/ParkingPermit/ParkingPermitSearch.aspx"
        EmergencyResponse = New MenuItem
        EmergencyResponse.Text = "Emergency Response"
        EmergencyResponse.NavigateUrl = "~/Modules/EmergencyResponse/EmergencyResponseSearch.aspx"
        ' Or does not short-circuit, so both permission queries run even when the first returns
        ' True.
        If LoggedInUser.CheckGroupsForModule(ModuleType.Property_Manager, ReadWritePrintType.ReadOnly) Or
           LoggedInUser.CheckGroupsForModule(ModuleType.Property_Manager, ReadWritePrintType.Print) Then
            PropertySearh = New MenuItem
            PropertySearh.Text = "Property"
            PropertySearh.NavigateUrl = "~/Modules/PropertyOnHand/PropertySearchMain.aspx"
        End If

        ReportSearch = New MenuItem
        ReportSearch.Text = "Reports"
        ReportSearch.NavigateUrl = "~/Reporting/ReportSearchMain.aspx"
        TrespassSearch = New MenuItem
        TrespassSearch.Text = "Trespassers"
        TrespassSearch.NavigateUrl = "~/Reporting/TrespassSearch.aspx"
        VehicleSearch = New MenuItem
        VehicleSearch.Text = "Vehicles"
        VehicleSearch.NavigateUrl = "~/Reporting/VehicleSearchMain.aspx"


        ' Each report type becomes a child of Reports. For example, a row with key 5 and label
        ' "Incident" produces an "Incident" item linking to ReportSearchMain.aspx?reporttype=5.
        ' Column 1 is the CustomLabel column and column 0 is the key.
        RType = GetReportTypeList()

        For i = 0 To RType.Rows.Count - 1
            TempItem = New MenuItem
            TempItem.Text = CStr(RType.Rows(i)(1))
            TempItem.NavigateUrl = "~/Reporting/ReportSearchMain.aspx?reporttype=" & RType.Rows(i)(0)
            ReportSearch.Items.Add(TempItem)

        Next
        If (BusinessSearch IsNot Nothing) Then
            SearchItem.Items.Add(BusinessSearch)
        End If
        ' And does not short-circuit, but both operands are plain booleans here, so this only
        ' combines the permission flag with the item check.
        If (IsCitation And (CitationSearch IsNot Nothing)) Then
            SearchItem.Items.Add(CitationSearch)
        End If
        If (ContactSearch IsNot Nothing) Then
            SearchItem.Items.Add(ContactSearch)
        End If
        ' Emergency response and work place violence searches are gated by the ReadOnly level of
        ' their modules, unlike citations and trespass, which use ReportingOnly.
        If LoggedInUser.CheckGroupsForModule(ModuleType.Emergency_Response, ReadWritePrintType.ReadOnly) Then
            SearchItem.Items.Add(EmergencyResponse)
        End If
        If (LoggedInUser.CheckGroupsForModule(ModuleType.Parking_Permit, ReadWritePrintType.ReadOnly)) Then
            SearchItem.Items.Add(ParkingPermit)
        End If

        If (PropertySearh IsNot Nothing) Then
            SearchItem.Items.Add(PropertySearh)
        End If

        If (ReportSearch IsNot Nothing) Then
            SearchItem.Items.Add(ReportSearch)
        End If
        If (IsTrespass And (TrespassSearch IsNot Nothing)) Then
            SearchItem.Items.Add(TrespassSearch)
        End If
        If (VehicleSearch IsNot Nothing) Then
            SearchItem.Items.Add(VehicleSearch)
        End If

        WorkPlaceViolence = New MenuItem
        WorkPlaceViolence.Text = "Work Place Violence"
        WorkPlaceViolence.NavigateUrl = "~/Modules/WorkPlaceViolence/WPVSearch.aspx"
        If LoggedInUser.CheckGroupsForModule(ModuleType.Workplace_Violence, ReadWritePrintType.ReadOnly) Then
            SearchItem.Items.Add(WorkPlaceViolence)
        End If

        ' SearchItem was assigned above, so this check always passes and Searches is always shown.
        If (SearchItem IsNot Nothing) Then
            Menu1.Items.Add(SearchItem)
        End If
    End Sub

    ''' <summary>
    ''' My Information is added for every user. Its order is Change Password, the three report
    ''' counters from SetupMyReports, Tasks, then group notes and group documents. CssClass is
    ''' assigned twice, and the later value "MyInformationOver" is the one that applies.
    ''' </summary>
    Private Sub MenuSetupMyInformation(ByRef LoggedInUser As ZENMERELPermissions)

        Dim PMI As New MenuItem
        Dim GroupNotes As MenuItem
        Dim SVD As MenuItem
        Dim UT As MenuItem

        PMI.Text = "My Information"
        PMI.AccessKey = "m"
        PMI.CssClass = "MyInformation"
        PMI.Height = New Unit(42)
        PMI.Width = New Unit(155)
        PMI.CssClass = "MyInformationOver"
        PMI.LookId = "myInformation"

        UT = New MenuItem()
        UT.Text = "Change Password"
        UT.NavigateUrl = "~/PasswordChange.aspx"

        GroupNotes = New MenuItem()
        GroupNotes.Text = "View Group Notes"
        GroupNotes.NavigateUrl = "~/GroupNotes.aspx"

        SVD = New MenuItem()
        SVD.Text = "View Group Documents"
        SVD.NavigateUrl = "~/GroupDocuments.aspx"

        ' The password item is added before the counters so it stays first in the submenu.
        PMI.Items.Add(UT) 'Add the password menu item
        SetupMyReports(PMI)
        SetupTasks(LoggedInUser, PMI)
        PMI.Items.Add(GroupNotes) 'Add the group notes menu item
        PMI.Items.Add(SVD) 'Add the group documents menu item

        Menu1.Items.Add(PMI)

    End Sub

    ''' <summary>
    ''' The Supervisor menu appears when the user has the Supervisor role, the Add_Group_Documents
    ''' role, or reviewer status from UserCanReview. Users who qualify only as reviewers get just
    ''' "Reviewable Reports". The other items need one of the two roles.
    ''' </summary>
    Private Sub MenuSetupSupervisor(ByRef LoggedInuser As ZENMERELPermissions)
        Dim PMI As MenuItem
        Dim AdimnReporting As MenuItem
        Dim ManageGroups As MenuItem
        Dim ManageUsers As MenuItem
        Dim ReportsToReview As MenuItem
        Dim CurrentTrespassReport As MenuItem
        Dim IsSupervisor As Boolean = LoggedInuser.GetRolePermission(UserRoleType.Supervisor)
        Dim AddGroupDocuments As Boolean = LoggedInuser.GetRolePermission(UserRoleType.Add_Group_Documents)
        ' UserCanReview runs its stored procedure even when a role already qualifies the user,
        ' because all three values are computed before the test.
        Dim CanReview As Boolean = UserCanReview()
        If (AddGroupDocuments Or IsSupervisor Or CanReview) Then

            PMI = New MenuItem
            PMI.Text = "Supervisor"
            PMI.CssClass = "Supervisor"
            PMI.AccessKey = "u"
            PMI.Height = New Unit(42)
            PMI.Width = New Unit(155)
            PMI.Target = "_blank"
            PMI.LookId = "supervisor"
            ' The parent is added to the menu before its children. Later Items.Add calls still
            ' appear because the same MenuItem object is modified afterwards.
            Menu1.Items.Add(PMI)
            If (AddGroupDocuments Or IsSupervisor) Then
                ' Uses code 9999, so the link is built once for each group where the user has
                ' Clery ReadOnly. Nothing is added when there are no such groups.
                SetupLinkForGroups(PMI, "Add New Group Document", 9999, "")
                AdimnReporting = New MenuItem()
                AdimnReporting.Text = "Admin Reporting"
                AdimnReporting.NavigateUrl = "~/Reporting/SupervisorReporting.aspx"
                PMI.Items.Add(AdimnReporting)
                ' Only users with Print on Trespass_Report see the printable list of current
                ' trespasses.
                If (LoggedInuser.CheckGroupsForModule(ModuleType.Trespass_Report, ReadWritePrintType.Print)) Then
                    CurrentTrespassReport = New MenuItem()
                    CurrentTrespassReport.Text = "Current Trespass Report"
                    CurrentTrespassReport.NavigateUrl = "~/Reporting/ActiveTrespassPrintPrep.aspx"
                    PMI.Items.Add(CurrentTrespassReport)
                End If
                ManageGroups = New MenuItem()
                ManageUsers = New MenuItem()
                ManageGroups.Text = "Manage Groups"
                ManageGroups.NavigateUrl = "~/GroupSniffer.aspx"
                ManageUsers.Text = "Manage Users"
                ManageUsers.NavigateUrl = "~/UserSniffer.aspx"
                PMI.Items.Add(ManageGroups)
                PMI.Items.Add(ManageUsers)
            End If


            ' Every user who reaches this block sees the review list, reviewers included.
            ReportsToReview = New MenuItem()
            ReportsToReview.Text = "Reviewable Reports"
            ReportsToReview.NavigateUrl = "~/Reporting/ReportsToReview.aspx"
            PMI.Items.Add(ReportsToReview)
            If (AddGroupDocuments Or IsSupervisor) Then
                ' Shift Question Setup (code 150) comes last and uses the supervisor query, so it
                ' appears only for groups where that role check returns rows.
                SetupLinkForGroups(PMI, "Shift Question Setup", 150, "")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Logout is added last, for every user.
    ''' </summary>
    Private Sub MenuSetupLogout(ByRef LoggedInuser As ZENMERELPermissions)
        Dim PMI As New MenuItem
        PMI.Text = "Logout"
        PMI.NavigateUrl = "~/Logout.aspx"
        PMI.AccessKey = "l"
        PMI.Width = New Unit(155)
        PMI.Height = New Unit(42)
        PMI.LookId = "logout"
        PMI.CssClass = "Logout"
        Menu1.Items.Add(PMI)

    End Sub
    ''' <summary>
    ''' Turns the group list for a report code into menu entries under PI. With no groups nothing is
    ''' added. With exactly one group, the item itself links to that group. With several, it becomes
    ''' a parent with one child per group, named from column 1. For example, three groups for code
    ''' 103 give an item with three children, each linking to
    ''' "~/Reporting/CaseReportMain.aspx?refreshp=y&amp;groupid=" plus that group's id. Target is
    ''' copied onto the items, so a caller can pass "_blank" or a script string.
    ''' </summary>
    Private Sub SetupLinkForGroups(ByRef PI As MenuItem, ByVal LinkText As String, ByVal fk_ReportType As Integer, ByVal Target As String)
        'PI is the MenuItem for the Parent
        Dim GroupTable As DataTable = GetGroupsByReportType(fk_ReportType)
        Dim i As Integer
        Dim PortItem As MenuItem
        Dim GroupItem As MenuItem
        GroupItem = New MenuItem

        ' The text is set only when there are rows. Otherwise the item is never added, so its
        ' empty text is never shown.
        If (GroupTable.Rows.Count > 0) Then
            GroupItem.Text = LinkText
        End If

        For i = 0 To GroupTable.Rows.Count - 1
            ' This test is inside the loop, but with a single row the loop body runs once, so the
            ' one-group branch executes exactly once.
            If GroupTable.Rows.Count = 1 Then
                GroupItem.Target = Target
                ' Codes 100 and 101 skip the "~/" prefix and use GenerateLink's result as is: the
                ' JavaScript URL for 100 and a URL relative to the current page for 101.
                If (fk_ReportType = 100 Or fk_ReportType = 101) Then
                    GroupItem.NavigateUrl = GenerateLink(fk_ReportType, CInt(GroupTable.Rows(i)(0)))
                Else
                    GroupItem.NavigateUrl = "~/" & GenerateLink(fk_ReportType, CInt(GroupTable.Rows(i)(0)))
                End If
            Else
                PortItem = New MenuItem
                PortItem.Text = CStr(GroupTable.Rows(i)(1))
                If (fk_ReportType = 100 Or fk_ReportType = 101) Then
                    PortItem.NavigateUrl = GenerateLink(fk_ReportType, CInt(GroupTable.Rows(i)(0)))
                Else
                    PortItem.NavigateUrl = "~/" & GenerateLink(fk_ReportType, CInt(GroupTable.Rows(i)(0)))
                End If
                PortItem.Target = Target
                ' The parent gets the same Target as its children, so clicking the parent opens in
                ' the same frame or window the children use.
                GroupItem.Target = Target
                GroupItem.Items.Add(PortItem)
            End If

        Next
        ' Nothing is added for a code whose query found no groups, which is why some submenus can
        ' end up empty.
        If GroupTable.Rows.Count > 0 Then PI.Items.Add(GroupItem)
    End Sub

    ''' <summary>
    ''' Calls UserReportCount, which returns three counts through output parameters, and shows them
    ''' in the item texts. For example, outputs 4, 2 and 10 give "Reports to Complete (4)", "Reports
    ''' for Review (2)" and "Reports Completed (10)". Only the completed list passes AcroPrint=1.
    ''' </summary>
    Private Sub SetupMyReports(ByRef PMI As MenuItem)
        Dim NewMenuItem As MenuItem
        Dim NewMenuItem1 As MenuItem
        Dim NewMenuItem2 As MenuItem
        Dim cmd As New SqlCommand()
        Dim conn As New SqlConnection(CStr(Application("SQLConnectionString")))
        Dim ReturnValues(3) As Integer

        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "UserReportCount"
        cmd.Parameters.Add("@fk_User", SqlDbType.Int, 4).Value = Session("userguid")
        cmd.Parameters.Add("@ReportsToComplete", SqlDbType.Int, 4).Direction = ParameterDirection.Output
        cmd.Parameters.Add("@ReportsForReview", SqlDbType.Int, 4).Direction = ParameterDirection.Output
        cmd.Parameters.Add("@ReportsCompleted", SqlDbType.Int, 4).Direction = ParameterDirection.Output

        cmd.Connection = conn
        conn.Open()
        cmd.ExecuteNonQuery()
        ' Parameters are read by index in the order they were added: index 0 is @fk_User, and 1 to
        ' 3 are the three outputs. Reordering the Add calls would mislabel the counts.
        ReturnValues(0) = CInt(cmd.Parameters.Item(1).Value)
        ReturnValues(1) = CInt(cmd.Parameters.Item(2).Value)
        ReturnValues(2) = CInt(cmd.Parameters.Item(3).Value)
        conn.Close()

        NewMenuItem = New MenuItem
        NewMenuItem1 = New MenuItem
        NewMenuItem2 = New MenuItem

        NewMenuItem.Text = "Reports to Complete (" & CStr(ReturnValues(0)) & ")"
        NewMenuItem.NavigateUrl = "~/Reporting/ReportBrowse.aspx?ShowInProgress=1&AcroPrint=0"

        NewMenuItem1.Text = "Reports for Review (" & CStr(ReturnValues(1)) & ")"
        NewMenuItem1.NavigateUrl = "~/Reporting/ReportBrowse.aspx?ShowForReview=1&AcroPrint=0"

        NewMenuItem2.Text = "Reports Completed (" & CStr(ReturnValues(2)) & ")"
        NewMenuItem2.NavigateUrl = "~/Reporting/ReportBrowse.aspx?ShowCompleted=1&AcroPrint=1"

        PMI.Items.Add(NewMenuItem)
        PMI.Items.Add(NewMenuItem1)
        PMI.Items.Add(NewMenuItem2)

    End Sub


    ''' <summary>
    ''' Builds the Daily Events submenu, labelled by module 100. It is shown only when the user has
    ''' ReportingOnly on Daily_event and is not marked IsNoAccess. ReadWrite adds the new event and
    ''' new shift links, the Supervisor role adds supervisor shift entry, and "Edit My Shift
    ''' Information" is always attempted. The submenu is added even if every group query returns
    ''' nothing and it ends up with no children.
    ''' </summary>
    Private Sub SetupDailyEvents(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim MainDE As New MenuItem
        Dim CanAddShift As Boolean

        CanAddShift = LoggedInUser.CheckGroupsForModule(ModuleType.Daily_event, ReadWritePrintType.ReportingOnly)
        Dim EventSingle As String = String.Empty

        ' The IsNoAccess check comes after the CheckGroupsForModule call, so that query runs even
        ' for users who are then turned away.
        If LoggedInUser.IsNoAccess = True Then Return
        If CanAddShift Then
            MainDE = New MenuItem
            MainDE.Text = GetModuleCustomLabel(100)
            Dim AddEvent As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Daily_event, ReadWritePrintType.ReadWrite)


            Dim IsSupervisor As Boolean = LoggedInUser.GetRolePermission(UserRoleType.Supervisor)
            EventSingle = "DailyEventSingle.htm"
            If AddEvent Then
                ' The Target here is a script call rather than a window name. The doubled quotes
                ' make it CanNavigate("DailyEventSingle.htm"); on each generated item, and it
                ' pairs with the do-nothing URL GenerateLink returns for code 100.
                SetupLinkForGroups(MainDE, "Add Daily Event", 100, "CanNavigate(""" & EventSingle & """);")
            End If


            If AddEvent Then
                SetupLinkForGroups(MainDE, "Add New Shift", 101, "")
            End If
            If IsSupervisor Then
                SetupLinkForGroups(MainDE, "Add Supervisor Shift Entry", 9998, "")
            End If
            ' Code 151 uses the same ReadWrite query as 100, so this item appears only for users
            ' with ReadWrite groups, even though the call itself is unconditional.
            SetupLinkForGroups(MainDE, "Edit My Shift Information", 151, "")


            pmi.Items.Add(MainDE)

        End If

    End Sub


    ''' <summary>
    ''' Builds the Clery submenu, labelled by module 119, when the user has ReportingOnly on the
    ''' Clery module. The levels used are: ReadWrite adds Outside Crime links; Print adds Annual
    ''' Report and Public Crime Log; ReadOnly or ReadWrite adds the find page and the contact log;
    ''' the Supervisor or Add_Group_Documents role adds the review list. The submenu is added even
    ''' if none of these checks pass.
    ''' </summary>
    Private Sub SetupClery(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim MainClery As New MenuItem
        Dim ViewSubmittedOCList As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Clery, ReadWritePrintType.ReadOnly)
        Dim CanAddOutsideCrimeInfo As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Clery, ReadWritePrintType.ReadWrite)
        Dim ViewSubmittedPCLog As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Clery, ReadWritePrintType.Print)
        Dim CanEditOutsideCrimeInfo As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Clery, ReadWritePrintType.ReportingOnly)
        If (CanEditOutsideCrimeInfo) Then
            MainClery.Text = GetModuleCustomLabel(119)
            If (CanAddOutsideCrimeInfo) Then
                SetupLinkForGroups(MainClery, "Add Outside Crime", 152, "")
            End If
            If (ViewSubmittedPCLog) Then
                Dim PublicCrimeLogItem As New MenuItem()
                PublicCrimeLogItem.Text = "Annual Report"
                PublicCrimeLogItem.NavigateUrl = "~/Modules/Clery/CleryAnnualReport.aspx"
                MainClery.Items.Add(PublicCrimeLogItem)
            End If
            ' The contact log link (code 153) also depends on UserOnly groups from
            ' GetGroupsByReportType, so this branch can add the find page without the log.
            If (ViewSubmittedOCList Or CanAddOutsideCrimeInfo) Then
                Dim FindOutsideCrime As New MenuItem()
                FindOutsideCrime.Text = "Find Outside Crime"
                FindOutsideCrime.NavigateUrl = "~/Modules/Clery/OutsideCrimeFind.aspx"
                MainClery.Items.Add(FindOutsideCrime)
                SetupLinkForGroups(MainClery, "Law Enforcement Contact Log", 153, "")
            End If
            ' Public Crime Log has the same Print gate as Annual Report above but is added after
            ' the find and contact log items, which places it lower in the list.
            If (ViewSubmittedPCLog) Then
                Dim PublicCrimeLogItem As New MenuItem()
                PublicCrimeLogItem.Text = "Public Crime Log"
                PublicCrimeLogItem.NavigateUrl = "~/Modules/Clery/CleryPublicCrimeLog.aspx"
                MainClery.Items.Add(PublicCrimeLogItem)
            End If
            If LoggedInUser.GetRolePermission(UserRoleType.Supervisor) Or LoggedInUser.GetRolePermission(UserRoleType.Add_Group_Documents) Then
                Dim ReportsForReview As New MenuItem()
                ReportsForReview.Text = "Reports For Review"
                ReportsForReview.NavigateUrl = "~/Modules/Clery/CleryReportsReviewList.aspx"
                MainClery.Items.Add(ReportsForReview)
            End If

            pmi.Items.Add(MainClery)
        End If
    End Sub


    ''' <summary>
    ''' Builds the Key Tracking submenu, labelled by module 110, when the user has ReportingOnly on
    ''' Key_Tracking. The items and their gates are: Browse needs ReadOnly; Check In/Out and Setup
    ''' both need ReadWrite; Reports needs Print. The submenu is added even when it has no children.
    ''' </summary>
    Private Sub SetupKeyTracking(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim MainKeyTracking As New MenuItem

        Dim KeyRingCheckOut As MenuItem
        Dim KeyRingBrowse As MenuItem
        Dim KeyRingReporting As MenuItem
        Dim KeyRingSetup As MenuItem
        Dim CanCheckOutKR As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Key_Tracking, ReadWritePrintType.ReadWrite)

        If LoggedInUser.CheckGroupsForModule(ModuleType.Key_Tracking, ReadWritePrintType.ReportingOnly) Then
            MainKeyTracking.Text = GetModuleCustomLabel(110)
            If LoggedInUser.CheckGroupsForModule(ModuleType.Key_Tracking, ReadWritePrintType.ReadOnly) Then
                KeyRingBrowse = New MenuItem()
                KeyRingBrowse.Text = "Browse Key Rings"
                KeyRingBrowse.NavigateUrl = "~/Modules/KeyTracking/KeyRingBrowse.aspx"
                MainKeyTracking.Items.Add(KeyRingBrowse)
            End If
            If CanCheckOutKR Then
                KeyRingCheckOut = New MenuItem()
                KeyRingCheckOut.Text = "Check In/Out Key Ring"
                KeyRingCheckOut.NavigateUrl = "~/Modules/KeyTracking/KeyRingCheckout.aspx"
                MainKeyTracking.Items.Add(KeyRingCheckOut)
            End If
            If LoggedInUser.CheckGroupsForModule(ModuleType.Key_Tracking, ReadWritePrintType.Print) Then
                KeyRingReporting = New MenuItem()
                KeyRingReporting.Text = "Reports"
                KeyRingReporting.NavigateUrl = "~/Modules/KeyTracking/KeyRingReporting.aspx"
                MainKeyTracking.Items.Add(KeyRingReporting)
            End If
            If CanCheckOutKR Then
                KeyRingSetup = New MenuItem()
                KeyRingSetup.Text = "Setup Key Rings"
                KeyRingSetup.NavigateUrl = "~/Modules/KeyTracking/KeyRingSetup.aspx"
                MainKeyTracking.Items.Add(KeyRingSetup)
            End If
            pmi.Items.Add(MainKeyTracking)
        End If

    End Sub

    ''' <summary>
    ''' Training is a single link, labelled by module 111, with no children. It appears when the
    ''' user has ReportingOnly on Training_Record.
    ''' </summary>
    Private Sub SetupTraining(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim TrainingRecord As New MenuItem
        If LoggedInUser.CheckGroupsForModule(ModuleType.Training_Record, ReadWritePrintType.ReportingOnly) Then
            TrainingRecord.Text = GetModuleCustomLabel(111)
            TrainingRecord.NavigateUrl = "~/Modules/Training/TrainingBrowse.aspx"
            pmi.Items.Add(TrainingRecord)
        End If
    End Sub

    ''' <summary>
    ''' Visitor tracking adds no wrapper item. The group links go straight under Modules, named by
    ''' module 112, and follow the one-group and many-group rules of SetupLinkForGroups.
    ''' </summary>
    Private Sub SetupVisitorTracking(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        If LoggedInUser.CheckGroupsForModule(ModuleType.Visitor_Tracking, ReadWritePrintType.ReportingOnly) Then
            SetupLinkForGroups(pmi, GetModuleCustomLabel(112), 136, "")
        End If
    End Sub


    ''' <summary>
    ''' Work Place Violence links (code 159) open in a new window and go directly under Modules,
    ''' named by module 130. They are added only when the user has ReadWrite.
    ''' </summary>
    Private Sub SetupWorkPlaceViolence(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        If (LoggedInUser.CheckGroupsForModule(ModuleType.Workplace_Violence, ReadWritePrintType.ReadWrite)) Then
            SetupLinkForGroups(pmi, GetModuleCustomLabel(130), 159, "_blank")
        End If
    End Sub

    ''' <summary>
    ''' The parent and its group link both take the label of module 131. The item gets its text
    ''' before the permission check, but it is added to Modules only with ReadWrite, together with
    ''' the Notification Setup link.
    ''' </summary>
    Private Sub SetupEmergencyResponse(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim EmergencyResponse As New MenuItem

        EmergencyResponse.Text = GetModuleCustomLabel(131)
        Dim notification As MenuItem
        If (LoggedInUser.CheckGroupsForModule(ModuleType.Emergency_Response, ReadWritePrintType.ReadWrite)) Then
            ' New emergency response entries (code 160) open in a new window, one per eligible
            ' group or a single item for one group.
            SetupLinkForGroups(EmergencyResponse, GetModuleCustomLabel(131), 160, "_blank")
            notification = New MenuItem
            notification.Text = "Notification Setup"
            notification.NavigateUrl = "~/Modules/EmergencyResponse/EmergencyResponseNotification.aspx"
            EmergencyResponse.Items.Add(notification)
            pmi.Items.Add(EmergencyResponse)
        End If
    End Sub
    ''' <summary>
    ''' Property Manager, labelled by module 116, is shown to users with ReportingOnly. The Property
    ''' Manager link needs ReadWrite plus the Property_Manager_search role. The group query for code
    ''' 142 further requires CreateUpdateDelete, so the parent can be added with no children.
    ''' </summary>
    Private Sub SetupPropertyManager(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)

        Dim PropertyManager As New MenuItem
        If LoggedInUser.CheckGroupsForModule(ModuleType.Property_Manager, ReadWritePrintType.ReportingOnly) Then
            PropertyManager.Text = GetModuleCustomLabel(116)
            If LoggedInUser.CheckGroupsForModule(ModuleType.Property_Manager, ReadWritePrintType.ReadWrite) And LoggedInUser.GetRolePermission(UserRoleType.Property_Manager_search) Then
                SetupLinkForGroups(PropertyManager, "Property Manager", 142, "")

            End If

            pmi.Items.Add(PropertyManager)
        End If
    End Sub


    Private Sub SetupInvestigation(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        If LoggedInUser.CheckGroupsForModule(ModuleType.Investigations, ReadWritePrintType.ReportingOnly) Then

            Dim cmd As New SqlCommand()
            Dim conn As New SqlConnection(CType(Application("SQLConnectionString"), String))

            With cmd
                .CommandText = "InvestigationCount"
                .CommandType = CommandType.StoredProcedure
                .Connection = conn
                .Parameters.Add("@fk_User", SqlDbType.Int, 4)
                .Parameters.Add("@Number", SqlDbType.Int, 4)
                .Parameters(0).Value = Session("userguid")
            End With

            ' Connect to the database.
            conn.Open()
            Dim Investigation As New MenuItem()
            Investigation.Text = GetModuleCustomLabel(127)
            Dim NewInvestigation As New MenuItem()
            Dim ToComplete As New MenuItem()
            Dim ReviewCases As New MenuItem()
            Dim CasesComplete As New MenuItem()
            NewInvestigation.Text = "New Investigation"
            ' InvestigationID is left empty, so the investigation page opens a new record in a new
            ' window.
            NewInvestigation.NavigateUrl = "~/Modules/Investigation/Investigation.aspx?InvestigationID="
            NewInvestigation.Target = "_blank"
            Investigation.Items.Add(NewInvestigation)

            cmd.Parameters(1).Value = 1

            ' The scalar is concatenated directly. If the procedure returns no row, ExecuteScalar
            ' gives Nothing and VB's & turns it into an empty string, giving "To Complete()".
            ToComplete.Text = "To Complete(" & cmd.ExecuteScalar & ")"
            ToComplete.NavigateUrl = "~/Modules/Investigation/InvestigationBrowse.aspx?ShowInProgress=1"
            Investigation.Items.Add(ToComplete)

            ' The value is set before the role check, but the query runs only inside it, so users
            ' without the role trigger no review count query.
            cmd.Parameters(1).Value = 3
            If LoggedInUser.GetRolePermission(UserRoleType.View_Completed_investigation) Then
                ReviewCases.Text = "Cases To Review(" & cmd.ExecuteScalar & ")"
                ReviewCases.NavigateUrl = "~/Modules/Investigation/InvestigationBrowse.aspx?ShowForReview=1"
                Investigation.Items.Add(ReviewCases)
            End If

            cmd.Parameters(1).Value = 2
            CasesComplete.Text = "Completed(" & cmd.ExecuteScalar & ")"
            CasesComplete.NavigateUrl = "~/Modules/Investigation/InvestigationBrowse.aspx?ShowCompleted=1"
            Investigation.Items.Add(CasesComplete)

            ' The connection is closed only on this path. An exception from any of the scalar
            ' calls propagates out of InitializeMenu.
            conn.Close()

            pmi.Items.Add(Investigation)

        End If

    End Sub

    ''' <summary>
    ''' Traffic Stop, labelled by module 129, offers a new stop with an empty groupid in a new
    ''' window, plus the browse and watcher pages. All three appear whenever the user has
    ''' ReportingOnly on Traffic_Stop.
    ''' </summary>
    Private Sub SetupTrafficStop(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim TrafficStop As New MenuItem
        If LoggedInUser.CheckGroupsForModule(ModuleType.Traffic_Stop, ReadWritePrintType.ReportingOnly) Then
            TrafficStop = New MenuItem()
            TrafficStop.Text = GetModuleCustomLabel(129)
            Dim NewTrafficStop As New MenuItem
            Dim TrafficStopBrowse As New MenuItem
            Dim trafficStopWatcher As New MenuItem
            'Setup the menu items
            NewTrafficStop.Text = "New Traffic Stop"
            NewTrafficStop.NavigateUrl = "~/Modules/TrafficStop/TrafficStop.aspx?groupid="
            NewTrafficStop.Target = "_blank"
            TrafficStopBrowse.Text = "Traffic Stop Browse"
            TrafficStopBrowse.NavigateUrl = "~/Modules/TrafficStop/TrafficStopBrowse.aspx"
            trafficStopWatcher.Text = "Traffic Stop Watcher"
            trafficStopWatcher.NavigateUrl = "~/Modules/TrafficStop/TrafficStopWatcher.aspx"
            TrafficStop.Items.Add(NewTrafficStop)
            TrafficStop.Items.Add(TrafficStopBrowse)
            TrafficStop.Items.Add(trafficStopWatcher)
            pmi.Items.Add(TrafficStop)
        End If
    End Sub


    ''' <summary>
    ''' Adds the Tasks link under My Information for every user. TaskCountByUser supplies the count
    ''' shown in the text: for example, 3 gives "Tasks (3)", and 0 or less gives plain "Tasks".
    ''' </summary>
    Private Sub SetupTasks(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim TaskCommand As New SqlCommand()
        Dim TaskConnection As New SqlConnection(CStr(Application("SQLConnectionString")))
        Dim CountCommand As New SqlCommand()
        Dim TaskItem As New MenuItem()
        Dim MenuText As String
        Dim TaskCount As Integer
        CountCommand.CommandType = CommandType.StoredProcedure
        CountCommand.CommandText = "TaskCountByUser"
        CountCommand.Parameters.Add("@fk_User", SqlDbType.Int, 4).Value = Session("userguid")
        CountCommand.Connection = TaskConnection
        TaskConnection.Open()
        TaskCount = CInt(CountCommand.ExecuteScalar())
        If TaskCount > 0 Then
            MenuText = "Tasks (" & CStr(TaskCount) & ")"
        Else
            MenuText = "Tasks"
        End If
        TaskItem.Text = MenuText
        TaskItem.NavigateUrl = "~/Modules/Tasks/TaskBrowse.aspx"
        pmi.Items.Add(TaskItem)
        TaskConnection.Close()
    End Sub

    ''' <summary>
    ''' Parking Permit, labelled by module 128, is shown to users with ReportingOnly. The levels
    ''' used are: ReadWrite adds new permit links (code 156, new window); ReadOnly adds the permit
    ''' list with the count from ParkingPermitCount, e.g. "Permit List(12)"; Print adds the
    ''' reporting page. The count query runs whenever the submenu is built, even if the list item is
    ''' not shown.
    ''' </summary>
    Private Sub SetupParkingPermit(ByRef LoggedInUser As ZENMERELPermissions, ByRef pmi As MenuItem)
        Dim ParkingPermit As New MenuItem
        If LoggedInUser.CheckGroupsForModule(ModuleType.Parking_Permit, ReadWritePrintType.ReportingOnly) Then
            Dim cmd As New SqlCommand()
            Dim conn As New SqlConnection(CType(Application("SQLConnectionString"), String))

            With cmd
                .CommandText = "ParkingPermitCount"
                .CommandType = CommandType.StoredProcedure
                .Connection = conn
                .Parameters.Add("@fk_User", SqlDbType.Int, 4)
                .Parameters(0).Value = Session("userguid")
            End With
            ' Connect to the database.
            conn.Open()
            Dim CanSeePermit As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Parking_Permit, ReadWritePrintType.ReadOnly)
            Dim CanEditPermit As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Parking_Permit, ReadWritePrintType.ReadWrite)
            Dim CanCreatePermit As Boolean = LoggedInUser.CheckGroupsForModule(ModuleType.Parking_Permit, ReadWritePrintType.Print)
            ' CInt makes the count an Integer before it is shown. A DBNull or absent result would
            ' make this conversion throw.
            Dim PermitNum As Integer = CInt(cmd.ExecuteScalar())
            ParkingPermit.Text = GetModuleCustomLabel(128)
            If CanEditPermit Then
                SetupLinkForGroups(ParkingPermit, "New Permit", 156, "_blank")
            End If
            If CanSeePermit Then
                Dim PermitList As New MenuItem()

                PermitList.Text = "Permit List(" & PermitNum & ")"

                PermitList.NavigateUrl = "~/Modules/ParkingPermit/ParkingPermitBrowse.aspx"
                ParkingPermit.Items.Add(PermitList)

            End If
            If CanCreatePermit Then
                Dim permitreporting As New MenuItem()
                permitreporting.Text = "Permit Reporting"

                permitreporting.NavigateUrl = "~/Modules/ParkingPermit/ParkingPermitReporting.aspx"
                ParkingPermit.Items.Add(permitreporting)

            End If

            conn.Close()
            pmi.Items.Add(ParkingPermit)
        End If
    End Sub


    ''' <summary>
    ''' Fills the Reporting menu with one "New ..." entry per report type from
    ''' ReportTypeForReportingList, each built as group links in a new window. Entries are created
    ''' only when the procedure returns rows and the user passes CanDoReporting(False). Any
    ''' exception is caught and ignored, so the Reporting menu simply ends up with whatever was
    ''' added before the failure, or is omitted if that is nothing.
    ''' </summary>
    Private Sub GetNewReportsListing(ByRef LoggedInUser As ZENMERELPermissions, ByRef MI As MenuItem)
        Try
            Dim PConnection As New SqlConnection(CStr(Application("SQLConnectionString")))
            Dim PCommand As New SqlCommand()
            Dim PReader As SqlDataReader

            PCommand.Parameters.Add("@input", SqlDbType.Int, 4)
            PCommand.Connection = PConnection
            PCommand.CommandType = CommandType.StoredProcedure
            PCommand.Parameters("@input").Value = Session("userguid")
            PCommand.CommandText = "ReportTypeForReportingList"

            PConnection.Open()
            PReader = PCommand.ExecuteReader(CommandBehavior.CloseConnection)
            'Ensure Datareader actually returned values

            If PReader.HasRows Then
                If LoggedInUser.CanDoReporting(False) Then
                    While PReader.Read
                        ' Column 0 is the report type code and column 1 its name. For example, a
                        ' row (103, "Case Report") gives "New Case Report" linked per group
                        ' through code 103. Each code returned must be handled by
                        ' GetGroupsByReportType and GenerateLink.
                        SetupLinkForGroups(MI, "New " & PReader(1), CInt(PReader(0)), "_blank")
                    End While
                End If

            End If
            PConnection.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records once per session how far the client clock is from the server clock, in seconds,
    ''' under "clientoffsetseconds". It waits until the client has put its local time into
    ''' tbClientDateTime. An empty box leaves the session key unset, so the next request tries
    ''' again.
    ''' </summary>
    Private Sub GetClientTimeOffset()
        If Not Session.Item("clientoffsetseconds") Is Nothing Then Exit Sub
        If tbClientDateTime.Text = "" Then Exit Sub

        Dim adt As Date
        Dim adtOffset As TimeSpan
        Dim culturei As System.Globalization.CultureInfo
        culturei = New System.Globalization.CultureInfo("en-US")

        ' The text is parsed with en-US rules regardless of the server culture. With
        ' NoCurrentDateDefault, a time-only string gets the date 1/1/0001 instead of today, so the
        ' client value must include a date.
        adt = Date.Parse(tbClientDateTime.Text, culturei, System.Globalization.DateTimeStyles.NoCurrentDateDefault)
        ' The offset is client time minus server time. For example, client 10:05:00 against server
        ' 10:00:00 stores 300, and a client behind the server stores a negative number.
        adtOffset = adt.Subtract(Date.Now)

        Session.Add("clientoffsetseconds", adtOffset.TotalSeconds)
    End Sub

    ''' <summary>
    ''' Reads the first row of CompanyDataGet, whose first column is a byte array. It decrypts that
    ''' with ImageDecoder.DecryptString and shows the result in lblCompanyName at medium font size.
    ''' With no row, the label keeps its markup text. There is no Catch, so errors propagate, but
    ''' Finally still closes the reader and connection.
    ''' </summary>
    Public Sub GetCompanyName()

        Dim StateCodeConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim StateCode As New SqlClient.SqlCommand
        Dim CodeReader As SqlClient.SqlDataReader = Nothing
        Dim myDecoder As New ImageDecoder
        'first populate the webpage
        StateCode.CommandText = "dbo.[CompanyDataGet]"
        StateCode.CommandType = CommandType.StoredProcedure
        StateCode.Connection = StateCodeConnection

        Try
            StateCodeConnection.Open()
            CodeReader = StateCode.ExecuteReader

            If CodeReader.Read Then

                lblCompanyName.Text = myDecoder.DecryptString(CType(CodeReader(0), Byte()))
                Dim Size As Integer = Len(lblCompanyName.Text)

                lblCompanyName.Font.Size = New FontUnit(FontSize.Medium)
            End If
            StateCodeConnection.Close()

        Finally
            ' The reader is closed only if it was created and is still open, which covers a
            ' failure during Open or ExecuteReader before CodeReader was assigned.
            If (CodeReader IsNot Nothing) AndAlso (CodeReader.IsClosed = False) Then

                CodeReader.Close()

            End If

            If (StateCodeConnection.State <> ConnectionState.Closed) Then
                StateCodeConnection.Close()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Called at PreRender. It reloads the customization rows through getControls into fresh lists
    ''' and applies each server row to the control with its ControlId in ContentPlaceHolder1. Rows
    ''' of ordinary types can be hidden, relabelled and marked required. Rows of types 36 to 48
    ''' instead relabel a part of a composite control found by ControlLabelId. Finally it registers
    ''' the client hide script for the client-only rows.
    ''' </summary>
    Private Sub CustomizeFields()
        CleintControlList = New ArrayList()
        ServerControlList = New ArrayList()
        getControls()

        Dim Control As Control
        Dim F As Field
        Dim LabelControlTypes As New ArrayList()
        Dim ExtraScript As String
        ' The numbers are stored as strings because Field.ControlType is a string. For example, a
        ' row typed "40" is found by Contains, while "35" is not and goes through the ordinary
        ' path.
        For TypeNumber As Integer = 36 To 48
            LabelControlTypes.Add(TypeNumber.ToString())
        Next

        If ServerControlList IsNot Nothing Then
            For Each F In ServerControlList

                Control = ContentPlaceHolder1.FindControl(F.ControlId)

                'Hide this in a procedure
                If Control IsNot Nothing Then
                    If Not LabelControlTypes.Contains(F.ControlType) Then
                        ' A row can hide a control but never makes one visible. IsVisible True
                        ' leaves the control's own setting unchanged.
                        If F.IsVisible = False Then
                            Control.Visible = F.IsVisible
                        End If

                        ' A row with a custom label relabels a separate Label control when
                        ' ControlLabelId is given, and otherwise relabels the control itself
                        ' according to its type.
                        If F.CustomLabel IsNot Nothing And F.CustomLabel <> String.Empty Then
                            If F.ControlLabelId IsNot Nothing And F.ControlLabelId <> String.Empty Then
                                ' The Try ignores a failed cast when the label id names a control
                                ' that is not a Label, leaving it unchanged.
                                Try
                                    If CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), WebControls.Label) IsNot Nothing Then
                                        CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), WebControls.Label).Text = F.CustomLabel
                                    End If
                                Catch ex As Exception
                                End Try

                            Else


                                ' Val turns the type string into a number, e.g. "14" becomes 14
                                ' and matches ControlType.Label. An empty or non-numeric string
                                ' gives 0, which matches no case.
                                Select Case Val(F.ControlType)
                                    Case ControlType.ZENMERELCheckBox
                                        CType(ContentPlaceHolder1.FindControl(F.ControlId), JalteNor.ZENMERELCheckbox).Text = F.CustomLabel
                                    Case ControlType.CheckBox
                                        CType(ContentPlaceHolder1.FindControl(F.ControlId), WebControls.CheckBox).Text = F.CustomLabel
                                    Case ControlType.RadioButton
                                        CType(ContentPlaceHolder1.FindControl(F.ControlId), WebControls.RadioButton).Text = F.CustomLabel
                                    Case ControlType.Label
                                        CType(ContentPlaceHolder1.FindControl(F.ControlId), WebControls.Label).Text = F.CustomLabel
                                        'Only Button or Linkbutton will have submit type property. All others should be plain html input
                                    Case ControlType.Button
                                        ' A Button row may refer either to a WebControls.Button or
                                        ' to an Html input button. The first cast is tried, and on
                                        ' failure the Catch writes the text to the input's Value
                                        ' instead.
                                        Dim ctr As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                        Try
                                            If ctr IsNot Nothing Then
                                                CType(ctr, WebControls.Button).Text = F.CustomLabel
                                            End If

                                        Catch ex As Exception
                                            'Means it was EButton.
                                            If ctr IsNot Nothing Then
                                                CType(ctr, HtmlControls.HtmlInputButton).Value = F.CustomLabel
                                            End If

                                        End Try

                                    Case ControlType.LinkButton
                                        CType(ContentPlaceHolder1.FindControl(F.ControlId), WebControls.LinkButton).Text = F.CustomLabel
                                    Case ControlType.HtmlButton
                                        CType(ContentPlaceHolder1.FindControl(F.ControlId), HtmlControls.HtmlInputButton).Value = F.CustomLabel
                                End Select
                            End If
                        End If

                        ' Sets required flags by control type. ValidateClientSide is turned on
                        ' only when the row is required. The dropdown case also turns it off when
                        ' not required, so for dropdowns the flag always follows the row.
                        Select Case Val(F.ControlType)
                            Case ControlType.ZENMERELTextBox
                                Dim txt As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If txt IsNot Nothing Then CType(txt, JalteNor.ZENMERELTextBox).IsRequired = F.IsRequired
                                If txt IsNot Nothing And F.IsRequired = True Then
                                    CType(txt, JalteNor.ZENMERELTextBox).ValidateClientSide = True
                                End If
                            Case ControlType.ZENMERELDropDown
                                Dim DD As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If DD IsNot Nothing Then CType(DD, JalteNor.ZENMERELDropDownOffline).IsRequired = F.IsRequired
                                If DD IsNot Nothing And F.IsRequired = True Then
                                    CType(DD, JalteNor.ZENMERELDropDownOffline).ValidateClientSide = True
                                Else
                                    CType(DD, JalteNor.ZENMERELDropDownOffline).ValidateClientSide = False
                                End If
                            Case ControlType.ZENMERELDropDownTree
                                Dim DT As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If DT IsNot Nothing Then CType(DT, JalteNor.ZENMERELDropDownTree).IsRequired = F.IsRequired
                            Case ControlType.ZENMERELDatePicker
                                CType(ContentPlaceHolder1.FindControl(F.ControlId), JalteNor.ZENMERELDatePicker).IsRequired = F.IsRequired
                                If F.IsRequired = True Then
                                    CType(ContentPlaceHolder1.FindControl(F.ControlId), JalteNor.ZENMERELDatePicker).ValidateClientSide = True

                                End If
                            Case ControlType.ZENMERELTimePicker
                                Dim TP As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If TP IsNot Nothing Then CType(TP, JalteNor.ZENMERELTimePicker).IsRequired = F.IsRequired
                            Case ControlType.ZENMERELDateTimePicker
                                Dim DTP As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If DTP IsNot Nothing Then CType(DTP, JalteNor.ZENMERELDateTimePicker).IsRequired = F.IsRequired
                            ' Tree, incident tree and both auto-type textboxes are all treated as
                            ' AutoTypeTextboxOffline when setting IsRequired.
                            Case ControlType.ZENMERELTree, ControlType.ZENMERELTreeIncident, ControlType.ZENMERELAutoTypeTextbox, ControlType.ZENMERELAutoTypeTextBoxLocation
                                Dim ATT As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If ATT IsNot Nothing Then CType(ATT, AutoTypeTextboxOffline).IsRequired = F.IsRequired
                            Case ControlType.ZENMERELNewTimePicker
                                CType(ContentPlaceHolder1.FindControl(F.ControlId), JalteNor.ZENMERELNewTimePicker).IsRequired = F.IsRequired
                                If F.IsRequired = True Then
                                    CType(ContentPlaceHolder1.FindControl(F.ControlId), JalteNor.ZENMERELNewTimePicker).ValidateClientSide = True
                                End If
                            Case ControlType.ZENMERELQuickDateRange
                                Dim QDR As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If QDR IsNot Nothing Then CType(QDR, JalteNor.ZENMERELQuickDateRange).IsRequired = F.IsRequired
                            Case ControlType.ZENMERELQuickDate
                                Dim QD As Control = ContentPlaceHolder1.FindControl(F.ControlId)
                                If QD IsNot Nothing Then CType(QD, JalteNor.ZENMERELQuickDate).IsRequired = F.IsRequired
                        End Select
                    End If

                    ' Runs for every found control but matches only the literal strings "36" to
                    ' "47". Each case finds the composite control by ControlLabelId, not
                    ' ControlId, and writes CustomLabel to the button or label part its type
                    ' names. For example, "43" sets the Label of an AutoTypeTextbox and "44" its
                    ' FineAmountLabel.
                    Select Case F.ControlType
                        Case "36"
                            Dim LocationButton As AutoTypeTextBoxLocation = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), AutoTypeTextBoxLocation)
                            LocationButton.Button.Text = F.CustomLabel
                        Case "37"
                            Dim IncidentTypesButton As AutoTypeTextBoxIncidentTypes = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), AutoTypeTextBoxIncidentTypes)
                            IncidentTypesButton.Button.Text = F.CustomLabel
                        Case "38"
                            Dim LocationLabel As AutoTypeTextBoxLocation = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), AutoTypeTextBoxLocation)
                            LocationLabel.Label.Text = F.CustomLabel
                        Case "39"
                            Dim IncidentTypesLabel As AutoTypeTextBoxIncidentTypes = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), AutoTypeTextBoxIncidentTypes)
                            IncidentTypesLabel.Label.Text = F.CustomLabel
                        Case "40"
                            Dim ForceControl As Force = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), Force)
                            ForceControl.button.Text = F.CustomLabel
                        Case "41"
                            Dim AgencyControl As Agency = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), Agency)
                            AgencyControl.button.Text = F.CustomLabel
                        Case "42"
                            Dim AutoTypeButton As AutoTypeTextbox = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), AutoTypeTextbox)
                            AutoTypeButton.button.Text = F.CustomLabel
                        Case "43"
                            Dim AutoTypeLabel As AutoTypeTextbox = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), AutoTypeTextbox)
                            AutoTypeLabel.Label.Text = F.CustomLabel
                        Case "44"
                            Dim AutoTypeFine As AutoTypeTextbox = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), AutoTypeTextbox)
                            AutoTypeFine.FineAmountLabel.Text = F.CustomLabel
                        Case "45"
                            Dim TreeControl As ZENMERELTreeOffline = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), ZENMERELTreeOffline)
                            TreeControl.QuickCodeLabel.Text = F.CustomLabel
                        Case "46"
                            Dim TreeIncidentCode As ZENMERELTreeIncidentOffline = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), ZENMERELTreeIncidentOffline)
                            TreeIncidentCode.QuickCodeLabel.Text = F.CustomLabel
                        Case "47"
                            Dim TreeIncident As ZENMERELTreeIncidentOffline = CType(ContentPlaceHolder1.FindControl(F.ControlLabelId), ZENMERELTreeIncidentOffline)
                            TreeIncident.IncidentLabel.Text = F.CustomLabel
                    End Select
                End If
            Next
        End If

        ' Registered under the fixed key "StartUpInvisible", so only one copy of the hide script
        ' is emitted per page.
        ExtraScript = getInvisibleScript()
        If ExtraScript <> "" And ExtraScript <> String.Empty Then
            Page.ClientScript.RegisterStartupScript(GetType(String), "StartUpInvisible", ExtraScript)
        End If
    End Sub

    ''' <summary>
    ''' Returns the last segment of the request path. For example,
    ''' "/app/Reporting/CaseReportMain.aspx" gives "CaseReportMain.aspx".
    ''' </summary>
    Private Function getPageName() As String
        Dim strTempPath = Request.Path
        Dim ret = strTempPath.Split("/"c)
        Return ret(ret.Length - 1)


    End Function

    ''' <summary>
    ''' Builds one script block that hides each client-only row's element by id with display none.
    ''' For example, a row with ControlId "txtNotes" contributes
    ''' obj=document.getElementById('txtNotes');if(obj!=null) obj.style.display='none' ;. The null
    ''' test skips ids absent from the page. ControlId is used as the rendered element id, so client
    ''' rows must store the id the browser sees.
    ''' </summary>
    Private Function getInvisibleScript() As String
        Dim output As String
        Dim InvisibleList As ArrayList = CleintControlList
        If InvisibleList IsNot Nothing Then
            output = "<script  language='javascript' type='text/javascript'>  var obj;"
            Dim f As Field
            For Each f In InvisibleList
                output = output & "obj=document.getElementById('" & f.ControlId & "');if(obj!=null) obj.style.display='none' ;"
            Next
            output = output & "</script>"
        End If
        Return output
    End Function

    ''' <summary>
    ''' Runs GetControlsList and splits the rows into ServerControlList and CleintControlList, which
    ''' CustomizeFields must create beforehand. The group id comes from the "groupid" request value
    ''' if present, else from the group of the "reportid" GUID, else the fixed group 194. PageUrl,
    ''' ModuleId and IsAllPages narrow the rows further. Connection errors propagate to PreRender
    ''' after the Finally block closes the connection.
    ''' </summary>
    Private Sub getControls()
        Dim Reader As SqlDataReader
        Dim F As Field
        Dim Connection As New SqlConnection(CType(Page.Application("SQLConnectionString"), String))
        Dim Command As New SqlCommand()

        Command.CommandText = "[dbo].[GetControlsList]"
        Command.CommandType = CommandType.StoredProcedure
        Command.Connection = Connection
        Command.Parameters.Add(New SqlParameter("@GroupId", SqlDbType.Int, 4))
        ' Request.Params looks keys up without regard to case, so "groupid" and "GROUPID" refer to
        ' the same value. It must be an integer, because Convert.ToInt32 throws on any other text.
        If Request.Params("groupid") IsNot Nothing Then
            Command.Parameters(0).Value = Convert.ToInt32(Request.Params("GROUPID").ToString())

        Else
            Dim LoggedInUser As New ZENMERELPermissions(CInt(Session.Item("userguid")), CStr(Application("SQLConnectionString")))
            If Request.Params("reportid") IsNot Nothing Then
                ' The reportid value must be a well-formed GUID, because the Guid constructor
                ' throws on any other text.
                Command.Parameters(0).Value = LoggedInUser.GetGroupID(New Guid(Request.Params("reportid").ToString()))
            Else
                Command.Parameters(0).Value = 194
            End If
        End If

        Command.Parameters.Add(New SqlParameter("@PageUrl", SqlDbType.VarChar, 500))
        Command.Parameters(1).Value = PageUrl
        Command.Parameters.Add(New SqlParameter("@ModuleId", SqlDbType.Int, 4))
        Command.Parameters(2).Value = ModuleId
        Command.Parameters.Add(New SqlParameter("@IsAllPages", SqlDbType.Bit))
        Command.Parameters(3).Value = IsAllPages
        Try
            Connection.Open()
            Reader = Command.ExecuteReader()


            ' Empty columns get defaults: strings become String.Empty, IsVisible True and
            ' IsRequired False. As a result, a row that only names a control neither hides it nor
            ' makes it required. FieldControlId and IsServerControl are converted without a DBNull
            ' check, so they must always have values.
            While Reader.Read
                F = New Field()
                F.ControlId = CStr(Reader.Item("FieldControlId"))
                If Reader.Item("DisplayName") IsNot DBNull.Value Then
                    F.ControlName = CStr(Reader.Item("DisplayName"))
                Else
                    F.ControlName = String.Empty
                End If

                If Reader.Item("FieldControlType") IsNot DBNull.Value Then
                    F.ControlType = CStr(Reader.Item("FieldControlType"))
                Else
                    F.ControlType = String.Empty
                End If

                If Reader.Item("IsVisible") IsNot DBNull.Value Then
                    F.IsVisible = CBool(Reader.Item("IsVisible"))
                Else
                    F.IsVisible = True
                End If

                If Reader.Item("IsRequired") IsNot DBNull.Value Then
                    F.IsRequired = CBool(Reader.Item("IsRequired"))
                Else
                    F.IsRequired = False
                End If

                If Reader.Item("FieldControlLabelId") IsNot DBNull.Value Then
                    F.ControlLabelId = CStr(Reader.Item("FieldControlLabelId"))
                Else
                    F.ControlLabelId = String.Empty

                End If

                If Reader.Item("CustomLabel") IsNot DBNull.Value Then
                    F.CustomLabel = CStr(Reader.Item("CustomLabel"))
                Else
                    F.CustomLabel = String.Empty

                End If


                ' The IsServerControl flag decides the path: True rows are changed on the server
                ' in CustomizeFields, False rows are only hidden by client script.
                If CBool(Reader.Item("IsServerControl")) = True Then
                    ServerControlList.Add(F)
                Else
                    CleintControlList.Add(F)

                End If

            End While

        Finally
            ' The connection is closed before the reader, so a reader left open at this point is
            ' closed only after its connection.
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
            If Reader IsNot Nothing AndAlso Reader.IsClosed = False Then
                Reader.Close()
            End If
        End Try

    End Sub

#Region "Tables"

    ''' <summary>
    ''' Holds one customization row from GetControlsList: which control it targets, its optional
    ''' label control, its type number as a string, its visibility and required flags, and the
    ''' replacement label text. getControls fills every string property with a value or
    ''' String.Empty, never Nothing.
    ''' </summary>
    Private Class Field
        Private _ControlName As String
        Private _ControlId As String
        Private _ControlType As String
        Private _IsRequired As Boolean
        Private _IsVisible As Boolean
        Private _ControlLabelId As String
        Private _CustomLabel As String

        Public Property ControlName() As String
            Get
                Return _ControlName
            End Get
            Set(ByVal Value As String)
                _ControlName = Value
            End Set
        End Property

        Public Property ControlId() As String
            Get
                Return _ControlId
            End Get
            Set(ByVal Value As String)
                _ControlId = Value
            End Set
        End Property

        ''' <summary>
        ''' Kept as the numeric FieldControlType text, e.g. "14", and matched against ControlType
        ''' through Val() or as a literal string.
        ''' </summary>
        Public Property ControlType() As String
            Get
                Return _ControlType
            End Get
            Set(ByVal Value As String)
                _ControlType = Value
            End Set
        End Property

        Public Property IsVisible() As Boolean
            Get
                Return _IsVisible
            End Get
            Set(ByVal Value As Boolean)
                _IsVisible = Value
            End Set
        End Property

        Public Property IsRequired() As Boolean
            Get
                Return _IsRequired
            End Get
            Set(ByVal Value As Boolean)
                _IsRequired = Value
            End Set
        End Property
        Public Property ControlLabelId() As String
            Get
                Return _ControlLabelId
            End Get
            Set(ByVal Value As String)
                _ControlLabelId = Value
            End Set
        End Property

        Public Property CustomLabel() As String
            Get
                Return _CustomLabel
            End Get
            Set(ByVal Value As String)
                _CustomLabel = Value
            End Set
        End Property

    End Class

#End Region

End Class
