Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls
Imports ZENMEREL.Web.scripting
Imports System.Data
Imports Microsoft.VisualBasic
Imports Business.Helper
Imports DataAccess.Helper
Imports JalteNor
Imports System.Data.SqlTypes

Partial Public Class EntitySingle
    Inherits BasePage


    ''' <summary>
    ''' Each field is filled in by the page at run time from the markup control whose ID matches its
    ''' name, so renaming one side alone leaves the field Nothing. They are Protected because the
    ''' page class built from the markup inherits this class and assigns them.
    ''' </summary>
    Protected WithEvents lblTaserusedDistance As Label
    Protected WithEvents lblTaserusedDistanceBetween As Label
    ''' <summary>
    ''' Like every entry control of the force sections, its value is saved by SaveSection under this
    ''' control's ID, so the ID itself is the stored field name and LoadSections finds the control
    ''' again by it.
    ''' </summary>
    Protected WithEvents ddlTaserusedDistance As JalteNor.ZENMERELDropDown
    Protected WithEvents cbTaserusedWarningGiven As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbTaserusedStunContact As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbTaserusedDartContct As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbTaserEffect As JalteNor.ZENMERELCheckbox
    ''' <summary>
    ''' HtmlTable and HtmlTableRow fields only receive a value when the matching markup element
    ''' carries runat="server".
    ''' </summary>
    Protected WithEvents tblTaserEffectNotes As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents lblDartContactReason As Label
    Protected WithEvents tbDartContactReason As JalteNor.ZENMERELTextBox
    Protected WithEvents cbFirearmUsed As JalteNor.ZENMERELCheckbox
    Protected WithEvents trFirearmUsed As HtmlTableRow
    Protected WithEvents pnlFirearmUsed As Panel
    Protected WithEvents lblTypeOfFirearmUsed As Label
    Protected WithEvents ddlTypeOfFirearmUsed As JalteNor.ZENMERELDropDown
    Protected WithEvents lblRoundsUsed As Label
    Protected WithEvents txtRoundsUsed As JalteNor.ZENMERELTextBox
    Protected WithEvents lblDistance As Label
    Protected WithEvents lblDistanceBetween As Label
    Protected WithEvents ddlDistance As JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' A HiddenField keeps its value across postbacks through a form field posted back by the
    ''' browser, not through view state.
    ''' </summary>
    Protected WithEvents hdnSubject1 As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' Its visibility, together with pnlOfficerForceAdditionalInfo's, decides whether the Force
    ''' tab's save writes the ForceAdditional section.
    ''' </summary>
    Protected WithEvents pnlOffenderForceAdditionalInfo As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' On its own requests, a RadAjaxPanel re-renders only the controls placed inside it, so a
    ''' control moved outside the panel stops refreshing on those callbacks.
    ''' </summary>
    Protected WithEvents RadAjaxPanelOffenderForce As Telerik.WebControls.RadAjaxPanel
    Protected WithEvents AjaxLoadingPanel9 As Telerik.WebControls.AjaxLoadingPanel
    Protected WithEvents Image8 As System.Web.UI.WebControls.Image
    Protected WithEvents tblMain As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents lblWeaponsCarriedBySubject As Label
    Protected WithEvents lblLocationOfsubjectWeapon As Label
    Protected WithEvents lblOfRoundFired As Label
    ''' <summary>
    ''' While this panel is visible, the Force tab's save also writes the Location section from the
    ''' eight location controls below.
    ''' </summary>
    Protected WithEvents pnlLocationInfo As System.Web.UI.WebControls.Panel
    Protected WithEvents lblLocationOfIncident As System.Web.UI.WebControls.Label
    Protected WithEvents lblOutdoor As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each place has a check box and a drop-down, and SaveLocationInfo stores them as separate
    ''' fields: the box as "True" or "False" and the drop-down as its numeric id, "-1" when nothing
    ''' is chosen.
    ''' </summary>
    Protected WithEvents cbOutdoor As JalteNor.ZENMERELCheckbox
    Protected WithEvents ddlOutdoor As JalteNor.ZENMERELDropDown
    Protected WithEvents lblIndoor As System.Web.UI.WebControls.Label
    Protected WithEvents cbIndoor As JalteNor.ZENMERELCheckbox
    Protected WithEvents ddlIndoor As JalteNor.ZENMERELDropDown
    Protected WithEvents lblPublicProperty As System.Web.UI.WebControls.Label
    Protected WithEvents cbPublicProperty As JalteNor.ZENMERELCheckbox
    Protected WithEvents ddlPublicProperty As JalteNor.ZENMERELDropDown
    Protected WithEvents lblWeatherConditions As System.Web.UI.WebControls.Label
    Protected WithEvents ddlWeatherConditions As JalteNor.ZENMERELDropDown
    Protected WithEvents lblLightingConditions As System.Web.UI.WebControls.Label
    Protected WithEvents ddlLightingConditions As JalteNor.ZENMERELDropDown
    Protected WithEvents btnPrintUsedForce As Button
    ''' <summary>
    ''' DeterminePanelToShow shows this panel only for the Trespass tab. SaveLastSelectedTabs writes
    ''' trespass and restraint data only while it is visible.
    ''' </summary>
    Protected WithEvents pnlTrespassInfo As System.Web.UI.WebControls.Panel
    Protected WithEvents lblTrespasserInformation As System.Web.UI.WebControls.Label
    Protected WithEvents lblTrespassExpiresDate As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Filled by hand or from the quick-date list. When the picker is empty, DateValue sends it to
    ''' the database as DBNull.
    ''' </summary>
    Protected WithEvents dtTresExp As JalteNor.ZENMERELDatePicker
    Protected WithEvents dtDummy As JalteNor.ZENMERELDatePicker
    Protected WithEvents btnPrintTres As Button
    ''' <summary>
    ''' Its values are day counts, which ddtrespassQuickDate_SelectedIndexChanged adds to the client
    ''' date. The offline snapshot stores the chosen count as Quickdate.
    ''' </summary>
    Protected WithEvents ddtrespassQuickDate As DropDownList
    ''' <summary>
    ''' Ticking or clearing it only shows or hides the quick-date list. It never changes the expiry
    ''' date itself.
    ''' </summary>
    Protected WithEvents chkQuickDate As CheckBox
    Protected WithEvents btnPrintBarring As Button
    Protected WithEvents lblBarredFrom As Label
    Protected WithEvents tbBarredFrom As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPoliceReferenceNumber As System.Web.UI.WebControls.Label
    Protected WithEvents tbPoliceRefNum As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPrimaryPoliceOfficer As System.Web.UI.WebControls.Label
    Protected WithEvents tbPoliceOfficer As JalteNor.ZENMERELTextBox
    Protected WithEvents lblReasonForBarring As Label
    Protected WithEvents RadAjaxPanelEntitySingle As RadAjaxPanel
    Protected WithEvents AjaxLoadingPanel2 As AjaxLoadingPanel
    Protected WithEvents Image2 As System.Web.UI.WebControls.Image
    ''' <summary>
    ''' A SelectedValue of -1 means no reason is picked. SaveTrespassInfo then sends DBNull, and
    ''' btnAddReason_Click adds nothing.
    ''' </summary>
    Protected WithEvents ddtReason As ZalleVio.ZENMERELTreeIncident
    Protected WithEvents btnAddReason As Button
    ''' <summary>
    ''' Bound to the TrespassReason entries of dbo.[EntityListItem]. Its Delete rows are handled by
    ''' ListItem_ItemCommand.
    ''' </summary>
    Protected WithEvents ReasonRepeater As Repeater
#Region "Fields"
    ''' <summary>
    ''' Page_Load builds a new connection object on every request from
    ''' Application("SQLConnectionString"). Most methods open and close it around their own
    ''' commands. A few helpers, BindEntityList among them, expect their caller to have opened it
    ''' already.
    ''' </summary>
    Private SqlConnection1 As SqlConnection

#End Region

#Region "Methods"
    ''' <summary>
    ''' Page_Load assigns Master to this field. Because it is declared WithEvents, that assignment
    ''' is what attaches the ReportSave and SideButtonSaveClick handlers below.
    ''' </summary>
    Private WithEvents MPR As MasterPageReport

    ''' <summary>
    ''' These five boxes are stored as the entity's IsArrested, IsInjured, IsForceUsed, IsTrespasser
    ''' and IsRestrained bits. Each one also decides whether its detail is written by SaveMainInfo
    ''' and InsertEntityWithOnlyName.
    ''' </summary>
    Protected WithEvents cbIncludeArrest As CheckBox
    Protected WithEvents cbIncludeInjury As CheckBox
    Protected WithEvents cbIncludeForce As CheckBox
    Protected WithEvents cbIncludeTrespass As CheckBox
    Protected WithEvents cbIncludeRestrain As CheckBox
    Protected WithEvents btnBPhoneAdd As Button
    ''' <summary>
    ''' The Arrest and Force tabs each hold several panels. A tab save writes only the panels that
    ''' are visible at that moment.
    ''' </summary>
    Protected WithEvents pnlArrestMain As Panel
    Protected WithEvents pnlCharges As Panel
    Protected WithEvents pnlProbableCause As Panel
    Protected WithEvents pnlWarrant As Panel
    Protected WithEvents pnlForceMain As Panel

    ''' <summary>
    ''' Saves the tab named by panelName, which is the value DeterminePanelToShow keeps in
    ''' ViewState("tabSelected"). Each case writes only the parts of that tab that are shown, and
    ''' the validation summary's display follows the final validation result. A name that matches no
    ''' case saves nothing but still sets that display.
    ''' </summary>
    Private Sub SaveLastSelectedTabs(ByVal panelName As String)

        ' Only the "Save" validation group is checked here, and each tab below saves only if it
        ' passes.
        Page.Validate("Save")
        ' Each Case name is one of the panel ids that DeterminePanelToShow accepts.
        Select Case panelName
            Case "NameAddress", "BusinessName", "AgencyRepresentative"
                If (Page.IsValid) Then

                    ' An entityid of 0 means no entity is stored yet, so it is inserted; any other
                    ' value updates the existing one.
                    If (ViewState("entityid") = 0) Then
                        ' InsertEntity stores the new key in ViewState("entityid"). The phone and
                        ' address saves below read it from there.
                        InsertEntity()
                    Else
                        ' Both reload flags are False, so the screen keeps what the user typed
                        ' instead of reading the record back.
                        UpdateEntity(False, False)
                    End If

                    ' The phone handlers are called directly with no EventArgs, so they must not
                    ' rely on e.
                    If (panelName = "NameAddress") Then
                        ' AddPhone returns at once when the number box is empty, so saving the tab
                        ' never adds a blank phone.
                        btnAddPhone_Click(btnAddPhone, Nothing)
                    ElseIf (panelName = "BusinessName") Then
                        btnBPhoneAdd_Click(btnBPhoneAdd, Nothing)
                    End If

                End If

                ' Validation runs again before the address insert, so this IsValid and the display
                ' check at the end reflect this second pass, not only the "Save" group.
                Page.Validate()
                ' InsertAddress depends only on this second validation result, not on the "Save"
                ' group result checked above.
                If (Page.IsValid) Then
                    InsertAddress(False)
                End If

            Case "Description"
                If (Page.IsValid) Then
                    ' Features and associates that were typed but not yet added are stored first;
                    ' the entity row itself is updated after them.
                    SaveRepeaterEntries()
                    UpdateEntity(False, False)
                End If

            Case "Injury"

                If (Page.IsValid) Then
                    ' With the medical officer panel shown, the MO record is saved instead of the
                    ' injury details. The two are never written in the same pass.
                    If (pnlInjuredMORecord.Visible) Then
                        If ViewState("MORecordID") = 0 Or ViewState("MORecordID") Is Nothing Then
                            ' A missing or 0 MORecordID means the record has not been stored from
                            ' this page yet. InsertMOData then sets it, so later saves take the
                            ' update path.
                            InsertMOData()
                        Else
                            UpdateMOData()
                        End If
                    Else
                        SaveMainInfo("SaveInjuryInfo")
                    End If
                End If

            Case "Arrest"

                If (Page.IsValid) Then

                    ' Each panel of the tab that is shown is saved.
                    If (pnlArrestMain.Visible) Then
                        ' SaveMainInfo writes the arrest details only when Include Arrest is
                        ' ticked.
                        SaveMainInfo("SaveArrestInfo")
                    End If
                    If (pnlCharges.Visible) Then
                        ' InsertCharges sets PKArrestCharges. A positive value means the charges
                        ' were stored before, so they are updated rather than inserted.
                        If (ViewState("PKArrestCharges") <> Nothing And ViewState("PKArrestCharges") > 0) Then
                            UpdateCharges()
                        Else
                            InsertCharges()
                        End If
                    End If
                    If (pnlProbableCause.Visible) Then
                        ' The probable cause is sent with only the report id, with no contact key.
                        InsertProbableCause()
                    End If
                    If (pnlIntakeInformation.Visible) Then
                        InsertIntakeInformation()
                    End If
                    If (pnlWarrant.Visible) Then
                        ' SaveWarrantCall adds a call only when a name or a number has been typed.
                        SaveWarrantCall()
                    End If


                End If
            Case "Force"
                If (Page.IsValid) Then

                    If (pnlForceMain.Visible) Then
                        ' The Force section is written only when Include Force is ticked.
                        SaveMainInfo("SaveUsedForcedDetail")
                    End If
                    If (pnlOfficerForceAdditionalInfo.Visible _
                                OrElse pnlOffenderForceAdditionalInfo.Visible) Then
                        SaveOfficerForceAdditionalInfo()
                    End If
                    If (pnlLocationInfo.Visible) Then
                        SaveLocationInfo()
                    End If
                End If

            Case "Trespass"
                If (Page.IsValid) Then
                    If (pnlTrespassInfo.Visible) Then
                        SaveMainInfo("SaveTrespassInfo")
                        ' The trespass tab writes both trespass and restrain data, each gated by
                        ' its own checkbox and each opening and closing the connection on its own.
                        SaveMainInfo("SaveRestrainInfo")
                    End If
                End If
        End Select

        ' vsMaster is hidden after a valid save and shown otherwise.
        If (Page.IsValid) Then
            ' Hiding the summary with an inline display:none style also takes it out of the page
            ' layout after a successful save.
            MPR.vsMaster.Style.Add("display", "none")
        Else
            MPR.vsMaster.Style.Add("display", "block")
        End If
    End Sub

    ''' <summary>
    ''' Opens the connection only if needed and always closes it in Finally. An unchecked include
    ''' box or an unknown name writes nothing.
    ''' </summary>
    Private Sub SaveMainInfo(ByVal panelName As String)
        Try
            If (SqlConnection1.State <> ConnectionState.Open) Then
                SqlConnection1.Open()
            End If
            Select Case panelName
                Case "SaveArrestInfo"
                    If (cbIncludeArrest.Checked) Then
                        ' Each Save...Info method runs its command on the connection passed in and
                        ' neither opens nor closes it. The Finally below does the closing.
                        SaveArrestInfo(SqlConnection1)
                    End If

                Case "SaveInjuryInfo"
                    If (cbIncludeInjury.Checked) Then
                        SaveInjuryInfo(SqlConnection1)
                    End If

                Case "SaveRestrainInfo"
                    If (cbIncludeRestrain.Checked) Then
                        SaveRestrainInfo(SqlConnection1)
                    End If

                Case "SaveTrespassInfo"
                    If (cbIncludeTrespass.Checked) Then
                        SaveTrespassInfo(SqlConnection1)
                    End If

                Case "SaveUsedForcedDetail"
                    If (cbIncludeForce.Checked) Then
                        SaveUsedForcedDetail(SqlConnection1)
                    End If
            End Select
        Finally
            If (SqlConnection1.State = ConnectionState.Open) Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A report-level save does the same as the side Save button.
    ''' </summary>
    Private Sub MPR_ReportSave() Handles MPR.ReportSave
        MPR_SideButtonSaveClick()
    End Sub

    ''' <summary>
    ''' Saves the trespass details of a stored contact, then sends the browser to the barring-notice
    ''' print page for this report and contact.
    ''' </summary>
    Private Sub btnPrintBarring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintBarring.Click
        Try
            ' Page_Load creates SqlConnection1 closed on every request, so this Open is not called
            ' on a connection that is already open.
            SqlConnection1.Open()

            ' Trespass details are saved only for an entity that already exists; with no entityid,
            ' nothing is written.
            If ViewState("entityid") IsNot Nothing AndAlso ViewState("entityid") > 0 Then
                SaveTrespassInfo(SqlConnection1)
            End If
            SqlConnection1.Close()

        Finally
            If (SqlConnection1.State = ConnectionState.Open) Then
                SqlConnection1.Close()
            End If
        End Try
        ' The contact's barring notice (TrespassLetterPrint's printtype 1).
        Response.Redirect("../TrespassLetterPrint.aspx?printtype=1&reportid=" & Me.ViewState("reportid").ToString() & "&entityid=" & ViewState("entityid").ToString())
    End Sub

#End Region

    Dim LoggedInuser As JalteNor.ZENMERELPermissions
    Private _changeEntityTo As Integer
    Private _changeEntityToType As Integer
    'to set the next focus control in the page
    Private _firstfocuscontrol As Control


    ''' <summary>
    ''' A hidden value of 0 leaves _changeEntityTo at its previous value. The type is parsed every
    ''' time, so an empty or non-numeric entityChangeType throws FormatException.
    ''' </summary>
    Private Sub entitychange_ServerChange(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An empty hidden value cannot be compared with 0 and throws InvalidCastException before
        ' either field is set.
        If entitychange.Value <> 0 Then
            _changeEntityTo = Integer.Parse(entitychange.Value)
        End If
        _changeEntityToType = Integer.Parse(entityChangeType.Value)
    End Sub


#Region "Set Panels Visible"

    ''' <summary>
    ''' Shows the sections that belong to one tab and picks the control to focus. Page_Load calls it
    ''' with the tab= query value or through ShowDefaultPanel. The tab name it stores is what the
    ''' side Save button later saves.
    ''' </summary>
    Private Sub DeterminePanelToShow(ByVal PanelId As String)
        ' Every section is hidden first, so only the section picked below is shown. An unknown
        ' PanelId leaves all of them hidden.
        hidepanels()
        ' The selected tab is kept in ViewState so it survives postbacks.
        Me.ViewState("tabSelected") = PanelId
        Select Case PanelId
            Case "NameAddress"
                NameAddressPanel.Visible = True

                CautionsPanel.Visible = True
                AliasPanel.Visible = True
                PanelOtherIDS.Visible = True
                _firstfocuscontrol = ddlContactType
                ddlContactType.Focus()

                ' When focusId is in the query string, the date of birth gets focus instead,
                ' because the later Focus call wins.
                If (Request.QueryString("focusId") IsNot Nothing) Then
                    _firstfocuscontrol = dateDOB
                    dateDOB.Focus()
                End If
            Case "Description"
                DescriptionPanel.Visible = True
                FeaturesPanel.Visible = True
                AssociatesPanel.Visible = True
                ' The Description, Injury, Arrest and Trespass cases set _firstfocuscontrol but
                ' call no Focus. The Force case sets neither.
                _firstfocuscontrol = tbDriversLicense
            Case "Injury"
                InjuryPanel.Visible = True
                _firstfocuscontrol = ddlInjuryStatus
                ' The permissions object is only built the first time it is needed, from the
                ' session user and the application connection string.
                If LoggedInuser Is Nothing Then
                    LoggedInuser = New JalteNor.ZENMERELPermissions(Session("userguid"), Application("SQLConnectionString"))
                End If

                ' New Guid throws if reportid is missing or not in GUID format.
                Dim iGroupID As Integer = LoggedInuser.GetGroupID(New Guid((Request.Params("reportid"))))
                ' The group comes from the report, so the same user can hold the Injury permission
                ' in one report's group and lack it in another's.
                Dim canPerformInjuryTab As Boolean = LoggedInuser.GetRolePermission(UserRoleType.InjuryTab, iGroupID)
                ' Only the second tab depends on the role permission. The Injury panel itself is
                ' always shown.
                tabStripInjured.Tabs(1).Visible = canPerformInjuryTab
            Case "Arrest"
                ArrestPanel.Visible = True
                _firstfocuscontrol = ddIsArrested
            Case "Force"
                ForcePanel.Visible = True

            Case "BusinessName"
                BusinessNamePanel.Visible = True
                _firstfocuscontrol = tbBusinessName
                ' The text box wrapper exposes its inner TextBox1, and focus goes to that inner
                ' box rather than to the wrapper.
                tbBusinessName.TextBox1.Focus()
            Case "AgencyRepresentative"
                AgencyRepPanel.Visible = True
                _firstfocuscontrol = tbAFirstName
                tbAFirstName.TextBox1.Focus()
            Case "Trespass"
                ' The Trespass tab shows only the trespass panel. The entity's other sections stay
                ' hidden.
                pnlTrespassInfo.Visible = True
                _firstfocuscontrol = dtTresExp
        End Select

    End Sub

    ''' <summary>
    ''' Hides the eight top-level sections. Sub-panels such as the cautions or aliases are not
    ''' touched here, so they keep whatever visibility they last had.
    ''' </summary>
    Private Sub hidepanels()
        DescriptionPanel.Visible = False
        ArrestPanel.Visible = False
        ForcePanel.Visible = False
        InjuryPanel.Visible = False
        NameAddressPanel.Visible = False
        BusinessNamePanel.Visible = False
        AgencyRepPanel.Visible = False
        pnlTrespassInfo.Visible = False
        Dim body As HtmlControls.HtmlGenericControl
        body = FindControl("Body")

    End Sub

