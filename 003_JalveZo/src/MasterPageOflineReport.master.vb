' Hosts offline report screens. On load it requires the application connection string, redirecting
' to Logon.aspx otherwise, then takes the report id from the request into ViewState and passes it,
' with the offline flag, to the toolbar and menu controls. Toolbar and side-button clicks are
' relayed to the content page as master-page events. During PreRender it sets up the side buttons
' and their captions, then CustomizeFields calls getControls, which runs the GetControlsList
' stored procedure for the resolved group, page, module and all-pages flag and sorts the returned
' rows into a server list and a client list. Server rows hide, relabel or mark as required the
' controls found in ContentPlaceHolder1, and client rows become a startup script that hides
' elements by id, so ModuleId, IsAllPages, PageUrl and the group id must be set before PreRender
' to affect which rows are loaded.
Option Explicit On

Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.Security
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports JalteNor
Imports System.Configuration
Imports System.IO
Imports PeterBlum.PetersDatePackage
Imports Telerik.Web.UI

Public Partial Class MasterPageReportOffline
    Inherits System.Web.UI.MasterPage


#Region "Private Class Field"
    ''' <summary>
    ''' Holds one row returned by GetControlsList: which content control it targets, whether it
    ''' shows, whether it is required and what text replaces its caption. getControls fills all
    ''' seven properties and substitutes empty strings, "0" or False for database nulls in every
    ''' column except FieldControlId.
    ''' </summary>
    Private Class Field

        Private _ControlName As String
        Public Property ControlName() As String
            Get
                Return _ControlName
            End Get
            Set(ByVal value As String)
                _ControlName = value
            End Set
        End Property

        Private _ControlId As String
        Public Property ControlId() As String
            Get
                Return _ControlId
            End Get
            Set(ByVal value As String)
                _ControlId = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as the text of a ControlType enum number. CustomizeFields compares it with the
        ''' enum's integer values and with the string list "36" to "48", so a database null, which
        ''' becomes "0", matches no case.
        ''' </summary>
        Private _ControlType As String
        Public Property ControlType() As String
            Get
                Return _ControlType
            End Get
            Set(ByVal value As String)
                _ControlType = value
            End Set
        End Property

        ''' <summary>
        ''' False hides the control. getControls also maps a null IsVisible to False, so a row with
        ''' no visibility value hides its control.
        ''' </summary>
        Private _IsVisible As Boolean
        Public Property IsVisible() As Boolean
            Get
                Return _IsVisible
            End Get
            Set(ByVal value As Boolean)
                _IsVisible = value
            End Set
        End Property

        Private _IsRequired As Boolean
        Public Property IsRequired() As Boolean
            Get
                Return _IsRequired
            End Get
            Set(ByVal value As Boolean)
                _IsRequired = value
            End Set
        End Property

        ''' <summary>
        ''' For ordinary fields this is the id of a Label in ContentPlaceHolder1 that receives
        ''' CustomLabel instead of the control itself. For types 36 to 47 it is instead the id of
        ''' the composite control whose inner button or label gets the text.
        ''' </summary>
        Private _ControlLabelId As String
        Public Property ControlLabelId() As String
            Get
                Return _ControlLabelId
            End Get
            Set(ByVal value As String)
                _ControlLabelId = value
            End Set
        End Property

        ''' <summary>
        ''' Text shown in place of the control's caption; empty means the caption is left as
        ''' rendered.
        ''' </summary>
        Private _CustomLabel As String
        Public Property CustomLabel() As String
            Get
                Return _CustomLabel
            End Get
            Set(ByVal value As String)
                _CustomLabel = value
            End Set
        End Property

    End Class
#End Region

#Region "Enums"
    'NOTE:  if you add an enum, make sure this is synchronized with the dropdown list items
    '       for adding new controls to the master page.  Also make sure you update the database
    '       control type table to add another control type record so the values match that below.
    Public Enum ControlType
        'These ZENMEREL controls do not display at the end of the page
        ' They display in their logical location in relation to the other controls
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
        ''' <summary>
        ''' Values 36 to 47 name a part (a button or a label) of a composite control rather than a
        ''' control of their own. CustomizeFields skips visibility, caption and required handling
        ''' for 36 to 48 and only rewrites that inner part.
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
        'These ASP.net controls will be placed via script in the master page
        ' They are listed after the 10.  The range can be used to filter controls 
        ' placed via script at the bottom of the master page.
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
        'These HTML controls must also be placed via script at the bottom of the master page
        HtmlTextBox = 17
        HtmlDropDown = 18
        HtmlCheckBox = 19
        HtmlRadioButton = 20
        HtmlButton = 21
        'File Uploads
        HtmlFileInput = 31
    End Enum
