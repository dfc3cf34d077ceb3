Imports Business.Helper
Imports DataAccess.Helper
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports JalteNor
Imports System.Drawing

Partial Class EntitySingle
    Inherits BasePage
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
        If entitychange.Value <> 0 Then
            _changeEntityTo = Integer.Parse(entitychange.Value)
        End If
        _changeEntityToType = Integer.Parse(entityChangeType.Value)
    End Sub


#Region "Set Panels Visible"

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
                tbBusinessName.TextBox1.Focus()
            Case "AgencyRepresentative"
                AgencyRepPanel.Visible = True
                _firstfocuscontrol = tbAFirstName
                tbAFirstName.TextBox1.Focus()
            Case "Trespass"
                pnlTrespassInfo.Visible = True
                _firstfocuscontrol = dtTresExp
        End Select

    End Sub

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
        If (ddl.SelectedValue = -1) Then
            Return DBNull.Value
        End If
        If (ddl.SelectedValue = 0) Then
            Return False
        End If
        Return True
    End Function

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
    Public Sub ShowDefaultPanel()
        ' Nothing is shown when there are no tabs. An EntityTypeId other than 100, 101 or 102 also
        ' leaves every section hidden.
        If dlTabs.Items.Count > 0 Then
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


    Protected WithEvents entitychange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents entityChangeType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ddlInjuryStatus As JalteNor.ZENMERELDropDown
    Protected WithEvents ArrestPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents ddIsArrested As JalteNor.ZENMERELDropDown
    Protected WithEvents InjuryPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents dlTabs As System.Web.UI.WebControls.DataList
    Protected WithEvents ForcePanel As System.Web.UI.WebControls.Panel

    Private Property MPR As MasterPageReport

End Class