#End Region

#Region "Set Label values if available"
    Private Sub SetLabels()
        ' While the screen is editable, the plain heading is always used. The "No ... on Record"
        ' text appears only when the screen is read-only and the flag is not "True". The same rule
        ' applies to the four headings below.
        If (Me.ViewState("isotherid") IsNot Nothing AndAlso Me.ViewState("isotherid").ToString() = "True") Or Not MPR.IsScreenReadOnly Then
            ' For example, on a read-only screen where OtherIDSRepeater bound two rows, isotherid
            ' is "True" and this plain heading is used. With no rows, the heading is "No Other Id
            ' Numbers on Record".
            lblOtherIDS.Text = "Other Id Numbers"

        Else
            lblOtherIDS.Text = "No Other Id Numbers on Record"

        End If

        If (Me.ViewState("isfeatures") IsNot Nothing AndAlso Me.ViewState("isfeatures").ToString() = "True") Or Not MPR.IsScreenReadOnly Then
            lblFeatures.Text = "Distinguishing Features"

        Else
            lblFeatures.Text = "No Distinguishing Features on Record"

        End If

        If (Me.ViewState("isalias") IsNot Nothing AndAlso Me.ViewState("isalias").ToString() = "True") Or Not MPR.IsScreenReadOnly Then
            lblAlias.Text = "Alias, Nicknames, Other Names"

        Else
            lblAlias.Text = "No Alias, Nicknames, Other Names on Record"

        End If

        If (Me.ViewState("isassociate") IsNot Nothing AndAlso Me.ViewState("isassociate").ToString() = "True") Or Not MPR.IsScreenReadOnly Then
            lblassociate.Text = "Known Associates"

        Else
            lblassociate.Text = "No Known Associates on Record"

        End If

        If (Me.ViewState("iscaution") IsNot Nothing AndAlso Me.ViewState("iscaution").ToString() = "True") Or Not MPR.IsScreenReadOnly Then
            lblCautionPanel.Text = "Cautions"

        Else
            lblCautionPanel.Text = "No Cautions on Record"

        End If

    End Sub

#End Region

    ''' <summary>
    ''' This maps the dropdown to a nullable database bit. For example, -1 gives DBNull, 0 gives
    ''' False, and any other value, such as 1, gives True.
    ''' </summary>
    Private Function GetBooleanValue(ByVal ddl As ZENMERELDropDown) As Object
        ' Used for every yes/no drop-down saved by SaveArrestInfo, SaveInjuryInfo and
        ' SaveRestrainInfo. LoadArrestAndTrespass maps the stored bit back to 1 or 0.
        If (ddl.SelectedValue = -1) Then
            Return DBNull.Value
        End If
        If (ddl.SelectedValue = 0) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebinds the alias, associate, feature, officer force, other id, phone and caution lists.
    ''' Each loader also refreshes the view-state flag that SetLabels reads. Callers must not hold
    ''' SqlConnection1 open, because Open on an already open connection throws.
    ''' </summary>
    Private Sub databindrepeaters()
        Try
            ' One open connection is shared by all the loaders below.
            Me.SqlConnection1.Open()
            'bind repeaters
            LoadAliasData()
            LoadAssociatesData()
            LoadFeaturesData()
            LoadOfficerForceRepeater()
            LoadOtherIDSData()
            LoadPhoneData()
            LoadCautionData()
        Finally
            ' The connection is closed even if a loader throws. The exception still propagates to
            ' the caller.
            If (Me.SqlConnection1.State = ConnectionState.Open) Then
                Me.SqlConnection1.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Used on the first request when no tab= value is given; it opens the first tab of the
    ''' entity's kind.
    ''' </summary>
    Public Sub ShowDefaultPanel()
        ' Nothing is shown when there are no tabs. An EntityTypeId other than 100, 101 or 102 also
        ' leaves every section hidden.
        If dlTabs.Items.Count > 0 Then
            ' Page_Load stores Type 103 as 100, so a trespasser also opens on NameAddress.
            Select Case Me.ViewState("EntityTypeId")
                Case 100
                    DeterminePanelToShow("NameAddress")
                Case 101
                    DeterminePanelToShow("BusinessName")
                Case 102
                    DeterminePanelToShow("AgencyRepresentative")
            End Select
        End If

    End Sub
    Protected WithEvents tbAFirstName As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlContactType As JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' Its second tab (index 1) is hidden unless the user holds the InjuryTab role for the report's
    ''' group.
    ''' </summary>
    Protected WithEvents tabStripInjured As ComponentArt.Web.UI.TabStrip
    Protected WithEvents lblAlias As System.Web.UI.WebControls.Label
    Protected WithEvents lblOtherIDS As System.Web.UI.WebControls.Label
    Protected WithEvents lblCautionPanel As System.Web.UI.WebControls.Label
    Protected WithEvents lblassociate As System.Web.UI.WebControls.Label
    Protected WithEvents NameAddressPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents PanelOtherIDS As System.Web.UI.WebControls.Panel
    Protected WithEvents AliasPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents CautionsPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents AssociatesPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents tbBusinessName As JalteNor.ZENMERELTextBox
    Protected WithEvents AgencyRepPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents BusinessNamePanel As System.Web.UI.WebControls.Panel
    Protected WithEvents dateDOB As JalteNor.ZENMERELDatePicker


    ''' <summary>
    ''' Both hidden inputs hold numbers as text, and entitychange_ServerChange reads them.
    ''' </summary>
    Protected WithEvents entitychange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents entityChangeType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ddlInjuryStatus As JalteNor.ZENMERELDropDown
    Protected WithEvents ArrestPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents ddIsArrested As JalteNor.ZENMERELDropDown
    Protected WithEvents InjuryPanel As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Bound to TabList on the first request and again in every PreRender.
    ''' </summary>
    Protected WithEvents dlTabs As System.Web.UI.WebControls.DataList
    Protected WithEvents ForcePanel As System.Web.UI.WebControls.Panel


#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Protected WithEvents lblRecordDate As System.Web.UI.WebControls.Label
    Protected WithEvents btn_ActivateDigitalmedia As System.Web.UI.WebControls.Button
    Protected WithEvents tbFirstName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbMiddleName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbLastName As JalteNor.ZENMERELTextBox
    Protected WithEvents txtBusinessNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents ddBusinessType As JalteNor.ZENMERELDropDown
    Protected WithEvents tbAMiddleName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbALastName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbAgencyTitle As JalteNor.ZENMERELTextBox
    Protected WithEvents tbABadgeNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents ddtAgency As Agency
    ''' <summary>
    ''' Controls the page's code uses that the designer files do not declare: the offline snapshot field, the person's
    ''' and the business's address fields, the associate and caution inputs and the person's age.
    ''' </summary>
    Protected WithEvents hdnXML As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' Filled from the Age column of dbo.[EntityGet], and only when a date of birth is stored.
    ''' </summary>
    Protected WithEvents lblPersonAge As System.Web.UI.WebControls.Label
    Protected WithEvents tbStreetNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlStreetDirection As JalteNor.ZENMERELDropDown
    Protected WithEvents tbStreetName As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlStreetType As JalteNor.ZENMERELDropDown
    Protected WithEvents tbAptSte As JalteNor.ZENMERELTextBox
    Protected WithEvents tbBStreetNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlBStreetDirection As JalteNor.ZENMERELDropDown
    Protected WithEvents tbBStreetName As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlBStreetType As JalteNor.ZENMERELDropDown
    Protected WithEvents tbBAptSte As JalteNor.ZENMERELTextBox
    Protected WithEvents tbBCity As JalteNor.ZENMERELTextBox
    Protected WithEvents tbBState As JalteNor.ZENMERELTextBox
    Protected WithEvents tbBZip As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlBAddressType As JalteNor.ZENMERELDropDown
    Protected WithEvents chkBHasCaution As System.Web.UI.WebControls.CheckBox
    Protected WithEvents tbBAddressCaution As JalteNor.ZENMERELTextBox
    Protected WithEvents lblBAddressMessage As System.Web.UI.WebControls.Label
    Protected WithEvents btnAddBusinessAddress As System.Web.UI.WebControls.Button
    Protected WithEvents ddlAssociateType As JalteNor.ZENMERELDropDown
    Protected WithEvents tbAssociateName As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlCautionType As JalteNor.ZENMERELDropDown
    Protected WithEvents tbCaution As JalteNor.ZENMERELTextBox
    Protected WithEvents tbBphoneNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents tbBPhoneExt As JalteNor.ZENMERELTextBox
    Protected WithEvents ddBPhoneType As JalteNor.ZENMERELDropDown
    Protected WithEvents AliasRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents AssociateRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents CautionRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents FeatureRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents OtherIDSRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents dateArrest As JalteNor.ZENMERELDatePicker
    Protected WithEvents timeArrest As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents ddArrestResist As JalteNor.ZENMERELDropDown
    Protected WithEvents ddArrestHandcuffs As JalteNor.ZENMERELDropDown
    Protected WithEvents tbArrestReason As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlInjuryType As JalteNor.ZENMERELDropDown
    Protected WithEvents cbInjurySlurred As System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbInjuryOdor As System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbInjuryGait As System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbInjuryBloodshot As System.Web.UI.WebControls.CheckBox
    Protected WithEvents tbInjuryDescription As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlInjuryWearingGlasses As JalteNor.ZENMERELDropDown
    Protected WithEvents ddlInjuryWearingContacts As JalteNor.ZENMERELDropDown
    Protected WithEvents ddlInjuryCarryingPackages As JalteNor.ZENMERELDropDown
    Protected WithEvents tbInjuryNumPackages As JalteNor.ZENMERELTextBox
    Protected WithEvents tbInjuryShoeType As JalteNor.ZENMERELTextBox
    Protected WithEvents tbInjuryHeelType As JalteNor.ZENMERELTextBox
    Protected WithEvents tbInjuryHeelHeight As JalteNor.ZENMERELTextBox
    Protected WithEvents tbInjurySpouseName As JalteNor.ZENMERELTextBox
    Protected WithEvents ddlInjuryPhysicalDevice As JalteNor.ZENMERELDropDown
    Protected WithEvents tbTresCond As JalteNor.ZENMERELTextBox
    ''' <summary>
    ''' A yes/no drop-down, saved through GetBooleanValue as DBNull, False or True.
    ''' </summary>
    Protected WithEvents ddHasRestrain As JalteNor.ZENMERELDropDown
    Protected WithEvents tbIssueCrt As JalteNor.ZENMERELTextBox
    Protected WithEvents tbRestrainNum As JalteNor.ZENMERELTextBox
    Protected WithEvents dtRestrainExp As JalteNor.ZENMERELDatePicker
    Protected WithEvents tbResCond As JalteNor.ZENMERELTextBox
    Protected WithEvents ddResVictim As JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' Saved and loaded by report id through the ArrestProbableCause procedures, not per contact.
    ''' </summary>
    Protected WithEvents txtProbableCause As JalteNor.ZENMERELTextBox