#End Region

#Region "Events"
    ''' <summary>
    ''' Content pages subscribe to these; in this class ReportSave, ReportMarkComplete and
    ''' SideButtonSaveClick are raised by the toolbar and side-button handlers below.
    ''' </summary>
    Public Event ReportDelete()
    Public Event ReportSave()
    Public Event ReportClose()
    Public Event ReportMarkComplete()
    Public Event ReportFinish()
    Public Event SideButtonSaveClick()
    Public Event SideButtonDeleteClick()
    Public Event SideButtonReleaseProperty()
    Public Event SideButtonMarkPaid()
    Public Event SideButtonMarkUnpaid()
    Public Event SideButtonCancelTicket()
    Public Event NavigateSave()

#End Region

#Region "Properties"
    ''' <summary>
    ''' Always True; Page_Load pushes this value into both the toolbar and the menu so they receive
    ''' the same flag.
    ''' </summary>
    Public ReadOnly Property RenderOfflineContent() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Property TitlePage() As String
        Get
            Return PageTitle.Text
        End Get
        Set(ByVal value As String)
            PageTitle.Text = value
        End Set
    End Property

    Public Property BodyPage() As HtmlGenericControl
        Get
            Return CType(Me.FindControl("body"), HtmlGenericControl)
        End Get
        Set(ByVal value As HtmlGenericControl)
            Dim bodyControl As HtmlGenericControl = CType(Me.FindControl("body"), HtmlGenericControl)
            bodyControl = value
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

    ''' <summary>
    ''' The value is stored by the toolbar rather than here, so reads reflect whatever the toolbar
    ''' currently holds.
    ''' </summary>
    Public Property ReportStatus() As Integer
        Get
            Return ReportToolBar1.ReportStatus
        End Get

        Set(ByVal value As Integer)
            Me.ReportToolBar1.ReportStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Kept in ViewState so it survives postbacks; if it is read before any assignment, CDate of
    ''' the missing entry yields the default Date value.
    ''' </summary>
    Public Property ReportRecordDateTime() As Date
        Get
            Return CDate(ViewState("reportrecorddatetime"))
        End Get
        Set(ByVal value As Date)
            ViewState("reportrecorddatetime") = value
        End Set
    End Property

    Public Property ReportRecordDate() As String
        Get
            Return lblRecordDate.Text
        End Get
        Set(ByVal value As String)
            lblRecordDate.Text = value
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
    ''' Returns -1 when nothing has been stored. getControls reads the raw ViewState entry instead
    ''' of this property, so the -1 sentinel is never sent as the group.
    ''' </summary>
    Public Property ReportGroupID() As Integer
        Get
            If (ViewState("groupid") Is Nothing) Then
                Return -1
            Else
                Return CInt(ViewState("groupid"))
            End If
        End Get
        Set(ByVal value As Integer)
            ViewState("groupid") = value
        End Set
    End Property

    Public Property ReportReviewLevel() As String
        Get
            Return lblReviewLevel.Text
        End Get
        Set(ByVal value As String)
            lblReviewLevel.Text = value
        End Set
    End Property

    ''' <summary>
    ''' CStr of a missing entry gives Nothing, which VB string comparison treats as equal to "", so
    ''' Page_Load's check against "" skips an unset id.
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
    ''' Exposes the toolbar instance; PreRender reads ReportType through it and GetScreenPermission
    ''' reads IsScreenReadOnly through it.
    ''' </summary>
    Public Property ReportToolBar As JalveZo.ReportToolBarOffline
        Get
            Return ReportToolBar1
        End Get
        Set(ByVal value As JalveZo.ReportToolBarOffline)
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

    ''' <summary>
    ''' The first read stores False, so later reads and postbacks see an explicit value.
    ''' </summary>
    Public Property IsScreenReadOnly As Boolean
        Get
            If (ViewState("isreadonly") Is Nothing) Then
                ViewState("isreadonly") = False
                Return False
            Else
                Return CBool(ViewState("isreadonly"))
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState("isreadonly") = value
        End Set
    End Property

    Dim _ModuleId As Integer = -1
    Public Property ModuleId() As Integer
        Get
            Return _ModuleId
        End Get
        Set(ByVal value As Integer)
            _ModuleId = value
        End Set
    End Property

    Dim _IsAllPages As Boolean = False
    Public Property IsAllPages() As Boolean
        Get
            Return _IsAllPages
        End Get
        Set(ByVal value As Boolean)
            _IsAllPages = value
        End Set
    End Property

    Public Property PageUrl() As String
        Get
            If (ViewState("PageUrl") Is Nothing) Then
                ViewState("PageUrl") = ""
                Return CStr(ViewState("PageUrl"))
            Else
                Return CStr(ViewState("PageUrl"))
            End If
        End Get
        Set(ByVal value As String)
            ViewState("PageUrl") = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in ViewState, with False as the default and as the value written on first read.
    ''' </summary>
    Public Property HasOfflineSupport() As Boolean
        Get
            If (ViewState("hasofflinesupport") Is Nothing) Then
                ViewState("hasofflinesupport") = False
                Return False
            Else
                Return CBool(ViewState("hasofflinesupport"))
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState("hasofflinesupport") = value
        End Set
    End Property
#End Region

#Region "Variables"
    ''' <summary>
    ''' Filled by getControls during CustomizeFields and rebuilt on every PreRender: rows flagged
    ''' IsServerControl go to ServerControlList and all other rows go to CleintControlList.
    ''' </summary>
    Dim CleintControlList As ArrayList
    Dim ServerControlList As ArrayList
#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here

        'ensure session vars are set. else, redirect to login for global var setting
        If Me.Application("SQLConnectionString") Is Nothing Then
            ' Redirect with the default overload ends the response, so nothing below runs when the
            ' connection string is missing.
            Me.Response.Redirect("Logon.aspx")
        End If

        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-PETERS-DATE-LICENSE-KEY"

        ' A reportid in the query string or form replaces the one kept in ViewState; on postbacks
        ' that do not carry it, the stored id stays.
        If (Not (Me.Request.Params("reportid") Is Nothing)) Then
            ReportId = Me.Request.Params("reportid")
        End If

        ReportToolBar1.RenderOfflineContent = RenderOfflineContent
        ReportMenu1.RenderOfflineContent = RenderOfflineContent

        If (ReportId <> "") Then
            ReportToolBar1.ReportID = ReportId
            ' The menu needs a Guid, so a reportid that is not in Guid format throws
            ' FormatException here.
            ReportMenu1.ReportID = New Guid(ReportId)
        End If

        ' Emits a call to the client-side WindowResize function after the page loads. Its key
        ' differs from the StartUpInvisible key used by CustomizeFields, so both scripts are
        ' written.
        Me.Page.ClientScript.RegisterStartupScript(GetType(String), "", "<script language=""javascript"">WindowResize();</script>")

    End Sub

    ''' <summary>
    ''' The toolbar's Save tab and the side Save button hand the save on to the content page.
    ''' </summary>
    Private Sub ReportToolBar1_MenuSave() Handles ReportToolBar1.MenuSave
        RaiseEvent ReportSave()
    End Sub

    ' A page that handles ReportMarkComplete completes the report itself; otherwise the toolbar does.
    Private Sub ReportToolBar1_MenuMarkComplete(ByRef Handled As Boolean) Handles ReportToolBar1.MenuMarkComplete
        ' ReportMarkCompleteEvent is the hidden delegate field VB creates for the event, and it is
        ' non-Nothing only when some handler has subscribed. Handled is ByRef, so the toolbar sees
        ' the flag after this method returns.
        Handled = ReportMarkCompleteEvent IsNot Nothing
        RaiseEvent ReportMarkComplete()
    End Sub

    Private Sub SideBtnSave_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles SideBtnSave.Click
        RaiseEvent SideButtonSaveClick()
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        ' The placeholder swap and the image URL are set only on the first request; postbacks
        ' reuse the values kept from it.
        If Not IsPostBack Then
            If SideBtnSave.Visible = False Then
                Image2.Visible = True
            Else
                Image2.Visible = False
                ' Builds the image path from the session's skin name; for example, skinname "Blue"
                ' gives ~/Skins/Blue/reportscreen/side/side_save.jpg.
                SideBtnSave.ImageUrl = "~/Skins/" & Session("skinname") & "/reportscreen/side/side_save.jpg"
                SideBtnSave.CssClass = "hand"
            End If

        End If

        ' Citation reports show the cancel, paid and unpaid buttons; other report types leave them
        ' as the markup or the content page set them.
        If ReportToolBar.ReportType = ReportType.CitationReport Then
            SideBtnCancelTicket.Visible = True
            SideBtnPaid.Visible = True
            SideBtnUnPaid.Visible = True
        End If


        ' Each caption mirrors its button's final visibility, so these lines must stay after every
        ' statement that shows or hides a side button.
        labelSave.Visible = SideBtnSave.Visible
        labelDelete.Visible = SideBtnDelete.Visible
        labelCancel.Visible = SideBtnCancelTicket.Visible
        labelPaid.Visible = SideBtnPaid.Visible
        labelPrintTrespass.Visible = SideBtnPrintTrespassLetter.Visible
        labelRelease.Visible = SideBtnRelease.Visible
        labelUnpaid.Visible = SideBtnUnPaid.Visible
        ' Runs last in PreRender, after content-page Load handlers have had a chance to set
        ' ModuleId, IsAllPages, PageUrl and ReportGroupID.
        CustomizeFields()

    End Sub

    Function GetScreenPermission() As Boolean
        ' Copies the toolbar's read-only state into ViewState so IsScreenReadOnly keeps it across
        ' postbacks, then returns it.
        IsScreenReadOnly = ReportToolBar.IsScreenReadOnly
        Return IsScreenReadOnly
    End Function

    Private Sub CustomizeFields()

        ' New lists are created on every call because getControls appends to them; without these
        ' assignments getControls would fail on Nothing lists.
        CleintControlList = New ArrayList
        ServerControlList = New ArrayList

        getControls()
        Dim TargetControl As Control
        Dim ClientControls As New ArrayList
        'Make range from 36 to 48
        For i As Integer = 36 To 48
            ClientControls.Add(i.ToString)
        Next
        'Server Controls
        If Not ServerControlList Is Nothing Then
        For Each ctrl As Field In ServerControlList

            ' FindControl searches only the placeholder's naming container; a row whose id is not
            ' found there is skipped entirely, including the inner-part relabeling below.
            TargetControl = Me.ContentPlaceHolder1.FindControl(ctrl.ControlId)
            If Not TargetControl Is Nothing Then

                ' Types 36 to 48 skip hiding, caption and required handling and go straight to the
                ' inner-part relabeling further down.
                If Not ClientControls.Contains(ctrl.ControlType) Then

                    ' This only hides controls: a row marked visible never turns on a control that
                    ' the page has hidden.
                    If ctrl.IsVisible = False Then
                        TargetControl.Visible = ctrl.IsVisible
                    End If

                    ' getControls never leaves CustomLabel as Nothing, so this amounts to a
                    ' non-empty test; And evaluates both sides.
                    If Not (ctrl.CustomLabel Is Nothing) And Not (ctrl.CustomLabel = String.Empty) Then

                        ' When a label id is given, the custom text goes to that Label rather than
                        ' to the control, and the type-specific caption switch is skipped by
                        ' jumping to afterIsCalled; a failed lookup or cast also jumps there.
                        If Not (ctrl.ControlLabelId Is Nothing) And Not (ctrl.ControlLabelId = String.Empty) Then

                            Try
                                If CType(Me.ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), Label) IsNot Nothing Then
                                    CType(Me.ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), Label).Text = (ctrl.CustomLabel)
                                End If
                                GoTo afterIsCalled
                            Catch ex As Exception
                                GoTo afterIsCalled
                            End Try
                        End If

                        ' Without a label id, the control's own caption is replaced using the cast
                        ' chosen from the stored type; types not listed keep their caption.
                        Select Case ctrl.ControlType
                            'ZENMERELCheckBox ( Case 4 ) 
                            Case CInt(ControlType.ZENMERELCheckBox)
                                ' Tries the ZENMEREL checkbox first. If that cast fails, the
                                ' control is treated as a plain CheckBox.
                                Try
                                    CType(Me.ContentPlaceHolder1.FindControl(ctrl.ControlId), ZENMERELCheckbox).Text = ctrl.CustomLabel
                                    GoTo afterIsCalled
                                Catch ex As Exception
                                    ' Also reached when the control is missing: the Nothing result
                                    ' makes .Text throw, and the Nothing check below then does
                                    ' nothing.
                                    Dim label_cbx As Control = Me.ContentPlaceHolder1.FindControl(ctrl.ControlId)
                                    If Not label_cbx Is Nothing Then CType(label_cbx, CheckBox).Text = ctrl.CustomLabel
                                End Try

                                'CheckBox ( Case 12 )
                            Case CInt(ControlType.CheckBox)
                                Dim checkboxControl As Control = Me.ContentPlaceHolder1.FindControl(ctrl.ControlId)
                                If Not checkboxControl Is Nothing Then CType(checkboxControl, CheckBox).Text = ctrl.CustomLabel

                                'RadioButton ( Case 13 )
                            Case CInt(ControlType.RadioButton)
                                Dim radioButtonControl As Control = Me.ContentPlaceHolder1.FindControl(ctrl.ControlId)
                                If Not radioButtonControl Is Nothing Then CType(radioButtonControl, RadioButton).Text = ctrl.CustomLabel

                                'Label ( Case 14 )
                            Case CInt(ControlType.Label)
                                Dim labelControl As Control = Me.ContentPlaceHolder1.FindControl(ctrl.ControlId)
                                If Not labelControl Is Nothing Then CType(labelControl, Label).Text = ctrl.CustomLabel

                                'Button   ( Case 15 )
                            Case CInt(ControlType.Button)
                                ' A Button cast is tried first; if the control is an
                                ' HtmlInputButton, that cast throws and the Catch sets its Value
                                ' instead.
                                Dim button_server As Control = Me.ContentPlaceHolder1.FindControl(ctrl.ControlId)
                                Try
                                    If Not button_server Is Nothing Then CType(button_server, Button).Text = ctrl.CustomLabel
                                    GoTo afterIsCalled
                                Catch c As Exception
                                    If Not button_server Is Nothing Then CType(button_server, HtmlInputButton).Value = ctrl.CustomLabel
                                End Try

                                'LinkButton ( Case 16 )
                            Case CInt(ControlType.LinkButton)
                                Dim linkButtonControl As Control = Me.ContentPlaceHolder1.FindControl(ctrl.ControlId)
                                If Not linkButtonControl Is Nothing Then CType(linkButtonControl, LinkButton).Text = ctrl.CustomLabel

                                'HtmlButton  ( Case 21 )
                            Case CInt(ControlType.HtmlButton)
                                CType(Me.ContentPlaceHolder1.FindControl(ctrl.ControlId), HtmlInputButton).Value = ctrl.CustomLabel

                        End Select
                    End If


' Every found row outside the 36 to 48 range reaches this point, whether or not its caption was
' changed, so the required flag can be applied.
afterIsCalled:

                    ' Pushes IsRequired onto the typed control. Where ValidateClientSide is set,
                    ' it is only switched on when the field is required and never switched off,
                    ' except for the dropdown, which sets it both ways.
                    Select Case ctrl.ControlType

                        'ZENMERELTextBox ( Case 1 )
                        Case CInt(ControlType.ZENMERELTextBox)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, ZENMERELTextBox).IsRequired = ctrl.IsRequired
                            If Not fieldControl Is Nothing And ctrl.IsRequired = True Then CType(fieldControl, ZENMERELTextBox).ValidateClientSide = True

                            'ZENMERELDropDown ( Case 2 )
                        Case CInt(ControlType.ZENMERELDropDown)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, ZENMERELDropDownOffline).IsRequired = ctrl.IsRequired
                            If Not fieldControl Is Nothing And ctrl.IsRequired = True Then
                                CType(fieldControl, ZENMERELDropDownOffline).ValidateClientSide = True
                            Else
                                CType(fieldControl, ZENMERELDropDownOffline).ValidateClientSide = False
                            End If

                            'ZENMERELDropDownTree ( Case 3 )
                        Case CInt(ControlType.ZENMERELDropDownTree)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, ZENMERELDropDownTree).IsRequired = ctrl.IsRequired

                            'ZENMERELDatePicker ( Case 5 )
                        Case CInt(ControlType.ZENMERELDatePicker)
                            CType(ContentPlaceHolder1.FindControl(ctrl.ControlId), ZENMERELDatePicker).IsRequired = ctrl.IsRequired
                            If ctrl.IsRequired = True Then CType(ContentPlaceHolder1.FindControl(ctrl.ControlId), ZENMERELDatePicker).ValidateClientSide = True

                            'ZENMERELTimePicker ( Case 6 )
                        Case CInt(ControlType.ZENMERELTimePicker)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, ZENMERELTimePicker).IsRequired = ctrl.IsRequired

                            'ZENMERELDateTimePicker ( Case 7 )
                        Case CInt(ControlType.ZENMERELDateTimePicker)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, ZENMERELDateTimePicker).IsRequired = ctrl.IsRequired


                        ' The tree, incident tree, autotype and location types all share the
                        ' AutoTypeTextboxOffline cast, so their controls must be of that type for
                        ' the cast to succeed.
                        Case CInt(ControlType.ZENMERELTree),
                               CInt(ControlType.ZENMERELTreeIncident),
                                 CInt(ControlType.ZENMERELAutoTypeTextbox),
                                 CInt(ControlType.ZENMERELAutoTypeTextBoxLocation)

                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, AutoTypeTextboxOffline).IsRequired = ctrl.IsRequired


                            'ZENMERELNewTimePicker ( Case 22 )
                        Case CInt(ControlType.ZENMERELNewTimePicker)
                            CType(ContentPlaceHolder1.FindControl(ctrl.ControlId), ZENMERELNewTimePicker).IsRequired = ctrl.IsRequired
                            If ctrl.IsRequired = True Then CType(ContentPlaceHolder1.FindControl(ctrl.ControlId), ZENMERELNewTimePicker).ValidateClientSide = True

                            'ZENMERELQuickDateRange ( Case 23 )
                        Case CInt(ControlType.ZENMERELQuickDateRange)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, ZENMERELQuickDateRange).IsRequired = ctrl.IsRequired

                        Case CInt(ControlType.ZENMERELQuickDate)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(fieldControl, ZENMERELQuickDate).IsRequired = ctrl.IsRequired
                        Case CInt(ControlType.ZENMERELAutoTypeTextBoxLocation)
                            Dim fieldControl As Control = ContentPlaceHolder1.FindControl(ctrl.ControlId)
                            If Not fieldControl Is Nothing Then CType(ContentPlaceHolder1.FindControl(ctrl.ControlId), AutoTypeTextBoxLocation).IsRequired = ctrl.IsRequired
                    End Select

                End If

                ' Runs for every found row, including types 36 to 47. ControlLabelId names the
                ' composite control, and CustomLabel replaces the text of the chosen inner button
                ' or label; ControlId must still resolve in the placeholder for the row to get
                ' here.
                Select Case ctrl.ControlType

                    Case CInt(ControlType.ZENMERELAutoTypeTextBoxLocationButton)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), AutoTypeTextBoxLocation)
                            .Button.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELAutoTypeTextBoxIncidentTypesButton)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), AutoTypeTextBoxIncidentTypes)
                            .Button.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELAutoTypeTextBoxLocationLabel)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), AutoTypeTextBoxLocation)
                            .Label.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELAutoTypeTextBoxIncidentTypesLabel)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), AutoTypeTextBoxIncidentTypes)
                            .Label.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELForceButton)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), Force)
                            .button.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELAgencyButton)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), Agency)
                            .button.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELAutotypetextboxButton)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), AutoTypeTextbox)
                            .button.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELAutotypetextboxLabel)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), AutoTypeTextbox)
                            .Label.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELAutotypetextboxFineAmountLabel)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), AutoTypeTextbox)
                            .FineAmountLabel.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELTreeQuickCodeLabel)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), ZENMERELTreeOffline)
                            .QuickCodeLabel.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELTreeIncidentQuickCodeLabel)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), ZENMERELTreeIncidentOffline)
                            .QuickCodeLabel.Text = ctrl.CustomLabel
                        End With
                    Case CInt(ControlType.ZENMERELTreeIncidentIncidentLabel)
                        With CType(ContentPlaceHolder1.FindControl(ctrl.ControlLabelId), ZENMERELTreeIncidentOffline)
                            .IncidentLabel.Text = ctrl.CustomLabel
                        End With
                End Select

            End If

        Next
        End If


        'Generate Javascript for Invisible Client Control and Register
        Dim InvisibleControlScript As String
        ' Reads CleintControlList, so this call must come after getControls.
        InvisibleControlScript = getInvisibleScript()
        If Not (InvisibleControlScript = "" And InvisibleControlScript = String.Empty) Then
            Page.ClientScript.RegisterStartupScript(GetType(String), "StartUpInvisible", InvisibleControlScript)
        End If

    End Sub

    ''' <summary>
    ''' Builds a script that hides each invisible server control by its rendered ClientID. It reads
    ''' ServerControlList, so it depends on getControls having filled that list.
    ''' </summary>
    Private Function GetServerScript() As String
        Dim scrpt As String
        Dim ServerControls As ArrayList
        'Get Server controls 
        ServerControls = ServerControlList

        If (Not ServerControls Is Nothing) Then
            scrpt = "<script  language='javascript' type='text/javascript'>  var obj;"
            Dim TargetControl As Control

            For Each ctrlf As Field In ServerControls
                If ctrlf.IsVisible = False Then

                    TargetControl = Me.ContentPlaceHolder1.FindControl(ctrlf.ControlId)
                    If Not TargetControl Is Nothing Then
                        Select Case ctrlf.ControlType
                            Case CInt(ControlType.ZENMERELTextBox)
                                ' A ZENMERELTextBox is hidden through its inner element, whose id
                                ' is the ClientID plus "_textbox1".
                                scrpt = scrpt & "obj=document.getElementById('" & TargetControl.ClientID & "_textbox1');if(obj!=null) obj.style.display='none' ;"
                            Case Else
                                scrpt = scrpt & "obj=document.getElementById('" & TargetControl.ClientID & "');if(obj!=null) obj.style.display='none' ;"
                        End Select
                    End If
                End If
            Next
            scrpt = scrpt & "</script>"
        End If

        Return scrpt
    End Function

    Private Function getPageName() As String
        If PageUrl <> "" Then
            Return PageUrl
        Else
            Return Request.AppRelativeCurrentExecutionFilePath.ToString.Substring(1)
        End If
    End Function

    ''' <summary>
    ''' Unlike GetServerScript, this uses ControlId unchanged as the DOM id, so the row must hold
    ''' the id as rendered in the browser. For one hidden row with id txtNotes, the result is the
    ''' opening script tag, "var obj;", then obj=document.getElementById('txtNotes');if(obj!=null)
    ''' obj.style.display='none' ; and the closing tag.
    ''' </summary>
    Private Function getInvisibleScript() As String
        Dim ctrl As Field
        Dim ClientControls As ArrayList
        Dim scrpt As String

        'Get Client controls 
        ClientControls = CleintControlList
        If Not ClientControls Is Nothing Then


            scrpt = "<script  language='javascript' type='text/javascript'>  var obj;"
            For Each ctrl In ClientControls
                If ctrl.IsVisible = False Then
                    scrpt = scrpt & "obj=document.getElementById('" & ctrl.ControlId & "');if(obj!=null) obj.style.display='none' ;"
                End If
            Next
            scrpt = scrpt & "</script>"

        End If
        Return scrpt
    End Function

    ''' <summary>
    ''' The four parameters are added in a fixed order and then set by Items index 0 to 3, so any
    ''' new parameter must keep the indexes in step with the order of addition.
    ''' </summary>
    Private Sub getControls()

        Dim sdr As SqlDataReader
        Dim con As New SqlConnection(CStr(Page.Application("SQLConnectionString")))
        Dim scom As New SqlCommand
        scom.CommandText = "[dbo].[GetControlsList]"
        scom.CommandType = CommandType.StoredProcedure
        scom.Connection = con
        scom.Parameters.Add(New SqlParameter("@GroupId", SqlDbType.Int, 4))
        Dim secure As JalteNor.ZENMERELPermissions

        Dim ctrl As Field
        ' A groupid in the request takes precedence and must be an integer, since Convert.ToInt32
        ' throws otherwise; without it, the group comes from the report through the permissions
        ' object. If neither applies and nothing is stored in ViewState, @GroupId is left without
        ' a value.
        If Request.Params("groupid") IsNot Nothing Then
            scom.Parameters.Item(0).Value = Convert.ToInt32(Request.Params("groupid").ToString())
        Else
            ' Built from the session's user guid and the application connection string; GetGroupID
            ' needs a Guid, so a malformed reportid throws here.
            secure = New JalteNor.ZENMERELPermissions(Session("userguid"), Application("SQLConnectionString"))
            If Request.Params("reportid") IsNot Nothing Then
                scom.Parameters.Item(0).Value = secure.GetGroupID(New Guid(Request.Params("reportid").ToString()))
            End If

            ' On this path a value stored through ReportGroupID, when present, replaces any
            ' value set just above.
            If ViewState("groupid") IsNot Nothing Then scom.Parameters.Item(0).Value = ViewState("groupid")

        End If


        scom.Parameters.Add(New SqlParameter("@PageUrl", SqlDbType.VarChar, 500))
        scom.Parameters.Item(1).Value = getPageName()


        scom.Parameters.Add(New SqlParameter("@ModuleId", SqlDbType.Int, 4))
        scom.Parameters.Item(2).Value = Me.ModuleId

        scom.Parameters.Add(New SqlParameter("@IsAllPages", SqlDbType.Bit))
        scom.Parameters.Item(3).Value = Me.IsAllPages
        ' ExecuteReader can fail before sdr is assigned, which is why the Finally block checks sdr
        ' for Nothing.
        Try
            con.Open()
            sdr = scom.ExecuteReader()

            ' Every column except FieldControlId and IsServerControl has a DBNull fallback; CStr
            ' or CBool of DBNull throws InvalidCastException for those two columns.
            While sdr.Read()
                ctrl = New Field
                ctrl.ControlId = CStr(sdr.Item("FieldControlId"))

                If sdr.Item("DisplayName") IsNot DBNull.Value Then
                    ctrl.ControlName = CStr(sdr.Item("DisplayName"))
                Else
                    ctrl.ControlName = String.Empty
                End If

                If sdr.Item("FieldControlType") IsNot DBNull.Value Then
                    ctrl.ControlType = CStr(sdr.Item("FieldControlType"))
                Else
                    ctrl.ControlType = "0"
                End If

                ' A null visibility becomes False, which CustomizeFields treats as an instruction
                ' to hide the control.
                If sdr.Item("IsVisible") IsNot DBNull.Value Then
                    ctrl.IsVisible = CBool(sdr.Item("IsVisible"))
                Else
                    ctrl.IsVisible = False
                End If

                If sdr.Item("IsRequired") IsNot DBNull.Value Then
                    ctrl.IsRequired = CBool(sdr.Item("IsRequired"))
                Else
                    ctrl.IsRequired = False
                End If

                If sdr.Item("FieldControlLabelId") IsNot DBNull.Value Then
                    ctrl.ControlLabelId = CStr(sdr.Item("FieldControlLabelId"))
                Else
                    ctrl.ControlLabelId = String.Empty
                End If

                If sdr.Item("CustomLabel") IsNot DBNull.Value Then
                    ctrl.CustomLabel = CStr(sdr.Item("CustomLabel"))
                Else
                    ctrl.CustomLabel = String.Empty
                End If

                ' Routes the row: server rows are applied through ContentPlaceHolder1 in
                ' CustomizeFields, and client rows become the hiding script in getInvisibleScript.
                If CBool(sdr.Item("IsServerControl")) Then
                    ServerControlList.Add(ctrl)
                Else
                    CleintControlList.Add(ctrl)
                End If
            End While
        Finally
            ' Closes the connection and the reader whether the loop finished or threw.
            If con.State = ConnectionState.Open Then
                con.Close()
            End If

            If sdr IsNot Nothing AndAlso Not sdr.IsClosed Then
                sdr.Close()
            End If

        End Try

    End Sub

End Class