#Region "insert Methods"
    ''' <summary>
    ''' Saves the entity on this page as a new record through dbo.[EntityInsert] and stores the id
    ''' the procedure returns in view state under "entityid". A date of birth before the picker's
    ''' MinDate or after today ends the method with nothing saved and no message. The label date and
    ''' the hidden media button have already changed by then.
    ''' </summary>
    Private Sub InsertEntity()
        Dim bLogData As Boolean = True


        If Me.ViewState("EntityTypeId") = 100 Then
            bLogData = True
        End If

        If bLogData Then
            Dim myCMD As New SqlCommand
            ' The digital media button is hidden as soon as an insert starts, before any check can
            ' stop it.
            btn_ActivateDigitalmedia.Visible = False

            ' For a stored procedure, SqlClient sends parameters by name. The positions matter
            ' only for the numeric Item calls in this method.
            myCMD.CommandText = "dbo.[EntityInsert]"
            myCMD.CommandType = System.Data.CommandType.StoredProcedure

            myCMD.Connection = SqlConnection1
            ' From here on, most values are set by position, so the order of these Add calls is
            ' the contract. For example, index 27 is @fk_Gender, 31 is @Height and 39 is @ProxyID.
            ' Inserting or removing a parameter above any of them shifts every later index, so
            ' update the numeric Item calls below to match. The trailing numbers on these lines do
            ' not give those positions.
            myCMD.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))          ' 2
            myCMD.Parameters.Add(New SqlParameter("@fk_EntityType", SqlDbType.Int, 4))           ' 3
            myCMD.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))          ' 5
            myCMD.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))            ' 6
            myCMD.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))         ' 7
            myCMD.Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))      ' 8
            myCMD.Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))     ' 9
            myCMD.Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))       ' 0
            myCMD.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))            ' 2
            myCMD.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 200))              ' 3
            myCMD.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))              ' 1
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))               ' 2
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))             ' 3
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))              ' 4
            myCMD.Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))               ' 9
            myCMD.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))            ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))             ' 2
            myCMD.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))                  ' 3
            myCMD.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Decimal))                 ' 4
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))  ' 5
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))   ' 6
            myCMD.Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))            ' 7
            myCMD.Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))               ' 8
            myCMD.Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))         ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))              ' 9
            myCMD.Parameters.Add(New SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@Notes", SqlDbType.VarChar, 2000))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@BusinessNumber", SqlDbType.VarChar, 50))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@Email", SqlDbType.VarChar, 150))        ' 1

            ' The label and @RecordDate both come from GetClientDate. The label is set before the
            ' date-of-birth check, so it changes even when that check stops the save.
            lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(ZENMERELGlobals.GetClientDate, False)

            ' SqlClient does not send a parameter whose Value is left as Nothing, so the
            ' procedure's own default applies. The address parameters and @fk_OffenderForce are
            ' never set here. Cleared dropdowns (-1) also stay unset.
            With myCMD.Parameters
                ' @EncryptionKey and @RecordDate are set by name, so their place in the list has
                ' no effect.
                .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
                .Item("@RecordDate").Value = ZENMERELGlobals.GetClientDate

                ' The session value goes into the Int @fk_User parameter as it is.
                .Item(0).Value = Session("userguid")
                ' The report id is kept in view state as a Guid; ToString followed by New Guid
                ' rebuilds the same value.
                .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
                ' Entity type 100 takes @fk_ContactType from the contact dropdown and type 101
                ' from the business type dropdown. For any other type, the parameter stays unset.
                If Me.ViewState("EntityTypeId") = 100 And Not ddlContactType.SelectedValue = -1 Then
                    .Item(2).Value = ddlContactType.SelectedValue
                End If
                If Me.ViewState("EntityTypeId") = 101 And Not ddBusinessType.SelectedValue = -1 Then
                    .Item(2).Value = ddBusinessType.SelectedValue
                End If
                ' For a trespasser this is 100, because Page_Load stores Type 103 as 100.
                .Item(3).Value = Me.ViewState("EntityTypeId")
                .Item(4).Value = Me.tbFirstName.Text.Trim
                .Item(5).Value = Me.tbMiddleName.Text.Trim
                .Item(6).Value = Me.tbLastName.Text.Trim

                ' The date of birth is sent as text in M/d/yyyy form; for example, 3 July 1985
                ' becomes "7/3/1985". An empty picker leaves @DateOfBirth unset.
                If Not dateDOB.xIsEmpty Then
                    If dateDOB.xDate < dateDOB.MinDate Or dateDOB.xDate > Date.Today.Date Then
                        Exit Sub
                    End If

                    .Item(7).Value = dateDOB.xDate.ToString("M/d/yyyy")
                End If
                ' The agency representative names are sent as typed, without the Trim used for the
                ' person names above.
                .Item(8).Value = Me.tbAFirstName.Text
                .Item(9).Value = Me.tbAMiddleName.Text
                .Item(10).Value = Me.tbALastName.Text

                If Not ddlGender.SelectedValue = -1 Then
                    .Item(27).Value = Me.ddlGender.SelectedValue
                End If

                If Not ddlRace.SelectedValue = -1 Then
                    .Item(28).Value = Me.ddlRace.SelectedValue
                End If

                If Not ddlHaircolor.SelectedValue = -1 Then
                    .Item(29).Value = Me.ddlHaircolor.SelectedValue
                End If

                If Not ddlEyeColor.SelectedValue = -1 Then
                    .Item(30).Value = Me.ddlEyeColor.SelectedValue
                End If

                ' Only the digit characters of the height are kept, so "72 in" is sent as 72. An
                ' empty box sends DBNull explicitly rather than leaving the parameter unset.
                If Me.tbHeight.TextBox1.Text <> String.Empty Then
                    Dim str As String
                    ' The loop keeps digits only: for example, "70in" becomes "70" and sends 70.
                    ' If the text has no digits at all, str stays Nothing and is passed to
                    ' ConvertToInteger as is.
                    For iLoop As Integer = 0 To Me.tbHeight.TextBox1.Text.Length - 1 Step 1
                        If Char.IsDigit(Me.tbHeight.TextBox1.Text(iLoop)) = True Then
                            str = str & CStr(Me.tbHeight.TextBox1.Text(iLoop))
                        End If
                    Next
                    If ZENMERELGlobals.ConvertToInteger(str) <> -1 Then
                        myCMD.Parameters(31).Value = Integer.Parse(str)
                    End If


                Else
                    myCMD.Parameters(31).Value = DBNull.Value
                End If


                ' A result of -1 from ConvertToDecimal is taken as "not a number", and @Weight is
                ' then left unset.
                If Me.tbWeight.TextBox1.Text <> String.Empty Then
                    If ZENMERELGlobals.ConvertToDecimal(Me.tbWeight.TextBox1.Text) <> -1 Then
                        .Item(32).Value = Decimal.Parse(Me.tbWeight.TextBox1.Text)
                    End If
                End If

                .Item(33).Value = Me.tbDriversLicense.TextBox1.Text
                .Item(34).Value = Me.tbDriversLicenseState.TextBox1.Text
                .Item(35).Value = Me.tbBusinessName.Text
                .Item(36).Value = Me.tbAgencyTitle.Text
                .Item(37).Value = Me.tbABadgeNumber.Text
                If Not ddtAgency.SelectedValue = -1 Then
                    .Item(38).Value = Me.ddtAgency.SelectedValue
                End If
                ' A new ProxyID is generated on every insert, so repeated saves never share one.
                .Item(39).Value = Guid.NewGuid()

                ' An empty text box sends DBNull rather than an empty string.
                If tbForceComments.Text <> "" Then
                    .Item("@ForceComments").Value = tbForceComments.Text
                Else
                    .Item("@ForceComments").Value = DBNull.Value
                End If

                If tbDescriptionNotes.Text <> "" Then
                    .Item("@Notes").Value = tbDescriptionNotes.Text
                Else
                    .Item("@Notes").Value = DBNull.Value
                End If

                ' Positions 41 to 43 are @IsInjured, @IsArrested and @IsForceUsed, in that order.
                .Item(41).Value = cbIncludeInjury.Checked
                .Item(42).Value = cbIncludeArrest.Checked
                .Item(43).Value = cbIncludeForce.Checked
                .Item("@IsTrespasser").Value = cbIncludeTrespass.Checked
                .Item("@IsRestrained").Value = cbIncludeRestrain.Checked


                ' The SSN is sent only when the box has text; otherwise the parameter stays unset.
                If Me.tbSSNumber.TextBox1.Text.Length > 0 Then
                    .Item("@SSNumber").Value = Me.tbSSNumber.TextBox1.Text

                End If
                ' These two are set as typed, so an empty box sends an empty string rather than
                ' DBNull.
                .Item("@BusinessNumber").Value = Me.txtBusinessNumber.Text
                .Item("@Email").Value = Me.txtEmail.Text
            End With

            Try
                ' If ExecuteScalar throws, entityid keeps its earlier value and the Finally still
                ' closes the connection.
                SqlConnection1.Open()
                ' The procedure's scalar result is the new entity key. Later saves on this page
                ' read it back from view state.
                Dim i As Integer = CInt(myCMD.ExecuteScalar())
                Me.ViewState.Add("entityid", i)

                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then
                    SqlConnection1.Close()
                End If
            End Try



        End If

    End Sub

    ''' <summary>
    ''' Replaces the current entity with a record that has only the name, entity type and date of
    ''' birth. It then saves the checked arrest, injury, restraint, trespass and force details and
    ''' deletes the earlier record. The order matters: the new record and its details are written
    ''' before the old one is removed. If anything throws before the delete, the earlier record is
    ''' kept.
    ''' </summary>
    Private Sub InsertEntityWithOnlyName()
        Dim bLogData As Boolean = True


        If Me.ViewState("EntityTypeId") = 100 Then
            bLogData = True

        End If

        ' The earlier id has to be read before the insert below overwrites "entityid" in view
        ' state. "entityid" must already be present, or this line throws.
        Dim currentEntityId As Integer = Convert.ToInt32(Me.ViewState("entityid").ToString)


        If bLogData Then

            Dim myCMD As New SqlCommand

            btn_ActivateDigitalmedia.Visible = False

            myCMD.CommandText = "dbo.[EntityInsert]"
            myCMD.CommandType = System.Data.CommandType.StoredProcedure

            myCMD.Connection = SqlConnection1
            ' The same parameter list as InsertEntity, except that @Email is missing and @Notes
            ' allows 500 characters. Only positions 0, 1 and 3 to 7 and the two named parameters
            ' receive values.
            myCMD.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))          ' 2
            myCMD.Parameters.Add(New SqlParameter("@fk_EntityType", SqlDbType.Int, 4))           ' 3
            myCMD.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))          ' 5
            myCMD.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))            ' 6
            myCMD.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))         ' 7
            myCMD.Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))      ' 8
            myCMD.Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))     ' 9
            myCMD.Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))       ' 0
            myCMD.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))            ' 2
            myCMD.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 200))              ' 3
            myCMD.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))              ' 1
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))               ' 2
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))             ' 3
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))              ' 4
            myCMD.Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))               ' 9
            myCMD.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))            ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))             ' 2
            myCMD.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))                  ' 3
            myCMD.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Decimal))                 ' 4
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))  ' 5
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))   ' 6
            myCMD.Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))            ' 7
            myCMD.Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))               ' 8
            myCMD.Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))         ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))              ' 9
            myCMD.Parameters.Add(New SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@Notes", SqlDbType.VarChar, 500))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@BusinessNumber", SqlDbType.VarChar, 50))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))        ' 1


            ' As in InsertEntity, this label is set before the date-of-birth check. If that check
            ' exits, nothing is inserted or deleted and the page is not reloaded.
            lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(ZENMERELGlobals.GetClientDate, False)

            With myCMD.Parameters
                .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
                .Item("@RecordDate").Value = ZENMERELGlobals.GetClientDate

                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)

                ' Contact type, physical description, agency and flag parameters are deliberately
                ' left unset here. Only the name and date of birth carry over into the new record.
                .Item(3).Value = Me.ViewState("EntityTypeId")
                ' The names are sent without the Trim that InsertEntity applies.
                .Item(4).Value = Me.tbFirstName.Text
                .Item(5).Value = Me.tbMiddleName.Text
                .Item(6).Value = Me.tbLastName.Text

                If Not dateDOB.xIsEmpty Then
                    If dateDOB.xDate < dateDOB.MinDate Or dateDOB.xDate > Date.Today.Date Then
                        Exit Sub
                    End If

                    .Item(7).Value = dateDOB.xDate.ToString("M/d/yyyy")
                End If


            End With

            Try
                SqlConnection1.Open()
                ' The new id goes into view state before the detail saves run. Any of them that
                ' read "entityid" therefore see the new record, not the one being replaced.
                Dim newEntityId As Integer = CInt(myCMD.ExecuteScalar())
                Me.ViewState.Add("entityid", newEntityId)

                ' Each checkbox decides whether its detail is saved for the new record. All of
                ' these saves share the one open connection, which is closed once they are done.
                If cbIncludeArrest.Checked Then
                    SaveArrestInfo(SqlConnection1)
                End If

                If cbIncludeInjury.Checked Then
                    SaveInjuryInfo(SqlConnection1)
                End If

                If cbIncludeRestrain.Checked Then
                    SaveRestrainInfo(SqlConnection1)
                End If

                If cbIncludeTrespass.Checked Then
                    SaveTrespassInfo(SqlConnection1)
                End If

                If cbIncludeForce.Checked Then
                    SaveUsedForcedDetail(SqlConnection1)
                End If

                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then
                    SqlConnection1.Close()
                End If
            End Try

            ' The command object is created either way, but its parameters are added and it runs
            ' only for a nonzero earlier id.
            Dim entityDeleteCmd As New SqlCommand

            ' An earlier id of 0 means there is no prior record to remove.
            If currentEntityId <> 0 Then


                entityDeleteCmd.CommandText = "dbo.[EntityDelete]"
                entityDeleteCmd.CommandType = System.Data.CommandType.StoredProcedure

                entityDeleteCmd.Connection = SqlConnection1
                ' @fk_User takes the session value, and @pk_Entity takes the id read before the
                ' insert, by positions 0 and 1.
                entityDeleteCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))                 ' 0
                entityDeleteCmd.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))                 ' 1

                ' The earlier record is deleted in its own open/close cycle, after the insert's
                ' connection has been closed.
                entityDeleteCmd.Parameters(0).Value = Session("userguid")
                entityDeleteCmd.Parameters(1).Value = currentEntityId

                Try
                    SqlConnection1.Open()
                    ' If the delete throws, the new record and its details stay stored alongside
                    ' the old one.
                    entityDeleteCmd.ExecuteNonQuery()

                    SqlConnection1.Close()

                Finally
                    If SqlConnection1.State = ConnectionState.Open Then
                        SqlConnection1.Close()
                    End If

                End Try

            End If

        End If

        ' The page is reloaded from the database so the controls show the new record. The
        ' connection is opened only around LoadPhoneData; the other two loads run with it closed.
        LoadEntity()

        SqlConnection1.Open()
        ' BindEntityList, which LoadPhoneData uses, expects SqlConnection1 to be open already.
        ' LoadEntity and LoadAddressData open their own.
        LoadPhoneData()
        SqlConnection1.Close()
        LoadAddressData()

    End Sub


#End Region

#Region "Load and update"
    ''' <summary>
    ''' With entityFrom=C the contact is a child record; its list buttons work only while it is being edited.
    ''' </summary>
    Private Property IsChildInEdit() As Boolean
        Get
            ' Reads False when the key was never set.
            Return ViewState("IsChildInEdit") IsNot Nothing AndAlso CBool(ViewState("IsChildInEdit"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("IsChildInEdit") = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the person, business and agency fields from dbo.[EntityGet]; the entity's type picks the tabs shown.
    ''' </summary>
    Private Sub LoadEntity()
        ' Opens and closes the connection itself, so it must not run while SqlConnection1 is
        ' already open.
        Dim cmd As New SqlCommand("dbo.[EntityGet]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        cmd.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            ' When no row matches, every control keeps its current value.
            If reader.Read() Then
                ' The stored type replaces the one taken from the query string, so TabList and the
                ' later ShowDefaultPanel call in Page_Load follow the record.
                ViewState("EntityTypeId") = CInt(reader("fk_EntityType"))
                ' Person and business types share the fk_ContactType column, so the value is
                ' offered to both drop-downs. InsertEntity and UpdateEntity write it from one or
                ' the other.
                If Not reader("fk_ContactType") Is DBNull.Value Then ddlContactType.SelectedValue = reader("fk_ContactType")
                If Not reader("fk_ContactType") Is DBNull.Value Then ddBusinessType.SelectedValue = reader("fk_ContactType")
                tbFirstName.Text = reader("FirstName").ToString()
                tbMiddleName.Text = reader("MiddleName").ToString()
                tbLastName.Text = reader("LastName").ToString()
                If Not reader("DateOfBirth") Is DBNull.Value Then
                    dateDOB.xDate = CDate(reader("DateOfBirth"))
                    lblPersonAge.Text = reader("Age").ToString()
                End If
                If Not reader("fk_Gender") Is DBNull.Value Then ddlGender.SelectedValue = reader("fk_Gender")
                If Not reader("fk_Race") Is DBNull.Value Then ddlRace.SelectedValue = reader("fk_Race")
                If Not reader("fk_HairColor") Is DBNull.Value Then ddlHaircolor.SelectedValue = reader("fk_HairColor")
                If Not reader("fk_EyeColor") Is DBNull.Value Then ddlEyeColor.SelectedValue = reader("fk_EyeColor")
                tbHeight.Text = reader("Height").ToString()
                tbWeight.Text = reader("Weight").ToString()
                tbDriversLicense.Text = reader("DriversLicenseNumber").ToString()
                tbDriversLicenseState.Text = reader("DriversLicenseState").ToString()
                tbSSNumber.Text = reader("SSNumber").ToString()
                txtEmail.Text = reader("Email").ToString()
                tbDescriptionNotes.Text = reader("Notes").ToString()
                tbForceComments.Text = reader("ForceComments").ToString()
                tbBusinessName.Text = reader("BusinessName").ToString()
                txtBusinessNumber.Text = reader("BusinessNumber").ToString()
                tbAFirstName.Text = reader("AgencyFirstName").ToString()
                tbAMiddleName.Text = reader("AgencyMiddleName").ToString()
                tbALastName.Text = reader("AgencyLastName").ToString()
                tbAgencyTitle.Text = reader("Title").ToString()
                tbABadgeNumber.Text = reader("BadgeNumber").ToString()
                If Not reader("fk_Agency") Is DBNull.Value Then ddtAgency.SelectedValue = CInt(reader("fk_Agency"))
                ' These flags restore the Include boxes. Those boxes in turn decide which details
                ' later saves write and whether TabList offers the Trespass tab.
                cbIncludeInjury.Checked = CBool(reader("IsInjured"))
                cbIncludeArrest.Checked = CBool(reader("IsArrested"))
                cbIncludeForce.Checked = CBool(reader("IsForceUsed"))
                cbIncludeTrespass.Checked = CBool(reader("IsTrespasser"))
                cbIncludeRestrain.Checked = CBool(reader("IsRestrained"))
                ' The stored record date is shown in the same format InsertEntity used for the
                ' client date.
                lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(CDate(reader("RecordDate")), False)
            End If
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the page's fields on the stored entity through dbo.[EntityUpdate]; reloadEntity reads it back,
    ''' reloadRepeaters binds its lists again.
    ''' </summary>
    Private Sub UpdateEntity(ByVal reloadEntity As Boolean, ByVal reloadRepeaters As Boolean)
        ' Parameters are added by name, and several are added only when they have a value. A
        ' parameter left out is simply not sent to the procedure.
        Dim cmd As New SqlCommand("dbo.[EntityUpdate]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        With cmd.Parameters
            .Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
            .Add(New SqlParameter("@pk_entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
            .Add(New SqlParameter("@pk_EntityType", SqlDbType.Int, 4)).Value = ViewState("EntityTypeId")
            ' The same type rule as InsertEntity: contact type for 100, business type for 101, and
            ' no @fk_ContactType for any other type.
            If Me.ViewState("EntityTypeId") = 100 And Not ddlContactType.SelectedValue = -1 Then
                .Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4)).Value = ddlContactType.SelectedValue
            ElseIf Me.ViewState("EntityTypeId") = 101 And Not ddBusinessType.SelectedValue = -1 Then
                .Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4)).Value = ddBusinessType.SelectedValue
            End If
            .Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50)).Value = tbFirstName.Text.Trim
            .Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50)).Value = tbMiddleName.Text.Trim
            .Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50)).Value = tbLastName.Text.Trim
            ' An empty date picker sends no @DateOfBirth at all.
            If Not dateDOB.xIsEmpty Then
                .Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50)).Value = dateDOB.xDate.ToString("M/d/yyyy")
            End If
            .Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50)).Value = tbAFirstName.Text
            .Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50)).Value = tbAMiddleName.Text
            .Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50)).Value = tbALastName.Text
            If Not ddlGender.SelectedValue = -1 Then .Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4)).Value = ddlGender.SelectedValue
            If Not ddlRace.SelectedValue = -1 Then .Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4)).Value = ddlRace.SelectedValue
            If Not ddlHaircolor.SelectedValue = -1 Then .Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4)).Value = ddlHaircolor.SelectedValue
            If Not ddlEyeColor.SelectedValue = -1 Then .Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4)).Value = ddlEyeColor.SelectedValue
            ' Here the whole height text goes to ConvertToInteger, not only its digits as in
            ' InsertEntity. A -1 result leaves @Height out.
            If ZENMERELGlobals.ConvertToInteger(tbHeight.Text) <> -1 Then .Add(New SqlParameter("@Height", SqlDbType.Int, 4)).Value = ZENMERELGlobals.ConvertToInteger(tbHeight.Text)
            If ZENMERELGlobals.ConvertToDecimal(tbWeight.Text) <> -1 Then .Add(New SqlParameter("@Weight", SqlDbType.Int, 4)).Value = ZENMERELGlobals.ConvertToDecimal(tbWeight.Text)
            .Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50)).Value = tbDriversLicense.Text
            .Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50)).Value = tbDriversLicenseState.Text
            .Add(New SqlParameter("@Business", SqlDbType.VarChar, 50)).Value = tbBusinessName.Text
            .Add(New SqlParameter("@Title", SqlDbType.VarChar, 50)).Value = tbAgencyTitle.Text
            .Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50)).Value = tbABadgeNumber.Text
            If Not ddtAgency.SelectedValue = -1 Then .Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4)).Value = ddtAgency.SelectedValue
            .Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1)).Value = cbIncludeInjury.Checked
            .Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1)).Value = cbIncludeArrest.Checked
            .Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1)).Value = cbIncludeForce.Checked
            .Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1)).Value = cbIncludeTrespass.Checked
            .Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1)).Value = cbIncludeRestrain.Checked
            ' Text values are sent as typed, so a cleared box stores an empty string rather than
            ' DBNull.
            .Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40)).Value = tbSSNumber.Text
            .Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500)).Value = tbForceComments.Text
            .Add(New SqlParameter("@Notes", SqlDbType.VarChar, 2000)).Value = tbDescriptionNotes.Text
            .Add(New SqlParameter("@BusinessNumber", SqlDbType.VarChar, 50)).Value = txtBusinessNumber.Text
            .Add(New SqlParameter("@Email", SqlDbType.VarChar, 150)).Value = txtEmail.Text
            .Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50)).Value = ZENMERELGlobals.EncryptionKey
        End With
        Try
            SqlConnection1.Open()
            ' If this throws, the Finally still closes the connection, and the reload steps below
            ' are skipped.
            cmd.ExecuteNonQuery()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        If reloadEntity Then
            LoadEntity()
        End If
        If reloadRepeaters Then
            databindrepeaters()
        End If
    End Sub

    ''' <summary>
    ''' Binds one of the entity's lists from its procedure on the already open SqlConnection1 (databindrepeaters opens it).
    ''' </summary>
    Private Sub BindEntityList(ByVal repeater As Repeater, ByVal procedure As String, ByVal withIsMaster As Boolean)
        ' The procedure name is wrapped as dbo.[name]. Every caller in this class passes a fixed
        ' literal name.
        Dim cmd As New SqlCommand("dbo.[" & procedure & "]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        If withIsMaster Then
            ' @isMaster = False is added only for lists whose procedure takes it. The phone and
            ' officer-force lists are bound without it.
            cmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1)).Value = False
        End If
        Dim reader As SqlDataReader = cmd.ExecuteReader()
        Try
            ' A data reader can be read only once, forward only. DataBind reads it to the end
            ' before the Finally closes it.
            repeater.DataSource = reader
            repeater.DataBind()
        Finally
            reader.Close()
        End Try
    End Sub

    Private Sub LoadAliasData()
        BindEntityList(AliasRepeater, "EntityOtherNamesList", True)
        ' Boolean.ToString gives "True" or "False", the exact text SetLabels compares against. For
        ' example, two aliases store "True".
        ViewState("isalias") = (AliasRepeater.Items.Count > 0).ToString()
    End Sub

    Private Sub LoadAssociatesData()
        BindEntityList(AssociateRepeater, "EntityKnownAssociateList", True)
        ViewState("isassociate") = (AssociateRepeater.Items.Count > 0).ToString()
    End Sub

    Private Sub LoadFeaturesData()
        BindEntityList(FeatureRepeater, "EntityDistinguishingFeaturesList", True)
        ViewState("isfeatures") = (FeatureRepeater.Items.Count > 0).ToString()
    End Sub

    Private Sub LoadOtherIDSData()
        BindEntityList(OtherIDSRepeater, "EntityOtherIDList", True)
        ViewState("isotherid") = (OtherIDSRepeater.Items.Count > 0).ToString()
    End Sub

    Private Sub LoadCautionData()
        BindEntityList(CautionRepeater, "EntityCautionList", True)
        ViewState("iscaution") = (CautionRepeater.Items.Count > 0).ToString()
    End Sub

    Private Sub LoadPhoneData()
        ' Phones have no heading flag, so nothing is written to view state here.
        BindEntityList(PhoneRepeater, "EntityPhoneList", False)
    End Sub

    ''' <summary>
    ''' The person's addresses (dbo.[GetEntityAddress]) on their own connection.
    ''' </summary>
    Private Sub LoadAddressData()
        ' Unlike the list loaders, this opens its own connection, so it must run after
        ' databindrepeaters has closed it.
        Dim cmd As New SqlCommand("dbo.[GetEntityAddress]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            rptAddressList.DataSource = reader
            rptAddressList.DataBind()
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by the address key alone. The caller rebinds the address list afterwards.
    ''' </summary>
    Private Sub DeleteContactAddress(ByVal addressId As Integer)
        Dim cmd As New SqlCommand("dbo.[EntityAddressDelete]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@pk_EntityAddress", SqlDbType.Int, 4)).Value = addressId
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds the typed phone (person or business) through dbo.[EntityPhoneInsert]; an empty number adds nothing.
    ''' SaveLastSelectedTabs calls these with no EventArgs.
    ''' </summary>
    Private Sub AddPhone(ByVal number As JalteNor.ZENMERELTextBox, ByVal extension As JalteNor.ZENMERELTextBox, ByVal phoneType As JalteNor.ZENMERELDropDown)
        ' Both Add buttons and the tab save go through this method. The text is trimmed only for
        ' this emptiness test and is sent untrimmed.
        If number.Text.Trim = "" Then
            Exit Sub
        End If
        ' A new contact is inserted first, so the phone has an entity to belong to.
        If Me.ViewState("entityid") = 0 Then
            InsertEntity()
        End If
        Dim cmd As New SqlCommand("dbo.[EntityPhoneInsert]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        ' The -1 choice becomes DBNull. CObj gives both branches of If the type Object.
        cmd.Parameters.Add(New SqlParameter("@fk_PhoneType", SqlDbType.Int, 4)).Value = If(phoneType.SelectedValue = -1, DBNull.Value, CObj(phoneType.SelectedValue))
        cmd.Parameters.Add(New SqlParameter("@PhoneNumber", SqlDbType.VarChar, 20)).Value = number.Text
        cmd.Parameters.Add(New SqlParameter("@Extension", SqlDbType.VarChar, 10)).Value = extension.Text
        Try
            SqlConnection1.Open()
            ' The procedure's scalar result, the new phone key, is read as text. If the procedure
            ' returns no row, ExecuteScalar gives Nothing and ToString throws.
            Dim phoneId As String = cmd.ExecuteScalar().ToString()
            If MPR.HasOfflineSupport Then
                AddPersonPhone(phoneId)
            End If
            ' LoadPhoneData runs inside this Try while the connection is still open, as
            ' BindEntityList requires.
            LoadPhoneData()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        ' The boxes are cleared only after a successful insert; an exception leaves the typed
        ' number in place.
        number.Text = String.Empty
        extension.Text = String.Empty
    End Sub

    Private Sub btnAddPhone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddPhone.Click
        AddPhone(tbPhoneNumber, tbPhoneExt, ddlPhoneType)
    End Sub

    Private Sub btnBPhoneAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBPhoneAdd.Click
        AddPhone(tbBphoneNumber, tbBPhoneExt, ddBPhoneType)
    End Sub

    ''' <summary>
    ''' The master page's side Save saves the tab being shown.
    ''' </summary>
    Private Sub MPR_SideButtonSaveClick() Handles MPR.SideButtonSaveClick
        ' CStr turns a missing tab name into an empty string. That matches no case in
        ' SaveLastSelectedTabs, so only the summary display is set.
        SaveLastSelectedTabs(CStr(Me.ViewState("tabSelected")))
    End Sub
#End Region

#Region "Offline snapshot"
    ''' <summary>
    ''' Appends an Address element under the given Addresses node, its Id the database id, from the person's (or the
    ''' business's) address fields; marked as already stored.
    ''' </summary>
    Private Sub AppendAddressXml(ByVal addressesPath As String, ByVal Id As String, ByVal streetNumber As JalteNor.ZENMERELTextBox,
                                 ByVal streetName As JalteNor.ZENMERELTextBox, ByVal streetType As JalteNor.ZENMERELDropDown,
                                 ByVal direction As JalteNor.ZENMERELDropDown, ByVal apartment As JalteNor.ZENMERELTextBox,
                                 ByVal city As JalteNor.ZENMERELTextBox, ByVal state As JalteNor.ZENMERELTextBox, ByVal zip As JalteNor.ZENMERELTextBox,
                                 ByVal caution As JalteNor.ZENMERELTextBox, ByVal addressType As JalteNor.ZENMERELDropDown)
        ' hdnXML holds the contact's snapshot as XML text. Every change loads it, edits it and
        ' writes it back, so an empty or malformed value makes LoadXml throw.
        Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver set, external DTDs or entities named in the posted text are not
        ' fetched.
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = doc.DocumentElement
        ' If the Addresses node is missing, addresses is Nothing, and the AppendChild call below
        ' then throws.
        Dim addresses As System.Xml.XmlElement = CType(root.SelectSingleNode(addressesPath), System.Xml.XmlElement)
        Dim address As System.Xml.XmlElement = doc.CreateElement("Address")
        address.SetAttribute("Id", Id)
        ' The two flags mark the entry as already written to the database and not deleted.
        address.SetAttribute("IsUpdatedDB", "True")
        address.SetAttribute("IsDeleted", "False")
        ' The children are created in this fixed order, from StreetNumber to AddressType. The
        ' list-backed children hold the text shown in their drop-down.
        For Each part As KeyValuePair(Of String, String) In New KeyValuePair(Of String, String)() {
                New KeyValuePair(Of String, String)("StreetNumber", streetNumber.Text), New KeyValuePair(Of String, String)("StreetName", streetName.Text),
                New KeyValuePair(Of String, String)("StreetType", streetType.SelectedText), New KeyValuePair(Of String, String)("Direction", direction.SelectedText),
                New KeyValuePair(Of String, String)("Apartment", apartment.Text), New KeyValuePair(Of String, String)("City", city.Text),
                New KeyValuePair(Of String, String)("State", state.Text), New KeyValuePair(Of String, String)("Zip", zip.Text),
                New KeyValuePair(Of String, String)("Caution", caution.Text), New KeyValuePair(Of String, String)("AddressType", addressType.SelectedText)}
            Dim element As System.Xml.XmlElement = doc.CreateElement(part.Key)
            element.InnerText = part.Value
            address.AppendChild(element)
        Next
        ' The three list-backed children also carry the selected id. For example, a street type
        ' shown as "Avenue" with value 3 becomes <StreetType Id="3">Avenue</StreetType>.
        CType(address.SelectSingleNode("StreetType"), System.Xml.XmlElement).SetAttribute("Id", streetType.SelectedValue.ToString())
        CType(address.SelectSingleNode("Direction"), System.Xml.XmlElement).SetAttribute("Id", direction.SelectedValue.ToString())
        CType(address.SelectSingleNode("AddressType"), System.Xml.XmlElement).SetAttribute("Id", addressType.SelectedValue.ToString())
        addresses.AppendChild(address)
        ' Only the root element is serialized back, so any XML declaration in the loaded text is
        ' dropped.
        hdnXML.Value = root.OuterXml
    End Sub

    Private Sub AddAddressXml(ByVal Id As String)
        ' Person addresses go under Person/ContactInformation/Addresses and business addresses
        ' under Business/Addresses, with the same element layout in both.
        AppendAddressXml("/Contact/Entity/Person/ContactInformation/Addresses", Id, tbStreetNumber, tbStreetName, ddlStreetType, ddlStreetDirection,
                         tbAptSte, tbCity, tbState, tbZip, tbAddressCaution, ddlAddressType)
    End Sub

    Private Sub AddBusinessAddressXml(ByVal Id As String)
        AppendAddressXml("/Contact/Entity/Business/Addresses", Id, tbBStreetNumber, tbBStreetName, ddlBStreetType, ddlBStreetDirection,
                         tbBAptSte, tbBCity, tbBState, tbBZip, tbBAddressCaution, ddlBAddressType)
    End Sub

    ''' <summary>
    ''' Copies the business's name and type into the snapshot.
    ''' </summary>
    Private Sub SaveXMLBusinessInfo()
        Dim xd As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        xd.XmlResolver = Nothing
        xd.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xd.DocumentElement
        ' SelectSingleNode returns Nothing for a missing path, and setting InnerText on it then
        ' throws NullReferenceException.
        root.SelectSingleNode("/Contact/Entity/Business/Name").InnerText = tbBusinessName.Text
        root.SelectSingleNode("/Contact/Entity/Business/Type").InnerText = ddBusinessType.SelectedText
        CType(root.SelectSingleNode("/Contact/Entity/Business/Type"), System.Xml.XmlElement).SetAttribute("Id", ddBusinessType.SelectedValue.ToString())
        hdnXML.Value = root.OuterXml
    End Sub

    ''' <summary>
    ''' Copies the agency representative's name, title, badge number and agency into the snapshot.
    ''' </summary>
    Private Sub SaveXMLAgencyRepresentative()
        Dim xd As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        xd.XmlResolver = Nothing
        xd.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xd.DocumentElement
        root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Name/First").InnerText = tbAFirstName.Text
        root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Name/Middle").InnerText = tbAMiddleName.Text
        root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Name/Last").InnerText = tbALastName.Text
        root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Title").InnerText = tbAgencyTitle.Text
        root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/BadgeNumber").InnerText = tbABadgeNumber.Text
        ' The Agency element receives only the Id attribute; its text is left as it was.
        CType(root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Agency"), System.Xml.XmlElement).SetAttribute("Id", ddtAgency.SelectedValue.ToString())
        hdnXML.Value = root.OuterXml
    End Sub
#End Region

#Region "Arrest, injury, restraint and trespass"
    ''' <summary>
    ''' A procedure of the contact's details with @fk_User and @fk_Entity, run on the caller's open connection.
    ''' </summary>
    Private Function EntityDetailCommand(ByVal procedure As String, ByVal conn As SqlConnection) As SqlCommand
        ' It does not open conn. Its callers open the connection before and close it after.
        Dim cmd As New SqlCommand("dbo.[" & procedure & "]", conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        Return cmd
    End Function

    ''' <summary>
    ''' The date, or DBNull when the picker is empty.
    ''' </summary>
    Private Function DateValue(ByVal picker As JalteNor.ZENMERELDatePicker) As Object
        If picker.xIsEmpty Then
            Return DBNull.Value
        End If
        Return picker.xDate
    End Function

    ''' <summary>
    ''' A drop-down's id, or DBNull for its empty choice (-1).
    ''' </summary>
    Private Function DropDownValue(ByVal ddl As ZENMERELDropDown) As Object
        ' Unlike GetBooleanValue, 0 stays 0 here, because the value is a lookup key, not a yes/no
        ' answer.
        If ddl.SelectedValue = -1 Then
            Return DBNull.Value
        End If
        Return ddl.SelectedValue
    End Function

    ''' <summary>
    ''' dbo.[EntityArrestUpdate]: whether and when the contact was arrested, resisted, was handcuffed, and why.
    ''' </summary>
    Private Sub SaveArrestInfo(ByVal conn As SqlConnection)
        Dim cmd As SqlCommand = EntityDetailCommand("EntityArrestUpdate", conn)
        ' AddWithValue takes each parameter's SQL type from the .NET value passed: a String, a
        ' Boolean, a Date or DBNull.
        cmd.Parameters.AddWithValue("@ArrestReason", tbArrestReason.Text)
        cmd.Parameters.AddWithValue("@ArrestResisted", GetBooleanValue(ddArrestResist))
        cmd.Parameters.AddWithValue("@ArrestHandcuffsUsed", GetBooleanValue(ddArrestHandcuffs))
        ' With no date, DBNull is sent even if a time is typed. A date D with an empty time sends
        ' D as picked. D with 14:30 sends midnight of D plus 14:30.
        If dateArrest.xIsEmpty Then
            cmd.Parameters.AddWithValue("@ArrestTime", DBNull.Value)
        ElseIf timeArrest.xIsEmpty Then
            cmd.Parameters.AddWithValue("@ArrestTime", dateArrest.xDate)
        Else
            cmd.Parameters.AddWithValue("@ArrestTime", dateArrest.xDate.Date.Add(timeArrest.xDateTime.TimeOfDay))
        End If
        cmd.Parameters.AddWithValue("@Arrested", GetBooleanValue(ddIsArrested))
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' dbo.[EntityInjuryUpdate]: the injury tab's fields.
    ''' </summary>
    Private Sub SaveInjuryInfo(ByVal conn As SqlConnection)
        Dim cmd As SqlCommand = EntityDetailCommand("EntityInjuryUpdate", conn)
        ' These parameters match the injury columns that LoadArrestAndTrespass reads back by
        ' position, so a new field has to be added in both places.
        With cmd.Parameters
            .AddWithValue("@IsWearingGlasses", GetBooleanValue(ddlInjuryWearingGlasses))
            .AddWithValue("@IsCarryingPackages", GetBooleanValue(ddlInjuryCarryingPackages))
            ' A -1 from ConvertToInteger is sent as DBNull; for example, "3" sends 3.
            .AddWithValue("@NumberOfPackages", If(ZENMERELGlobals.ConvertToInteger(tbInjuryNumPackages.Text) = -1, DBNull.Value, CObj(ZENMERELGlobals.ConvertToInteger(tbInjuryNumPackages.Text))))
            .AddWithValue("@ShoeType", tbInjuryShoeType.Text)
            .AddWithValue("@HeelType", tbInjuryHeelType.Text)
            .AddWithValue("@fk_InjuryType", DropDownValue(ddlInjuryType))
            .AddWithValue("@WasFamilyFriendNotified", GetBooleanValue(ddlInjuryFamilyFriendNotified))
            ' The four check boxes always send True or False, never DBNull.
            .AddWithValue("@HasSlurredSpeech", cbInjurySlurred.Checked)
            .AddWithValue("@HasStaggeredGait", cbInjuryGait.Checked)
            .AddWithValue("@HasOdorOfAlcohol", cbInjuryOdor.Checked)
            .AddWithValue("@HasBloodshotEyes", cbInjuryBloodshot.Checked)
            .AddWithValue("@fk_PhysicalDevice", DropDownValue(ddlInjuryPhysicalDevice))
            .AddWithValue("@WasMedicalOffered", GetBooleanValue(ddlInjuryMedicalOffered))
            .AddWithValue("@WasPhysicianReferred", GetBooleanValue(ddlInjuryPhysicianReferred))
            .AddWithValue("@NoReferralReason", tbInjuryNoRefReason.Text)
            .AddWithValue("@IsWearingContacts", GetBooleanValue(ddlInjuryWearingContacts))
            .AddWithValue("@HeelHeight", tbInjuryHeelHeight.Text)
            .AddWithValue("@WasTakenToHospital", GetBooleanValue(ddlInjuryTakenToHospital))
            .AddWithValue("@fk_Hospital", DropDownValue(ddlInjuryHospital))
            ' The transport time is on its date box's date (Ambu Arrived); entered alone, on today's, as ReportSync stores it.
            .AddWithValue("@TransportTime", If(timeInjuryTransport.xIsEmpty, DBNull.Value, CObj(If(dateArrived.xIsEmpty, Date.Today.Add(timeInjuryTransport.xDateTime.TimeOfDay), timeInjuryTransport.xDateTime))))
            .AddWithValue("@fk_TransportingAgency", DropDownValue(ddlInjuryTransportingAgency))
            .AddWithValue("@TransportingUnitNumber", tbInjuryUnitNumber.Text)
            .AddWithValue("@SpouseOrCompanionName", tbInjurySpouseName.Text)
            .AddWithValue("@InjuryDescription", tbInjuryDescription.Text)
            .AddWithValue("@WasMedicalRefused", GetBooleanValue(ddlInjuryMedicalRefused))
            .AddWithValue("@fk_InjuryStatus", DropDownValue(ddlInjuryStatus))
        End With
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' dbo.[EntityRestrainUpdate]: the restraining order the contact is under.
    ''' </summary>
    Private Sub SaveRestrainInfo(ByVal conn As SqlConnection)
        Dim cmd As SqlCommand = EntityDetailCommand("EntityRestrainUpdate", conn)
        ' An empty expiry picker reaches the database as DBNull through DateValue.
        cmd.Parameters.AddWithValue("@HasRestrainingOrder", GetBooleanValue(ddHasRestrain))
        cmd.Parameters.AddWithValue("@IssuingCourt", tbIssueCrt.Text)
        cmd.Parameters.AddWithValue("@OrderNumber", tbRestrainNum.Text)
        cmd.Parameters.AddWithValue("@ExpirationDate", DateValue(dtRestrainExp))
        cmd.Parameters.AddWithValue("@Conditions", tbResCond.Text)
        cmd.Parameters.AddWithValue("@fk_Victim", DropDownValue(ddResVictim))
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' dbo.[EntityTrespassUpdate]: when the trespass expires, where the contact is barred from, the police reference,
    ''' officer, reason and conditions.
    ''' </summary>
    Private Sub SaveTrespassInfo(ByVal conn As SqlConnection)
        Dim cmd As SqlCommand = EntityDetailCommand("EntityTrespassUpdate", conn)
        cmd.Parameters.AddWithValue("@ExpirationDate", DateValue(dtTresExp))
        cmd.Parameters.AddWithValue("@BarredFrom", tbBarredFrom.Text)
        cmd.Parameters.AddWithValue("@PoliceRefNum", tbPoliceRefNum.Text)
        cmd.Parameters.AddWithValue("@PoliceOfficer", tbPoliceOfficer.Text)
        ' The reason tree uses -1 for no choice, and that choice is sent as DBNull.
        cmd.Parameters.AddWithValue("@Reason", If(ddtReason.SelectedValue = -1, DBNull.Value, CObj(ddtReason.SelectedValue)))
        cmd.Parameters.AddWithValue("@Conditions", tbTresCond.Text)
        ' The trespass row also carries the report id, rebuilt as a Guid from view state.
        cmd.Parameters.AddWithValue("@fk_Report", New Guid(Me.ViewState("reportid").ToString))
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Shows the stored arrest, trespass, restraining order and injury details again (dbo.[EntityArrestTrespassGet]: the
    ''' arrest, then the trespass, then the restraining order, which ticks Include Restrain, then the injury, which ticks
    ''' Include Injury).
    ''' </summary>
    Private Sub LoadArrestAndTrespass()
        ' Opens its own connection and reads four result sets in a fixed order. When a set is
        ' missing, NextResult returns False and the reads after it are skipped.
        Dim cmd As New SqlCommand("dbo.[EntityArrestTrespassGet]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.Read() Then
                ' Bits map back to the yes/no drop-downs as 1 for True and 0 for False. These are
                ' the values GetBooleanValue turns into bits on save.
                ddIsArrested.SelectedValue = If(CBool(reader("IsArrested")), 1, 0)
                tbArrestReason.Text = reader("ArrestReason").ToString()
                If Not reader("ArrestResisted") Is DBNull.Value Then ddArrestResist.SelectedValue = If(CBool(reader("ArrestResisted")), 1, 0)
                If Not reader("ArrestHandcuffsUsed") Is DBNull.Value Then ddArrestHandcuffs.SelectedValue = If(CBool(reader("ArrestHandcuffsUsed")), 1, 0)
                If Not reader("ArrestTime") Is DBNull.Value Then
                    dateArrest.xDate = CDate(reader("ArrestTime"))
                    ' A stored time of exactly midnight counts as "no time entered", which matches
                    ' SaveArrestInfo's date-only case. For example, a stored D at 00:00 fills only
                    ' the date.
                    If CDate(reader("ArrestTime")).TimeOfDay > TimeSpan.Zero Then timeArrest.xDateTime = CDate(reader("ArrestTime"))
                End If
            End If
            ' The trespass set does not tick Include Trespass; that box comes from the
            ' IsTrespasser flag read by LoadEntity.
            If reader.NextResult() AndAlso reader.Read() Then
                If Not reader("ExpirationDate") Is DBNull.Value Then dtTresExp.xDate = CDate(reader("ExpirationDate"))
                tbBarredFrom.Text = reader("BarredFrom").ToString()
                tbPoliceRefNum.Text = reader("PoliceRefNum").ToString()
                tbPoliceOfficer.Text = reader("PoliceOfficer").ToString()
                If Not reader("Reason") Is DBNull.Value Then ddtReason.SelectedValue = CInt(reader("Reason"))
                tbTresCond.Text = reader("Conditions").ToString()
            End If
            If reader.NextResult() AndAlso reader.Read() Then
                cbIncludeRestrain.Checked = True
                If Not reader("HasRestrainingOrder") Is DBNull.Value Then ddHasRestrain.SelectedValue = If(CBool(reader("HasRestrainingOrder")), 1, 0)
                tbIssueCrt.Text = reader("IssuingCourt").ToString()
                tbRestrainNum.Text = reader("OrderNumber").ToString()
                If Not reader("ExpirationDate") Is DBNull.Value Then dtRestrainExp.xDate = CDate(reader("ExpirationDate"))
                tbResCond.Text = reader("Conditions").ToString()
                If Not reader("fk_Victim") Is DBNull.Value Then ddResVictim.SelectedValue = CInt(reader("fk_Victim"))
            End If
            If reader.NextResult() AndAlso reader.Read() Then
                ' EntityInjury's columns after fk_Entity, in the order SaveInjuryInfo stores them.
                cbIncludeInjury.Checked = True
                ' The control at index i reads column i + 1, 26 controls for columns 1 to 26, so
                ' this order must follow the procedure's columns.
                Dim injury() As Control = {ddlInjuryWearingGlasses, ddlInjuryCarryingPackages, tbInjuryNumPackages, tbInjuryShoeType, tbInjuryHeelType,
                    ddlInjuryType, ddlInjuryFamilyFriendNotified, cbInjurySlurred, cbInjuryGait, cbInjuryOdor, cbInjuryBloodshot, ddlInjuryPhysicalDevice,
                    ddlInjuryMedicalOffered, ddlInjuryPhysicianReferred, tbInjuryNoRefReason, ddlInjuryWearingContacts, tbInjuryHeelHeight,
                    ddlInjuryTakenToHospital, ddlInjuryHospital, timeInjuryTransport, ddlInjuryTransportingAgency, tbInjuryUnitNumber, tbInjurySpouseName,
                    tbInjuryDescription, ddlInjuryMedicalRefused, ddlInjuryStatus}
                For i As Integer = 0 To injury.Length - 1
                    ' A DBNull column leaves its control unchanged.
                    If reader(i + 1) Is DBNull.Value Then Continue For
                    If TypeOf injury(i) Is ZENMERELNewTimePicker Then
                        ' The time picker takes the full stored date and time.
                        timeInjuryTransport.xDateTime = CDate(reader(i + 1))
                    ElseIf TypeOf reader(i + 1) Is Boolean AndAlso TypeOf injury(i) Is ZENMERELDropDown Then
                        CType(injury(i), ZENMERELDropDown).SelectedValue = If(CBool(reader(i + 1)), 1, 0)
                    Else
                        ' Lookup ids and text go through SetFieldText, which parses a drop-down's
                        ' id back with CInt.
                        SetFieldText(injury(i), reader(i + 1).ToString())
                    End If
                Next
            End If
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets one element of the snapshot (its text and, for a list, its Id attribute).
    ''' </summary>
    Private Sub SetXmlValue(ByVal root As System.Xml.XmlElement, ByVal path As String, ByVal text As String, Optional ByVal id As Object = Nothing)
        Dim node As System.Xml.XmlElement = CType(root.SelectSingleNode(path), System.Xml.XmlElement)
        ' Setting InnerText replaces all of the node's children. A missing path leaves node as
        ' Nothing, and this line then throws.
        node.InnerText = text
        ' For example, SetXmlValue(root, path, "Yes", 1) gives the element the text Yes and the
        ' attribute Id="1". Without an id, any existing Id attribute is left as it was.
        If id IsNot Nothing Then
            node.SetAttribute("Id", id.ToString())
        End If
    End Sub

    Private Sub SaveXMLArrestedInfo()
        Dim xd As New System.Xml.XmlDocument()
        xd.XmlResolver = Nothing
        xd.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xd.DocumentElement
        ' Both flags are set on the Arrested node as "True" or "False", including the force flag.
        CType(root.SelectSingleNode("/Contact/Arrested"), System.Xml.XmlElement).SetAttribute("HasArrestedInfo", cbIncludeArrest.Checked.ToString())
        CType(root.SelectSingleNode("/Contact/Arrested"), System.Xml.XmlElement).SetAttribute("HasForcedInfo", cbIncludeForce.Checked.ToString())
        SetXmlValue(root, "/Contact/Arrested/ArrestInfo/WasSubjectArrested", ddIsArrested.SelectedText, ddIsArrested.SelectedValue)
        ' Dates and times go in as the pickers' display text, not as parsed values.
        SetXmlValue(root, "/Contact/Arrested/ArrestInfo/DateOfArrest/Date", dateArrest.Text)
        SetXmlValue(root, "/Contact/Arrested/ArrestInfo/DateOfArrest/Time", timeArrest.Text)
        SetXmlValue(root, "/Contact/Arrested/ArrestInfo/SubjectResist", ddArrestResist.SelectedText, ddArrestResist.SelectedValue)
        SetXmlValue(root, "/Contact/Arrested/ArrestInfo/HandcuffsUsed", ddArrestHandcuffs.SelectedText, ddArrestHandcuffs.SelectedValue)
        SetXmlValue(root, "/Contact/Arrested/ArrestInfo/ReasonForArrest", tbArrestReason.Text)
        SetXmlValue(root, "/Contact/Arrested/ForceComment", tbForceComments.Text)
        hdnXML.Value = root.OuterXml
    End Sub

    Private Sub SaveXMLInjuryInfo()
        Dim xd As New System.Xml.XmlDocument()
        xd.XmlResolver = Nothing
        xd.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xd.DocumentElement
        ' p is the prefix shared by every injury element path.
        Dim p As String = "/Contact/InjuryInfo/"
        CType(root.SelectSingleNode("/Contact/InjuryInfo"), System.Xml.XmlElement).SetAttribute("HasInjuryInfo", cbIncludeInjury.Checked.ToString())
        SetXmlValue(root, p & "InjuryType", ddlInjuryType.SelectedText, ddlInjuryType.SelectedValue)
        SetXmlValue(root, p & "InjuryStatus", ddlInjuryStatus.SelectedText, ddlInjuryStatus.SelectedValue)
        SetXmlValue(root, p & "Description", tbInjuryDescription.Text)
        SetXmlValue(root, p & "WearingGlasses", ddlInjuryWearingGlasses.SelectedText, ddlInjuryWearingGlasses.SelectedValue)
        SetXmlValue(root, p & "WearingContacts", ddlInjuryWearingContacts.SelectedText, ddlInjuryWearingContacts.SelectedValue)
        SetXmlValue(root, p & "CarryingPackages", ddlInjuryCarryingPackages.SelectedText, ddlInjuryCarryingPackages.SelectedValue)
        SetXmlValue(root, p & "NoOfPackages", tbInjuryNumPackages.Text)
        SetXmlValue(root, p & "ShoeType", tbInjuryShoeType.Text)
        SetXmlValue(root, p & "HeelType", tbInjuryHeelType.Text)
        SetXmlValue(root, p & "HeelHeight", tbInjuryHeelHeight.Text)
        SetXmlValue(root, p & "NameOfSpouseOrCompanion", tbInjurySpouseName.Text)
        SetXmlValue(root, p & "PhysicalDevice", ddlInjuryPhysicalDevice.SelectedText, ddlInjuryPhysicalDevice.SelectedValue)
        SetXmlValue(root, p & "WasFamilyFriendNotified", ddlInjuryFamilyFriendNotified.SelectedText, ddlInjuryFamilyFriendNotified.SelectedValue)
        SetXmlValue(root, p & "WasTreatmentOffered", ddlInjuryMedicalOffered.SelectedText, ddlInjuryMedicalOffered.SelectedValue)
        SetXmlValue(root, p & "Refused", ddlInjuryMedicalRefused.SelectedText, ddlInjuryMedicalRefused.SelectedValue)
        SetXmlValue(root, p & "PhysicianReferred", ddlInjuryPhysicianReferred.SelectedText, ddlInjuryPhysicianReferred.SelectedValue)
        SetXmlValue(root, p & "ReferredReason", tbInjuryNoRefReason.Text)
        SetXmlValue(root, p & "TakenToHospital", ddlInjuryTakenToHospital.SelectedText, ddlInjuryTakenToHospital.SelectedValue)
        SetXmlValue(root, p & "WhatHospital", ddlInjuryHospital.SelectedText, ddlInjuryHospital.SelectedValue)
        SetXmlValue(root, p & "TransportingAgency", ddlInjuryTransportingAgency.SelectedText, ddlInjuryTransportingAgency.SelectedValue)
        SetXmlValue(root, p & "UnitNo", tbInjuryUnitNumber.Text)
        SetXmlValue(root, p & "TimeOfTransport", timeInjuryTransport.Text)
        ' The check boxes are written as "True" or "False" text.
        SetXmlValue(root, p & "CheckThoseThatApply/SlurredSpeech", cbInjurySlurred.Checked.ToString())
        SetXmlValue(root, p & "CheckThoseThatApply/OdorOfAlcohol", cbInjuryOdor.Checked.ToString())
        SetXmlValue(root, p & "CheckThoseThatApply/StaggeredGait", cbInjuryGait.Checked.ToString())
        SetXmlValue(root, p & "CheckThoseThatApply/BloodShotEyes", cbInjuryBloodshot.Checked.ToString())
        hdnXML.Value = root.OuterXml
    End Sub

    Private Sub SaveXMLTresspassOrRestraining()
        Dim xd As New System.Xml.XmlDocument()
        xd.XmlResolver = Nothing
        xd.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xd.DocumentElement
        CType(root.SelectSingleNode("/Contact/TressPasserInfo"), System.Xml.XmlElement).SetAttribute("HasTressPasserInfo", cbIncludeTrespass.Checked.ToString())
        SetXmlValue(root, "/Contact/TressPasserInfo/ExpireDate", dtTresExp.Text)
        ' The quick-date choice is stored as its day-count value.
        SetXmlValue(root, "/Contact/TressPasserInfo/Quickdate", ddtrespassQuickDate.SelectedValue)
        SetXmlValue(root, "/Contact/TressPasserInfo/BarredFrom", tbBarredFrom.Text)
        SetXmlValue(root, "/Contact/TressPasserInfo/PoliceReferencedNo", tbPoliceRefNum.Text)
        SetXmlValue(root, "/Contact/TressPasserInfo/PrimaryPoliceOfficer", tbPoliceOfficer.Text)
        ' The reason uses the tree's Text, where the drop-downs elsewhere use SelectedText.
        SetXmlValue(root, "/Contact/TressPasserInfo/ReasonForBarring", ddtReason.Text, ddtReason.SelectedValue)
        SetXmlValue(root, "/Contact/TressPasserInfo/AdditionalComments", tbTresCond.Text)
        ' The restraining data is written in the same snapshot update as the trespass data, just
        ' as the Trespass tab saves both.
        CType(root.SelectSingleNode("/Contact/RestrainingInfo"), System.Xml.XmlElement).SetAttribute("HasRestrainingInfo", cbIncludeRestrain.Checked.ToString())
        SetXmlValue(root, "/Contact/RestrainingInfo/RestrainingOrderIssued", ddHasRestrain.SelectedText, ddHasRestrain.SelectedValue)
        SetXmlValue(root, "/Contact/RestrainingInfo/IssuingCourt", tbIssueCrt.Text)
        SetXmlValue(root, "/Contact/RestrainingInfo/RestrainingOrderNo", tbRestrainNum.Text)
        SetXmlValue(root, "/Contact/RestrainingInfo/DateRestrainingExpire", dtRestrainExp.Text)
        SetXmlValue(root, "/Contact/RestrainingInfo/ConditionsOfRestainingOrder", tbResCond.Text)
        SetXmlValue(root, "/Contact/RestrainingInfo/Victim", ddResVictim.SelectedText, ddResVictim.SelectedValue)
        hdnXML.Value = root.OuterXml
    End Sub
#End Region

#Region "Page"
    ''' <summary>
    ''' The query names the report (reportid), the contact (Id, 0 for a new one) and its kind (Type: 100 person,
    ''' 101 business, 102 agency representative, 103 trespasser), as the report menu links the contact screen.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Master is cast to MasterPageReport on assignment. Assigning the WithEvents field is what
        ' attaches the ReportSave and SideButtonSaveClick handlers.
        MPR = Master
        MPR.PageUrl = "/Reporting/EntitySingle.aspx"
        ' A new connection object is created on every request. The handlers that run later in the
        ' request all use this one object.
        SqlConnection1 = New SqlConnection(CType(Application("SQLConnectionString"), String))
        attViolation.MPR = MPR
        attViolation.TreeURL = "OpenDialog('../Controls/AutoTypeTextBoxViolation.aspx',750,400,'Statute - Violations','" & attViolation.ClientID & "_OnClientClose'); return false;"
        ' Handlers added with AddHandler do not survive a postback, so this runs on every request.
        ' Load runs before control events are raised, so the handler is in place in time.
        AddHandler btnAddBusinessAddress.Click, AddressOf btnAddBusinessAddress_Click

        If Not IsPostBack Then
            ' New Guid throws if reportid is missing or malformed, so the first request must carry
            ' it.
            ViewState.Add("reportid", New Guid(Request.Params("reportid")))
            ' A missing Id means a new contact, stored as 0 until InsertEntity runs. For example,
            ' Id=42 stores 42.
            ViewState.Add("entityid", If(String.IsNullOrEmpty(Request.Params("Id")), 0, Integer.Parse(Request.Params("Id"))))
            ' A trespasser (Type 103, the report menu's Add Trespasser) is a person with the trespass tab.
            Dim entityType As Integer = If(String.IsNullOrEmpty(Request.Params("Type")), 100, Integer.Parse(Request.Params("Type")))
            ViewState.Add("EntityTypeId", If(entityType = 103, 100, entityType))
            ' The flag can also come from trespasser=1 with another type, as in
            ' Type=100&trespasser=1.
            ViewState.Add("trespasser", entityType = 103 OrElse Request.Params("trespasser") = "1")
            cbIncludeTrespass.Checked = CBool(ViewState("trespasser"))
            IsChildInEdit = (Request.Params("entityFrom") = "C")
            dlTabs.DataSource = TabList()
            dlTabs.DataBind()
            ' Only a stored contact is read back; a new one keeps the empty form.
            If CInt(ViewState("entityid")) <> 0 Then
                LoadEntity()
                ' LoadArrestAndTrespass and LoadSections run after LoadEntity, so the Include
                ' boxes they tick are not reset by the flags LoadEntity reads.
                LoadArrestAndTrespass()
                LoadSections()
                ' These loaders each open and close the connection in turn, so they run one after
                ' another and never nest.
                databindrepeaters()
                LoadAddressData()
                LoadEntityLists()
            End If
            ' On postbacks this block is skipped, and the panels keep the visibility stored in
            ' their own view state.
            If String.IsNullOrEmpty(Request.Params("tab")) Then
                ShowDefaultPanel()
            Else
                DeterminePanelToShow(Request.Params("tab"))
            End If
        End If
        ' The toolbar settles the screen's permission only in its PreRender; it is settled here first, so that the flag read
        ' below (and by PhoneRepeater_PreRender) holds on the first request too.
        MPR.ReportToolBar.GetScreenPermission()
        MPR.GetScreenPermission()
        ' SetLabels runs on every request, after the permission calls, because its headings depend
        ' on IsScreenReadOnly.
        SetLabels()
    End Sub

    ''' <summary>
    ''' The tabs link the page again with the tab to show (tab=), for the contact as it now stands.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        ' Rebinding here lets a change made during this postback, such as ticking Include
        ' Trespass, add or drop the Trespass tab in the same response.
        dlTabs.DataSource = TabList()
        dlTabs.DataBind()
    End Sub

    Protected Function TabUrl(ByVal tab As Object) As String
        ' For example, report G, contact 42, type 100 and tab Arrest give
        ' EntitySingle.aspx?reportid=G&Id=42&Type=100&tab=Arrest. A contact not yet stored links
        ' with Id=0.
        Return "EntitySingle.aspx?reportid=" & ViewState("reportid").ToString() & "&Id=" & ViewState("entityid").ToString() &
               "&Type=" & ViewState("EntityTypeId").ToString() & "&tab=" & tab.ToString()
    End Function

    ''' <summary>
    ''' The sections of the contact's kind, in the order of its tabs.
    ''' </summary>
    Private Function TabList() As ArrayList
        Dim tabs As New ArrayList
        ' CInt of a missing type gives 0, which falls to the person tabs.
        Select Case CInt(ViewState("EntityTypeId"))
            Case 101
                tabs.Add("BusinessName")
            Case 102
                tabs.Add("AgencyRepresentative")
            Case Else
                tabs.AddRange(New String() {"NameAddress", "Description", "Injury", "Arrest", "Force"})
                If CBool(ViewState("trespasser")) OrElse cbIncludeTrespass.Checked Then tabs.Add("Trespass")
        End Select
        Return tabs
    End Function
#End Region

#Region "Lists of the arrest, injury and force tabs"
    ''' <summary>
    ''' Runs one procedure of the contact's lists with @fk_User and the given parameters; returns its first value.
    ''' </summary>
    Private Function ExecuteListProcedure(ByVal procedure As String, ByVal ParamArray nameValues() As Object) As Object
        Dim cmd As New SqlCommand("dbo.[" & procedure & "]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        ' nameValues holds name/value pairs. For example, ("@fk_Entity", 42, "@ListName",
        ' "Medication") adds two parameters. An odd count leaves the last name without a value,
        ' and reading it throws.
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
        Next
        Try
            ' It opens its own connection, so it must not be called while SqlConnection1 is
            ' already open.
            SqlConnection1.Open()
            ' ExecuteScalar returns the first column of the first row, or Nothing when there is no
            ' row. The Finally still closes the connection after the Return.
            Return cmd.ExecuteScalar()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Binds a repeater to one of the contact's lists kept in dbo.[EntityListItem] (calls, medications, offender force).
    ''' </summary>
    Private Sub BindListItems(ByVal repeater As Repeater, ByVal listName As String)
        Dim cmd As New SqlCommand("dbo.[EntityListItemList]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        ' The list name picks which stored list is read, for example "PhoneCall" or "Medication".
        cmd.Parameters.Add(New SqlParameter("@ListName", SqlDbType.VarChar, 50)).Value = listName
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            repeater.DataSource = reader
            repeater.DataBind()
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The contact's charges (violations), calls, medications and offender force.
    ''' </summary>
    Private Sub LoadEntityLists()
        ' Each call opens and closes the connection on its own. LoadViolationRepeator also resets
        ' the violation picker.
        LoadViolationRepeator()
        BindListItems(PhoneCallRepeater, "PhoneCall")
        BindListItems(MedicationRepeater1, "Medication")
        BindListItems(RepeaterOffenderForce, "OffenderForce")
        BindListItems(ReasonRepeater, "TrespassReason")
        LoadUnPaidCitations()
    End Sub

    Private Sub AddListItem(ByVal listName As String, ByVal ParamArray items() As String)
        ' A new contact is inserted first, so the entry has an entity id.
        If Me.ViewState("entityid") = 0 Then
            InsertEntity()
        End If
        ' Up to four texts are stored. Missing ones are sent as empty strings, and more than four
        ' are ignored. For example, AddListItem("Medication", "A", "B", "C") sends "A", "B", "C"
        ' and "". At least one item is required.
        ExecuteListProcedure("EntityListItemInsert", "@fk_Entity", ViewState("entityid"), "@ListName", listName,
                             "@Item1", items(0), "@Item2", If(items.Length > 1, items(1), ""), "@Item3", If(items.Length > 2, items(2), ""),
                             "@Item4", If(items.Length > 3, items(3), ""))
    End Sub

    ''' <summary>
    ''' A Delete in a list removes its row (CommandArgument holds the key); rows of a read-only screen can't be deleted.
    ''' </summary>
    Private Sub ListItem_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles PhoneCallRepeater.ItemCommand, MedicationRepeater1.ItemCommand, RepeaterOffenderForce.ItemCommand, ReasonRepeater.ItemCommand
        If e.CommandName = "Delete" Then
            ' CommandArgument must hold the integer key; CInt throws on anything else.
            ExecuteListProcedure("EntityListItemDelete", "@pk_EntityListItem", CInt(e.CommandArgument))
            ' Every list is reloaded, not only the one clicked, and this also clears the violation
            ' picker.
            LoadEntityLists()
        End If
    End Sub

    Private Sub ListItem_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles PhoneCallRepeater.ItemDataBound, MedicationRepeater1.ItemDataBound, RepeaterOffenderForce.ItemDataBound, ReasonRepeater.ItemDataBound, ViolationRepeator.ItemDataBound, RepeaterOfficerForceUsed.ItemDataBound
        ' Only data rows carry a delete button; header, footer and separator rows are skipped.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim delete As Button = CType(e.Item.FindControl("btnDelete"), Button)
            ' A row template without btnDelete is left alone.
            If delete IsNot Nothing Then
                delete.Enabled = Not MPR.IsScreenReadOnly
            End If
        End If
    End Sub

    Private Sub btnAddCall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCall.Click
        SaveWarrantCall()
        BindListItems(PhoneCallRepeater, "PhoneCall")
    End Sub

    Private Sub btnAddMedication_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddMedication.Click
        If tbMedicationTaken.Text.Trim = "" Then
            Exit Sub
        End If
        ' The medication text, its date and its release time become Item1 to Item3.
        AddListItem("Medication", tbMedicationTaken.Text, dateMedicationDate.Text, dateTimeReleased.Text)
        ' Only the medication box is cleared; the date pickers keep their values.
        tbMedicationTaken.Text = String.Empty
        BindListItems(MedicationRepeater1, "Medication")
    End Sub

    Private Sub btnAddOffenderForce_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddOffenderForce.Click
        If ddlOffenderForceUsed.SelectedValue = -1 Then
            Exit Sub
        End If
        ' Item1 holds the chosen id as text and Item2 its shown text.
        AddListItem("OffenderForce", ddlOffenderForceUsed.SelectedValue.ToString(), ddlOffenderForceUsed.SelectedText)
        BindListItems(RepeaterOffenderForce, "OffenderForce")
    End Sub

    Private Sub btnAddTypeOfForce_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTypeOfForce.Click
        ' Values of 0 and below, including the -1 empty choice, add nothing.
        If ddtTypeOfForceUsed.SelectedValue <= 0 Then
            Exit Sub
        End If
        If Me.ViewState("entityid") = 0 Then
            InsertEntity()
        End If
        ExecuteListProcedure("EntityOfficerForceInsert", "@fk_Entity", ViewState("entityid"), "@fk_Force", ddtTypeOfForceUsed.SelectedValue)
        ' The officer-force list is one of the repeaters databindrepeaters handles, so all seven
        ' lists are rebound.
        databindrepeaters()
    End Sub

    Private Sub RepeaterOfficerForceUsed_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles RepeaterOfficerForceUsed.ItemCommand
        If e.CommandName = "Delete" Then
            ExecuteListProcedure("EntityOfficerForceDelete", "@pk_EntityOffenderForceUsedByOfficer", CInt(e.CommandArgument))
            databindrepeaters()
        End If
    End Sub

    ''' <summary>
    ''' Adds the chosen violation to the contact's charges (dbo.[ArrestReportViolationInsert], as the Warrant page does).
    ''' </summary>
    Private Sub btnAddViolation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddViolation.Click
        If attViolation.SelectedValue = -1 Then
            Exit Sub
        End If
        If Me.ViewState("entityid") = 0 Then
            InsertEntity()
        End If
        Dim fineAmount As Object = DBNull.Value
        If Not attViolation.tbFineAmount.Text = "" Then
            ' The fine is rounded to cents; for example, "12.346" becomes 12.35. Text that is not
            ' a number makes CDbl throw.
            fineAmount = Math.Round(CDbl(attViolation.tbFineAmount.Text), 2)
        End If
        ' The charge is tied both to the report and to this contact, through @fk_MasterName.
        ExecuteListProcedure("ArrestReportViolationInsert", "@fk_Report", New Guid(Me.ViewState("reportid").ToString), "@fk_Violation", attViolation.SelectedValue,
                             "@FineAmount", fineAmount, "@fk_MasterName", ViewState("entityid"))
        LoadViolationRepeator()
    End Sub

    Private Sub LoadViolationRepeator()
        ' The picker is reset on every load, so after an add or a delete it is ready for the next
        ' entry.
        attViolation.SelectedText = ""
        attViolation.SelectedValue = -1
        attViolation.tbFineAmount.TextBox1.Text = ""
        Dim cmd As New SqlCommand("dbo.[ArrestReportViolationList]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int, 4)).Value = ViewState("entityid")
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            ViolationRepeator.DataSource = reader
            ViolationRepeator.DataBind()
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    Private Sub ViolationRepeator_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles ViolationRepeator.ItemCommand
        If e.CommandName = "Delete" Then
            ExecuteListProcedure("ArrestReportViolationDelete", "@violationId", CInt(e.CommandArgument))
            LoadViolationRepeator()
        End If
    End Sub

    Private Sub btnAddFeature_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddFeature.Click
        If Me.ViewState("entityid") = 0 Then
            InsertEntity()
        End If
        ' A feature with no type chosen is sent with DBNull as its type.
        ExecuteListProcedure("EntityDistinguishingFeaturesInsert", "@fk_Entity", ViewState("entityid"),
                             "@fk_DistinguishingFeature", DropDownValue(ddlDistinguishingFeature), "@Description", tbFeatureDescription.Text)
        tbFeatureDescription.Text = String.Empty
        ' The rebind refreshes the feature list and its isfeatures flag.
        databindrepeaters()
    End Sub

    Private Sub PhoneRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles PhoneRepeater.ItemCommand
        If e.CommandName = "Delete" Then
            ExecuteListProcedure("EntityPhoneDelete", "@pk_EntityPhone", CInt(e.CommandArgument))
            ' ExecuteListProcedure has already closed the connection. LoadPhoneData needs it open,
            ' so it is opened here and closed in the Finally.
            SqlConnection1.Open()
            Try
                LoadPhoneData()
            Finally
                SqlConnection1.Close()
            End Try
        End If
    End Sub

    Private Sub rptAddressList_ItemCommand(ByVal source As Object, ByVal e As DataListCommandEventArgs) Handles rptAddressList.ItemCommand
        If e.CommandName = "Delete" Then
            DeleteContactAddress(CInt(e.CommandArgument))
            LoadAddressData()
        End If
    End Sub

    Private Sub rptAddressList_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles rptAddressList.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' The caution label is shown whenever the row's Caution is not DBNull, even if it is
            ' an empty string.
            CType(e.Item.FindControl("lblCaution"), Label).Visible = Not DataBinder.Eval(e.Item.DataItem, "Caution") Is DBNull.Value
            ' The FindControl results are cast directly, so every address row template must
            ' contain lblCaution and btnDeleteAddress.
            CType(e.Item.FindControl("btnDeleteAddress"), Button).Enabled = Not MPR.IsScreenReadOnly
        End If
    End Sub

    ''' <summary>
    ''' The windows that add a court location, a hospital or an offender force refresh their drop-down when closed.
    ''' </summary>
    Private Sub CourtLocationRadAjaxPanel_AjaxRequest(ByVal sender As Object, ByVal e As AjaxRequestEventArgs) Handles CourtLocationRadAjaxPanel.AjaxRequest
        ' DataBind reads the drop-down's data source again, so an item added in the dialog
        ' appears.
        ddCourtLocation.DataBind()
    End Sub

    Private Sub InjuryHospitalRadAjaxPanel_AjaxRequest(ByVal sender As Object, ByVal e As AjaxRequestEventArgs) Handles InjuryHospitalRadAjaxPanel.AjaxRequest
        ddlInjuryHospital.DataBind()
    End Sub

    Private Sub RadAjaxPanelOffenderForce_AjaxRequest(ByVal sender As Object, ByVal e As AjaxRequestEventArgs) Handles RadAjaxPanelOffenderForce.AjaxRequest
        ddlOffenderForceUsed.DataBind()
    End Sub

    ''' <summary>
    ''' The trespass quick dates: ticking Quick Date shows the list; a choice (days from today) sets the expiry date.
    ''' </summary>
    Private Sub chkQuickDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQuickDate.CheckedChanged
        ddtrespassQuickDate.Visible = chkQuickDate.Checked
    End Sub

    Private Sub ddtrespassQuickDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddtrespassQuickDate.SelectedIndexChanged
        ' Only a positive day count changes the date. For example, 30 sets the expiry to midnight
        ' of the client date plus 30 days.
        If ZENMERELGlobals.ConvertToInteger(ddtrespassQuickDate.SelectedValue) > 0 Then
            dtTresExp.xDate = ZENMERELGlobals.GetClientDate.Date.AddDays(CInt(ddtrespassQuickDate.SelectedValue))
        End If
    End Sub

    Private Sub ddlPhoneType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlPhoneType.SelectedIndexChanged
        tbPhoneNumber.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Prints the force used on this contact (UseOfForceReport.rpt, as ReportContactPrint prints the ticked contacts) in
    ''' the Crystal viewer.
    ''' </summary>
    Private Sub btnPrintUsedForce_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintUsedForce.Click
        Dim rptDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim reportPath As String = "../CrystalReports/Custom/UseOfForceReport.rpt"
        ' A report placed under Custom is used when it exists; otherwise the standard report is
        ' loaded.
        If Not New IO.FileInfo(Server.MapPath(reportPath)).Exists Then
            reportPath = "../CrystalReports/UseOfForceReport.rpt"
        End If
        rptDoc.Load(Server.MapPath(reportPath))
        rptDoc.SetParameterValue("@sessionID", Session.SessionID, "CRRptIncident.rpt")
        ' These values are wrapped in single quotes; for example, entity 42 goes in as '42'.
        ' @entityAddressId gets an empty quoted pair.
        rptDoc.SetParameterValue("@entityId", "'" & ViewState("entityid").ToString & "'")
        rptDoc.SetParameterValue("@entityAddressId", "''")
        rptDoc.SetParameterValue("@ReportId", "'" & Me.ViewState("reportid").ToString & "'")
        rptDoc.SetParameterValue("@pk_report", "'" & Me.ViewState("reportid").ToString & "'")
        rptDoc.SetParameterValue("@groupId", IIf(Session("groupid") Is Nothing, -1, Convert.ToInt32(Session("groupid").ToString())))
        ' This connection object is never opened. It is used only to read the server and database
        ' names from the connection string.
        Dim sqlCon As SqlConnection = New SqlConnection(HttpContext.Current.Application("SQLConnectionString"))
        ZENMERELGlobals.Logon(rptDoc, sqlCon.DataSource, sqlCon.Database, ZENMERELGlobals.GetConnectionUserId(), ZENMERELGlobals.GetConnectionPassword())
        ' The loaded report is handed to the viewer page through the session.
        Session("Myreport") = rptDoc
        ' Redirect ends this request, so nothing after it runs.
        Response.Redirect("CrystalReportViewer.aspx")
    End Sub
#End Region

#Region "Parent report search, zip lookup, citations, reasons and the arrest prints"
    ''' <summary>
    ''' Lists the reports whose number holds the typed text (recorded between the two dates when given) in
    ''' SearchResultRepeater; picking one makes it the contact's parent report.
    ''' </summary>
    Private Sub btnGoSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoSearch.Click
        Dim cmd As New SqlCommand("dbo.[EntityParentReportSearch]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        ' The search text is trimmed. An empty date picker sends DBNull for that end of the range.
        cmd.Parameters.Add(New SqlParameter("@SearchText", SqlDbType.VarChar, 50)).Value = tbSearchInput.Text.Trim
        cmd.Parameters.Add(New SqlParameter("@FromDate", SqlDbType.DateTime)).Value = If(dateRefineDate.xIsEmpty, DBNull.Value, CObj(dateRefineDate.xDate))
        cmd.Parameters.Add(New SqlParameter("@ToDate", SqlDbType.DateTime)).Value = If(dateEndDate.xIsEmpty, DBNull.Value, CObj(dateEndDate.xDate))
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            SearchResultRepeater.DataSource = reader
            SearchResultRepeater.DataBind()
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        ' Counts the rows bound, for example "3 record(s) found"; an empty result shows "0
        ' record(s) found".
        lblRecordsMessage.Text = SearchResultRepeater.Items.Count & " record(s) found"
    End Sub

    Private Sub SearchResultRepeater_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles SearchResultRepeater.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim link As LinkButton = CType(e.Item.FindControl("lnkSelect"), LinkButton)
            ' The link text is the reference number, a space, then the record date formatted as
            ' M/d/yyyy.
            link.Text = DataBinder.Eval(e.Item.DataItem, "ReferenceNumber").ToString() & " " & DataBinder.Eval(e.Item.DataItem, "RecordDate", "{0:M/d/yyyy}")
            ' The report key travels in CommandArgument to SearchResultRepeater_ItemCommand.
            link.CommandArgument = DataBinder.Eval(e.Item.DataItem, "pk_Report").ToString()
            ' On a read-only screen the links still appear but cannot be clicked.
            link.Enabled = Not MPR.IsScreenReadOnly
        End If
    End Sub

    Private Sub SearchResultRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles SearchResultRepeater.ItemCommand
        If e.CommandName = "Select" Then
            If Me.ViewState("entityid") = 0 Then
                InsertEntity()
            End If
            ' The parent report is kept as a Charges-section field named ParentReport, in the same
            ' store that SaveSection writes to.
            ExecuteListProcedure("EntitySectionSave", "@fk_Entity", ViewState("entityid"), "@Section", "Charges", "@FieldName", "ParentReport",
                                 "@FieldValue", e.CommandArgument.ToString())
            lblRecordsMessage.Text = "Parent report: " & CType(e.Item.FindControl("lnkSelect"), LinkButton).Text
            ' Binding Nothing empties the result list once a report has been picked.
            SearchResultRepeater.DataSource = Nothing
            SearchResultRepeater.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Fills the city and state of the typed zip from the addresses already stored with it.
    ''' </summary>
    Private Sub btnZipLookup_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnZipLookup.Click
        Dim cmd As New SqlCommand("dbo.[EntityZipLookup]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@Zip", SqlDbType.VarChar, 20)).Value = tbZip.Text.Trim
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            ' Only the first matching row is used.
            If reader.Read() Then
                tbCity.Text = reader("City").ToString()
                tbState.Text = reader("State").ToString()
                zipCheck.Text = String.Empty
            Else
                zipCheck.Text = "Zip not found"
            End If
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The unpaid citations of the person (citations of a contact with the same name).
    ''' </summary>
    Private Sub LoadUnPaidCitations()
        Dim cmd As New SqlCommand("dbo.[EntityUnPaidCitations]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            dlUnPaidCitations.DataSource = reader
            dlUnPaidCitations.DataBind()
            reader.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        ' The heading is shown only when at least one citation is listed.
        lblUnpaid.Visible = dlUnPaidCitations.Items.Count > 0
    End Sub

    Private Sub dlUnPaidCitations_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlUnPaidCitations.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' The fine is formatted with {0:C}, the currency format of the request's culture.
            CType(e.Item.FindControl("lblCitation"), Label).Text = DataBinder.Eval(e.Item.DataItem, "ReferenceNumber").ToString() & " " &
                DataBinder.Eval(e.Item.DataItem, "ActivityTime", "{0:M/d/yyyy}") & " " & DataBinder.Eval(e.Item.DataItem, "FineAmount", "{0:C}")
        End If
    End Sub

    ''' <summary>
    ''' Adds the reason picked in the trespass reason tree to the trespasser's reasons.
    ''' </summary>
    Private Sub btnAddReason_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddReason.Click
        If ddtReason.SelectedValue = -1 Then
            Exit Sub
        End If
        ' Item1 holds the reason id and Item2 the tree's shown text.
        AddListItem("TrespassReason", ddtReason.SelectedValue.ToString(), ddtReason.Text)
        BindListItems(ReasonRepeater, "TrespassReason")
    End Sub

    ''' <summary>
    ''' Prints one arrest section of this contact (the .rpt of that name, its data from the procedure of that name) in the
    ''' Crystal viewer, as Print Used Force does.
    ''' </summary>
    Private Sub PrintContactReport(ByVal reportName As String)
        Dim rptDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' The file is named after reportName; for example, "MirandaWarning" loads
        ' ../CrystalReports/MirandaWarning.rpt. If the file is missing, Load throws.
        rptDoc.Load(Server.MapPath("../CrystalReports/" & reportName & ".rpt"))
        ' Here the values are passed as they are, with no quotes around them.
        rptDoc.SetParameterValue("@entityId", ViewState("entityid"))
        rptDoc.SetParameterValue("@ReportId", Me.ViewState("reportid").ToString)
        Dim sqlCon As SqlConnection = New SqlConnection(HttpContext.Current.Application("SQLConnectionString"))
        ZENMERELGlobals.Logon(rptDoc, sqlCon.DataSource, sqlCon.Database, ZENMERELGlobals.GetConnectionUserId(), ZENMERELGlobals.GetConnectionPassword())
        Session("Myreport") = rptDoc
        Response.Redirect("CrystalReportViewer.aspx")
    End Sub

    Private Sub btnChargesPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChargesPrint.Click
        PrintContactReport("ArrestCharges")
    End Sub

    Private Sub btnMirandaWarning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMirandaWarning.Click
        PrintContactReport("MirandaWarning")
    End Sub

    Private Sub btnPrintIntakeForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintIntakeForm.Click
        PrintContactReport("IntakeForm")
    End Sub

    Private Sub btnPrintLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintLog.Click
        PrintContactReport("JailLog")
    End Sub
#End Region

#Region "Medical officer, charges, intake, force and location"
    ''' <summary>
    ''' The text of one entry control as stored: a check box's state, a drop-down's id, or the control's text.
    ''' </summary>
    Private Function FieldText(ByVal field As Control) As String
        ' The checks run in order and the first matching type wins. A Nothing control or an
        ' unknown type gives an empty string.
        If TypeOf field Is CheckBox Then Return CType(field, CheckBox).Checked.ToString()
        ' A drop-down is stored as its numeric id, for example "-1" when nothing is chosen, and
        ' SetFieldText turns it back with CInt.
        If TypeOf field Is ZENMERELDropDown Then Return CType(field, ZENMERELDropDown).SelectedValue.ToString()
        If TypeOf field Is ZENMERELTextBox Then Return CType(field, ZENMERELTextBox).Text
        If TypeOf field Is ZENMERELDatePicker Then Return CType(field, ZENMERELDatePicker).Text
        If TypeOf field Is ZENMERELNewTimePicker Then Return CType(field, ZENMERELNewTimePicker).Text
        If TypeOf field Is HiddenField Then Return CType(field, HiddenField).Value
        Return String.Empty
    End Function

    ''' <summary>
    ''' Saves the fields of one of the contact's sections (each control's ID and value) through dbo.[EntitySectionSave],
    ''' on SqlConnection1, which is left as it was found.
    ''' </summary>
    Private Sub SaveSection(ByVal section As String, ByVal ParamArray fields() As Control)
        Dim cmd As New SqlCommand("dbo.[EntitySectionSave]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        cmd.Parameters.Add(New SqlParameter("@Section", SqlDbType.VarChar, 50)).Value = section
        ' The name and value parameters are created once and refilled for each field, so every
        ' field is one procedure call.
        cmd.Parameters.Add(New SqlParameter("@FieldName", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@FieldValue", SqlDbType.VarChar, 4000))
        ' Remembering the state lets this run inside SaveMainInfo's open connection without
        ' closing it early.
        Dim wasOpen As Boolean = (SqlConnection1.State = ConnectionState.Open)
        Try
            If Not wasOpen Then SqlConnection1.Open()
            For Each field As Control In fields
                ' Nothing entries are skipped, so a control missing from the page does not stop
                ' the others from saving.
                If field Is Nothing Then Continue For
                ' The control's ID is the stored field name, so renaming a control leaves its
                ' stored values unmatched when LoadSections runs.
                cmd.Parameters("@FieldName").Value = field.ID
                cmd.Parameters("@FieldValue").Value = FieldText(field)
                ' No transaction wraps the loop; if one call fails, the fields saved before it
                ' stay stored.
                cmd.ExecuteNonQuery()
            Next
        Finally
            If Not wasOpen AndAlso SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the stored fields of the contact's sections again (dbo.[EntitySectionList]), each in the control it was saved
    ''' from, and the report's probable cause (dbo.[ArrestProbableCause_GetByReportID]).
    ''' </summary>
    Private Sub LoadSections()
        Dim cmd As New SqlCommand("dbo.[EntitySectionList]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityid")
        Dim cause As New SqlCommand("dbo.[ArrestProbableCause_GetByReportID]", SqlConnection1)
        cause.CommandType = CommandType.StoredProcedure
        cause.Parameters.Add(New SqlParameter("@fk_ReportID", SqlDbType.UniqueIdentifier, 16)).Value = New Guid(Me.ViewState("reportid").ToString)
        Try
            SqlConnection1.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            ' Every stored field of every section is read back in a single pass.
            While reader.Read()
                ' A stored force section ticks Include Force, as its save needs it.
                If reader("Section").ToString() = "Force" Then cbIncludeForce.Checked = True
                ' The name is looked up in txtComments' naming container. A field whose control is
                ' not found there gives Nothing, which SetFieldText ignores.
                SetFieldText(txtComments.NamingContainer.FindControl(reader("FieldName").ToString()), reader("FieldValue").ToString())
            End While
            ' The reader must be closed before the cause command runs on the same connection.
            reader.Close()
            ' Convert.ToString turns Nothing or DBNull into an empty string, so a report with no
            ' probable cause clears the box.
            txtProbableCause.Text = Convert.ToString(cause.ExecuteScalar())
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts a stored value back into its entry control, as FieldText reads it.
    ''' </summary>
    Private Sub SetFieldText(ByVal field As Control, ByVal text As String)
        If TypeOf field Is CheckBox Then
            ' Only the exact text "True" ticks the box; "False" or an empty value clears it.
            CType(field, CheckBox).Checked = (text = Boolean.TrueString)
        ElseIf TypeOf field Is ZENMERELDropDown Then
            ' CInt throws on text that is not a number, such as an empty value.
            CType(field, ZENMERELDropDown).SelectedValue = CInt(text)
        ElseIf TypeOf field Is ZENMERELTextBox Then
            CType(field, ZENMERELTextBox).Text = text
        ElseIf TypeOf field Is ZENMERELDatePicker Then
            CType(field, ZENMERELDatePicker).Text = text
        ElseIf TypeOf field Is ZENMERELNewTimePicker Then
            CType(field, ZENMERELNewTimePicker).Text = text
        ElseIf TypeOf field Is HiddenField Then
            CType(field, HiddenField).Value = text
        End If
    End Sub

    ''' <summary>
    ''' The description tab's feature and associate, typed but not yet added to their lists, are added with it.
    ''' </summary>
    Private Sub SaveRepeaterEntries()
        If tbFeatureDescription.Text.Trim <> "" Then
            ' The feature handler is reused as is, so it inserts a new contact first when needed
            ' and then rebinds the lists.
            btnAddFeature_Click(btnAddFeature, Nothing)
        End If
        If tbAssociateName.Text.Trim <> "" Then
            ' The associate is stored with the current entityid, with DBNull as its type when none
            ' is chosen.
            ExecuteListProcedure("EntityKnownAssociateInsert", "@fk_Entity", ViewState("entityid"),
                                 "@fk_KnownAssociateType", DropDownValue(ddlAssociateType), "@Associate", tbAssociateName.Text)
            tbAssociateName.Text = String.Empty
            ' The rebind refreshes the associate list and its isassociate flag.
            databindrepeaters()
        End If
    End Sub

    ''' <summary>
    ''' The injured contact's medical officer record; once stored, MORecordID holds the contact's id and later saves update it.
    ''' </summary>
    Private Sub InsertMOData()
        UpdateMOData()
        ' Setting the key after the first save sends later Injury-tab saves to UpdateMOData; both
        ' write the same section.
        ViewState("MORecordID") = ViewState("entityid")
    End Sub

    Private Sub UpdateMOData()
        ' The MORecord section stores these thirteen controls under their IDs, and LoadSections
        ' restores them.
        SaveSection("MORecord", txtDoctorName, txtPhoneNumber, txtChiefComplaint, chkOralAirway, chkDressingBandages, chkOxygen,
                    TimeOxygen, txtLiterDosage, chkNasalCanula, chkNonbreather, txtSignificantPastHistory, ddConciousnessLevel, ddSkin)
    End Sub

    ''' <summary>
    ''' The arrest charges; once stored, PKArrestCharges holds the contact's id and later saves update them.
    ''' </summary>
    Private Sub InsertCharges()
        UpdateCharges()
        ' Setting the key after the first save sends later Arrest-tab saves to UpdateCharges; both
        ' write the same section.
        ViewState("PKArrestCharges") = ViewState("entityid")
    End Sub

    Private Sub UpdateCharges()
        ' The Charges section stores these sixteen controls, plus the ParentReport field written
        ' by the parent report search.
        SaveSection("Charges", timeOffence, txtArrestLocation, dateArrestCharges, timeArrestCharges, ddCourtLocation, dateCourt, timeCourt,
                    ddCrimeClass, ddAttempted, ddArrestedBy, txtComments, txtMotherFirst, txtFatherFirst, txtOccupation, txtEmployer, txtPhone)
    End Sub

    ''' <summary>
    ''' The report's probable cause (dbo.[ArrestProbableCause_InsertUpdate], as the ProbableCause page saves it).
    ''' </summary>
    Private Sub InsertProbableCause()
        Dim cmd As New SqlCommand("dbo.[ArrestProbableCause_InsertUpdate]", SqlConnection1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_ReportID", SqlDbType.UniqueIdentifier, 16)).Value = New Guid(Me.ViewState("reportid").ToString)
        ' The text is sent as SqlDbType.Text, so no VarChar size limits its length.
        cmd.Parameters.Add(New SqlParameter("@txtProbableCause", SqlDbType.Text)).Value = txtProbableCause.Text
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    Private Sub InsertIntakeInformation()
        ' Each save makes 29 procedure calls, one for each control listed.
        SaveSection("Intake", txtInjuries, txtAppearance, txtClothing, txtBuild, txtSkinTone, txtHairLength, txtEyeAppearance, txtComplexion,
                    txtHairStyle, ddMustache, ddhanded, txtScars, txtSuicideRemarks, txtSubjectArmed, txtSubjectBehaviour, txtTeeth, txtSpeech,
                    ddGlasses, ddbeard, dateMirandaReadDate, dateMirandaReadTime, txtMirandaReadBy, txtSubjectReleaseInfo, txtWitness1,
                    txtWitness2, txtcellNumbers, ddActivityType, DateIncidentEnded, TimeIncidentEnded)
    End Sub

    ''' <summary>
    ''' The call made for the arrested contact (to whom, number, date and time), added to its calls when a name or number
    ''' is entered.
    ''' </summary>
    Private Sub SaveWarrantCall()
        ' A name with no number still adds a call; only both empty adds nothing.
        If txtCallTo.Text.Trim = "" And txtPhoneNo.Text.Trim = "" Then
            Exit Sub
        End If
        ' The call's name, number, date and time become Item1 to Item4.
        AddListItem("PhoneCall", txtCallTo.Text, txtPhoneNo.Text, datePhoneCallDate.Text, datePhoneCallTime.Text)
        ' The date and time pickers are not cleared.
        txtCallTo.Text = String.Empty
        txtPhoneNo.Text = String.Empty
    End Sub

    Private Sub SaveOfficerForceAdditionalInfo()
        ' All 32 controls are written whichever force boxes are ticked. Hidden fields such as
        ' hdnHotSpots are saved by their Value, as FieldText reads them.
        SaveSection("ForceAdditional", ddlOfficePresenceAtIncident, txtOfficerInvolved, chbPoliceAssisted, txtOfOfficers, ddlAttire, ddlTypeOfTeam,
                    hdnHotSpots, ddlTypeOfAssignment, cbOCSprayUsed, tbTimesSprayed, ddlSprayUsed, ddlSprayUsedDistance, tbSprayusedDuration,
                    tbSprayUsedTakeEffect, cbSprayEffective, tbSprayEffectiveNotes, cbTaserUsed, tbTimesApplied, cbTaserusedDisplayOnly,
                    cbTaserusedPenetrateSkin, cbTaserusedArcDisplayOnly, ddlTaserusedDistance, cbTaserusedWarningGiven, cbTaserusedStunContact,
                    cbTaserusedDartContct, cbTaserEffect, tbDartContactReason, cbFirearmUsed, ddlTypeOfFirearmUsed, txtRoundsUsed, ddlDistance,
                    hdnSubject1)
    End Sub

    Private Sub SaveLocationInfo()
        ' Each check box and its drop-down are saved independently, so a cleared box still keeps
        ' its drop-down's id.
        SaveSection("Location", cbOutdoor, ddlOutdoor, cbIndoor, ddlIndoor, cbPublicProperty, ddlPublicProperty, ddlWeatherConditions,
                    ddlLightingConditions)
    End Sub

    ''' <summary>
    ''' The force used by the offender, the reason for the officer's force and the comment, on the caller's open connection.
    ''' </summary>
    Private Sub SaveUsedForcedDetail(ByVal conn As SqlConnection)
        ' SaveSection finds SqlConnection1 already open when SaveMainInfo calls this, and leaves
        ' it open for SaveMainInfo to close.
        SaveSection("Force", ddlOffenderForceUsed, ddtReasonOfForce, tbForceComments)
    End Sub

    ''' <summary>
    ''' The force the officers used on the contact (dbo.[EntityOfficerForceList]) on the open SqlConnection1.
    ''' </summary>
    Private Sub LoadOfficerForceRepeater()
        ' Runs inside databindrepeaters, which opens the connection this binding needs.
        BindEntityList(RepeaterOfficerForceUsed, "EntityOfficerForceList", False)
    End Sub
#End Region



#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
