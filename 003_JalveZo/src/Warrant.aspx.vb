Imports System.Data.SqlClient
Imports System.Web.UI
Imports Telerik.WebControls
Imports System.Web.UI.WebControls
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Text
Imports System.Drawing.Color
Imports item_data.zenmerel_data
Imports ZENMERELExtensibility
Imports System.DateTime

''' <summary>
''' Page for one warrant per contact within a report. Page_Load picks the contact, LoadWarrant fills
''' the form and sets the IsNewRecord flag in ViewState, Save_Click reads that flag to choose insert
''' or update, and LoadViolationRepeator lists the contact's violations.
''' </summary>
Public Class Warrant
    Inherits BasePage


    ''' <summary>
    ''' Assigned from Master at the start of Page_Load. The PreRender handlers and
    ''' Reload_LocationViolation use it, so they depend on Page_Load having run first in the same
    ''' request.
    ''' </summary>
    Private WithEvents MPR As MasterPageReport  'Instance of the MasterPageReport used in this page

    ''' <summary>
    ''' Holds the ddContact.SelectedValue seen on the previous request, not a list index. Page_Load
    ''' compares against it to tell a newly picked contact from a repeat postback.
    ''' </summary>
    Public Property LastSelectedIndex() As Integer
        Get
            ' On the first request ViewState has no entry, so -1 is returned. No positive contact
            ' value can equal -1, so the first real selection always counts as new.
            If ViewState("LastSelectedIndex") Is Nothing Then
                Return -1
            End If
            Return Convert.ToInt32(ViewState("LastSelectedIndex"))
        End Get
        Set(ByVal value As Integer)
            ViewState("LastSelectedIndex") = value
        End Set
    End Property

    ''' <summary>
    ''' Runs after PreRender, so these nine hidden toolbar buttons are the last visibility settings
    ''' this page applies before rendering. Saving and cancelling go through the page's own btnSave
    ''' and btnCancel handlers instead.
    ''' </summary>
    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete

        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnNew, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnDelete, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnSearch, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnSave, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnCancel, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnPrint, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnDrillDown, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnMove, False)
        MPR.ReportToolBar.ButtonVisibility(ReportsControl.ButtonID.btnFirst, False)


    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        ' Cleared on every request, so adding a warrant never requires a violation to be picked.
        attViolation.IsRequired = False

        ' Mirrors the bound row count: blank for zero rows, otherwise the count converted
        ' implicitly to text, so 3 rows gives "3". PreRender runs after postback handlers, so this
        ' replaces the "Having Rows" text set by LoadViolationRepeator in the same request.
        If ViolationRepeator.Items.Count = 0 Then
            TextBox1.Text = ""
        Else
            TextBox1.Text = ViolationRepeator.Items.Count
        End If

        ' Set before TreeURL is built, because the URL embeds this client id as focusid.
        attViolation.NextFocusControl = btnAddViolation.ClientID
        ' groupId comes from ViewState, which is filled only on the first request, and is
        ' URL-encoded. The dialog calls back to a client function named after attViolation's
        ' ClientID plus "_OnClientClose".
        attViolation.TreeURL = "OpenDialog('../Controls/AutoTypeTextBoxViolation.aspx?groupid=" & Server.UrlEncode(CStr(ViewState("groupId"))) & "&focusid=" & attViolation.NextFocusControl & "',750,400,'Statute - Violations','" & attViolation.ClientID & "_OnClientClose" & "'); return false;"
        Dim reportId As String = Nothing
        reportId = Request.Params("reportid")
        ' The value goes through a Guid round-trip, so malformed text throws FormatException here
        ' and only GUID-formatted text reaches the command string. A missing reportid leaves
        ' Nothing, which concatenates as empty.
        If Not String.IsNullOrEmpty(reportId) Then
            reportId = New Guid(reportId).ToString()
        End If
        ' The contact list is rebuilt on every PreRender. This happens after Page_Load has already
        ' read ddContact.SelectedValue for this request.
        ddContact.TableName = "SQL: Exec EntityContact_get '" & reportId & "',100"
        ddContact.LoadData()
    End Sub
    ''' <summary>
    ''' An empty override: the body does nothing and MyBase is not called.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Must come first, because attViolation and the later handlers use MPR.
        MPR = Master
        attViolation.MPR = MPR
        ' In VB, a missing parameter (Nothing) equals String.Empty, so the Guid is stored only
        ' when reportid is present. btnAddViolation_Click and ViolationRepeator_ItemCommand read
        ' this ViewState entry.
        If Not Request.Params("reportid") = String.Empty Then
            Me.ViewState.Add("reportid", New Guid(Request.Params("reportid")))
        End If

        ' groupId is captured only on the first request. Later requests read it back from
        ' ViewState in PreRender.
        If Not IsPostBack Then
            Me.ViewState.Add("groupId", Request.Params("groupid"))

            ' Single quotes in groupId are doubled before it is placed inside the quoted argument.
            ' userguid is concatenated as is.
            ddCIBBy.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", '" & Replace(CStr(Me.ViewState("groupId")), "'", "''") & "'"
            ddCIBBy.LoadData()
        End If

        ddContact.DropDown.OnClientSelectedIndexChanged = "ContactChange"
        ' Loads a warrant only when the selected contact is positive and differs from the last one
        ' seen. For example, with last 5 and selected 7, the warrant loads; on the next postback,
        ' still 7, it is skipped, so the user's edits are not overwritten. The -1 set by Cancel is
        ' also skipped.
        If Not (ddContact.SelectedValue = 0 Or ddContact.SelectedValue <= 0 Or LastSelectedIndex = ddContact.SelectedValue) Then
            ' LoadWarrant reads contactId from ViewState, so it must be stored before the call.
            Me.ViewState.Add("contactId", ddContact.SelectedValue)
            ddContact.SelectedValue = ddContact.SelectedValue
            ' Cleared before loading, so a contact without a warrant does not keep the previous
            ' contact's id. LoadWarrant then marks the record as new.
            warrantID.Value = String.Empty
            ClearFields()
            LoadWarrant()
        End If

        ' Recorded after the comparison on every request, whether or not a load happened.
        LastSelectedIndex = ddContact.SelectedValue

    End Sub
    ''' <summary>
    ''' Resets every input to its blank state. Dropdowns go to their first item, Active defaults to
    ''' checked and the CIB flag to unchecked.
    ''' </summary>
    Private Sub ClearFields()
        txtWarrant.Text = String.Empty
        ddWarrantType.DropDown.SelectedIndex = 0
        ddStatus.DropDown.SelectedIndex = 0
        ddCourtName.DropDown.SelectedIndex = 0
        ddViolationType.DropDown.SelectedIndex = 0
        txtCounts.Text = String.Empty
        dateCourt.Text = String.Empty
        timeCourt.Text = String.Empty
        dateIssued.Text = String.Empty
        dateReceived.Text = String.Empty
        txtDocket.Text = String.Empty
        dateProcessed.Text = String.Empty
        txtAgency.Text = String.Empty
        txtJurisdiction.Text = String.Empty
        txtComments.Text = String.Empty
        txtORI.Text = String.Empty
        txtORN.Text = String.Empty
        txtOTN.Text = String.Empty
        txtArrestedBy.Text = String.Empty
        txtAssignedTo.Text = String.Empty
        txtProsecutor.Text = String.Empty
        txtProsPhone.Text = String.Empty
        chbIsActive.Checked = True
        chbEnteredCIB.Checked = False
        ddCIBBy.DropDown.SelectedIndex = 0
        dateCancelledCIB.Text = String.Empty
        txtAffidavit.Text = String.Empty

        ' Binding Nothing leaves the repeater with no items, so PreRender then shows a blank
        ' count.
        ViolationRepeator.DataSource = Nothing
        ViolationRepeator.DataBind()
    End Sub

    Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Page.Validate()
        If Page.IsValid Then
            ' The flag is set by LoadWarrant or Cancel. If neither has run, the ViewState entry is
            ' Nothing, which converts to False, so UpdateWarrant is chosen.
            If ViewState("IsNewRecord") Then
                InsertWarrant()
                ' Reads the new warrant back: its id goes to warrantID and the next Save updates it.
                LoadWarrant()
            Else
                UpdateWarrant()
            End If
            ' Hides the master page's validation summary on success and shows it when validation
            ' fails.
            MPR.vsMaster.Style.Add("display", "none")
        Else
            MPR.vsMaster.Style.Add("display", "block")
        End If
    End Sub
    ''' <summary>
    ''' Returns the page to new-record state. ddContact is set to -1, which fails Page_Load's
    ''' positive-value check, so no warrant loads until a contact is picked.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ClearFields()
        ddContact.Enabled = True
        ViewState.Add("IsNewRecord", True)
        warrantID.Value = String.Empty
        ddContact.SelectedValue = -1

    End Sub

    ''' <summary>
    ''' Values are assigned by position, so every Item(n) below must match the order of the Add
    ''' calls. A parameter left without a value is treated by SqlClient as omitted, so the
    ''' procedure's default applies.
    ''' </summary>
    Private Sub InsertWarrant()
        Dim com As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        com.CommandText = "dbo.[Warrant_Insert]"
        com.CommandType = CommandType.StoredProcedure
        com.Connection = conn

        com.Parameters.Add(New SqlParameter("@WarrantNumber", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@fk_WarrantType", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_Status", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_Court", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_ViolationType", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@Counts", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@CourtDateTime", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@IssuedDate", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@ReceivedDate", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@DocketNumber", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Processed", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@Agency", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Jurisdiction", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Comments", SqlDbType.VarChar, 500))
        com.Parameters.Add(New SqlParameter("@ORI", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@ORN", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@OTN", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@ArrestedBy", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@AssignedTo", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Prosecutor", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@ProsPhoneNumber", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@IsActive", SqlDbType.Bit))
        com.Parameters.Add(New SqlParameter("@IsEntered", SqlDbType.Bit))
        com.Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@CancelledDate", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@Affidavit", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_ReportID", SqlDbType.UniqueIdentifier, 16))


        With com.Parameters
            ' -1 from a dropdown and empty text both mean "not entered", and that parameter is
            ' left unset.
            If Not txtWarrant.Text = String.Empty Then : .Item(0).Value = txtWarrant.Text : End If
            If Not ddWarrantType.SelectedValue = -1 Then : .Item(1).Value = ddWarrantType.SelectedValue : End If
            If Not ddStatus.SelectedValue = -1 Then : .Item(2).Value = ddStatus.SelectedValue : End If
            If Not ddCourtName.SelectedValue = -1 Then : .Item(3).Value = ddCourtName.SelectedValue : End If
            If Not ddViolationType.SelectedValue = -1 Then : .Item(4).Value = ddViolationType.SelectedValue : End If

            If Not txtCounts.Text = String.Empty Then : .Item(5).Value = txtCounts.Text : End If
            ' The time control takes precedence: when it has a value, its xDateTime is sent and
            ' dateCourt is not read. Only when the time is empty does the date alone go to
            ' @CourtDateTime.
            If Not timeCourt.xIsEmpty Or Not dateCourt.xIsEmpty Then
                If Not timeCourt.xIsEmpty Then
                    .Item(6).Value = timeCourt.xDateTime
                Else
                    .Item(6).Value = dateCourt.xDate
                End If
            End If
            If Not dateIssued.xIsEmpty Then : .Item(7).Value = dateIssued.xDate : End If
            If Not dateReceived.xIsEmpty Then : .Item(8).Value = dateReceived.xDate : End If
            If Not txtDocket.Text = String.Empty Then : .Item(9).Value = txtDocket.Text : End If
            If Not dateProcessed.xIsEmpty Then : .Item(10).Value = dateProcessed.xDate : End If
            If Not txtAgency.Text = String.Empty Then : .Item(11).Value = txtAgency.Text : End If
            If Not txtJurisdiction.Text = String.Empty Then : .Item(12).Value = txtJurisdiction.Text : End If
            If Not txtComments.Text = String.Empty Then : .Item(13).Value = txtComments.Text : End If
            If Not txtORI.Text = String.Empty Then : .Item(14).Value = txtORI.Text : End If
            If Not txtORN.Text = String.Empty Then : .Item(15).Value = txtORN.Text : End If
            If Not txtOTN.Text = String.Empty Then : .Item(16).Value = txtOTN.Text : End If
            If Not txtArrestedBy.Text = String.Empty Then : .Item(17).Value = txtArrestedBy.Text : End If
            If Not txtAssignedTo.Text = String.Empty Then : .Item(18).Value = txtAssignedTo.Text : End If
            If Not txtProsecutor.Text = String.Empty Then : .Item(19).Value = txtProsecutor.Text : End If
            If Not txtProsPhone.Text = String.Empty Then : .Item(20).Value = txtProsPhone.Text : End If
            ' Both checkbox values are always sent, even when unchanged.
            .Item(21).Value = chbIsActive.Checked
            .Item(22).Value = chbEnteredCIB.Checked
            If Not ddCIBBy.SelectedValue = -1 Then : .Item(23).Value = ddCIBBy.SelectedValue : End If
            If Not dateCancelledCIB.xIsEmpty Then : .Item(24).Value = dateCancelledCIB.xDate : End If
            If Not txtAffidavit.Text = String.Empty Then : .Item(25).Value = txtAffidavit.Text : End If
            ' Contact and report are always sent. New Guid throws if reportid is missing or
            ' malformed, before the connection opens.
            .Item(26).Value = ddContact.SelectedValue
            .Item(27).Value = New Guid(Request.Params("reportid"))
        End With

        ' Finally only closes the connection. Exceptions still reach Save_Click, so its following
        ' LoadWarrant does not run after a failed insert.
        Try
            conn.Open()
            com.ExecuteNonQuery()
            conn.Close()
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub

    Private Sub UpdateWarrant()
        Dim com As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        com.CommandText = "dbo.[Warrant_Update]"
        com.CommandType = CommandType.StoredProcedure
        com.Connection = conn

        com.Parameters.Add(New SqlParameter("@pk_Warrant", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@WarrantNumber", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@fk_WarrantType", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_Status", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_Court", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_ViolationType", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@Counts", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@CourtDateTime", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@IssuedDate", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@ReceivedDate", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@DocketNumber", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Processed", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@Agency", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Jurisdiction", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Comments", SqlDbType.VarChar, 500))
        com.Parameters.Add(New SqlParameter("@ORI", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@ORN", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@OTN", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@ArrestedBy", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@AssignedTo", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@Prosecutor", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@ProsPhoneNumber", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@IsActive", SqlDbType.Bit))
        com.Parameters.Add(New SqlParameter("@IsEntered", SqlDbType.Bit))
        com.Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@CancelledDate", SqlDbType.DateTime))
        com.Parameters.Add(New SqlParameter("@Affidavit", SqlDbType.VarChar, 50))
        com.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int))
        com.Parameters.Add(New SqlParameter("@fk_ReportID", SqlDbType.UniqueIdentifier, 16))

        With com.Parameters
            ' warrantID must hold the id LoadWarrant read. An empty value makes Convert.ToInt32
            ' throw FormatException before anything is sent.
            .Item(0).Value = Convert.ToInt32(warrantID.Value)

            If Not txtWarrant.Text = String.Empty Then : .Item(1).Value = txtWarrant.Text : End If
            If Not ddWarrantType.SelectedValue = -1 Then : .Item(2).Value = ddWarrantType.SelectedValue : End If
            If Not ddStatus.SelectedValue = -1 Then : .Item(3).Value = ddStatus.SelectedValue : End If
            If Not ddCourtName.SelectedValue = -1 Then : .Item(4).Value = ddCourtName.SelectedValue : End If
            If Not ddViolationType.SelectedValue = -1 Then : .Item(5).Value = ddViolationType.SelectedValue : End If

            If Not txtCounts.Text = String.Empty Then : .Item(6).Value = txtCounts.Text : End If
            If Not timeCourt.xIsEmpty Or Not dateCourt.xIsEmpty Then
                If Not timeCourt.xIsEmpty Then
                    .Item(7).Value = timeCourt.xDateTime
                Else
                    .Item(7).Value = dateCourt.xDate
                End If
            End If
            If Not dateIssued.xIsEmpty Then : .Item(8).Value = dateIssued.xDate : End If
            If Not dateReceived.xIsEmpty Then : .Item(9).Value = dateReceived.xDate : End If
            If Not txtDocket.Text = String.Empty Then : .Item(10).Value = txtDocket.Text : End If
            If Not dateProcessed.xIsEmpty Then : .Item(11).Value = dateProcessed.xDate : End If
            If Not txtAgency.Text = String.Empty Then : .Item(12).Value = txtAgency.Text : End If
            If Not txtJurisdiction.Text = String.Empty Then : .Item(13).Value = txtJurisdiction.Text : End If
            If Not txtComments.Text = String.Empty Then : .Item(14).Value = txtComments.Text : End If
            If Not txtORI.Text = String.Empty Then : .Item(15).Value = txtORI.Text : End If
            If Not txtORN.Text = String.Empty Then : .Item(16).Value = txtORN.Text : End If
            If Not txtOTN.Text = String.Empty Then : .Item(17).Value = txtOTN.Text : End If
            If Not txtArrestedBy.Text = String.Empty Then : .Item(18).Value = txtArrestedBy.Text : End If
            If Not txtAssignedTo.Text = String.Empty Then : .Item(19).Value = txtAssignedTo.Text : End If
            If Not txtProsecutor.Text = String.Empty Then : .Item(20).Value = txtProsecutor.Text : End If
            If Not txtProsPhone.Text = String.Empty Then : .Item(21).Value = txtProsPhone.Text : End If
            .Item(22).Value = chbIsActive.Checked
            .Item(23).Value = chbEnteredCIB.Checked
            If Not ddCIBBy.SelectedValue = -1 Then : .Item(24).Value = ddCIBBy.SelectedValue : End If
            If Not dateCancelledCIB.xIsEmpty Then : .Item(25).Value = dateCancelledCIB.xDate : End If
            If Not txtAffidavit.Text = String.Empty Then : .Item(26).Value = txtAffidavit.Text : End If
            .Item(27).Value = ddContact.SelectedValue
            .Item(28).Value = New Guid(Request.Params("reportid"))
        End With

        Try
            conn.Open()
            com.ExecuteNonQuery()
            conn.Close()
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the form from the first warrant row returned for the contact in
    ''' ViewState("contactId"), sets IsNewRecord to match, then reloads the violation list.
    ''' </summary>
    Private Sub LoadWarrant()
        Dim rdr As SqlDataReader
        Dim com As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        com.CommandText = "dbo.[Warrant_GetByContactID]"
        com.CommandType = CommandType.StoredProcedure
        com.Connection = conn

        com.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int, 4))

        ' Page_Load stores contactId before calling this. When Save_Click calls it, the value is
        ' the one stored on an earlier request.
        com.Parameters(0).Value = ViewState("contactId")

        Try
            conn.Open()
            ' CloseConnection ties the connection to the reader, so closing rdr also closes conn.
            rdr = com.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first row is read; any further rows are ignored.
            If rdr.HasRows Then
                rdr.Read()
                ViewState.Add("IsNewRecord", False)
                ' Columns are read by position, so the procedure's column order must match these
                ' indexes.
                If Not rdr(0) Is DBNull.Value Then : warrantID.Value = rdr.GetInt32(0) : End If
                If Not rdr(1) Is DBNull.Value Then : txtWarrant.Text = rdr.GetString(1) : End If
                If Not rdr(2) Is DBNull.Value Then : ddWarrantType.SelectedValue = rdr.GetInt32(2) : End If
                If Not rdr(3) Is DBNull.Value Then : ddStatus.SelectedValue = rdr.GetInt32(3) : End If
                If Not rdr(4) Is DBNull.Value Then : ddCourtName.SelectedValue = rdr.GetInt32(4).ToString() : End If
                If Not rdr(5) Is DBNull.Value Then : ddViolationType.SelectedValue = rdr.GetInt32(5) : End If
                If Not rdr(6) Is DBNull.Value Then : txtCounts.Text = rdr.GetInt32(6).ToString() : End If
                ' Column 7 is split across two controls: the short date goes to dateCourt and the
                ' time of day to timeCourt, so 2:30 PM becomes "14:30:00". Both go through CStr
                ' and DateTime.Parse, so they depend on the current culture.
                If Not rdr(7) Is DBNull.Value Then : dateCourt.xDate = DateTime.Parse(CStr(rdr(7))).ToShortDateString() : timeCourt.xDateTime = DateTime.Parse(CStr(rdr(7))).TimeOfDay.ToString : End If
                ' .Date drops any time part before the value reaches the date-only control.
                If Not rdr(8) Is DBNull.Value Then : dateIssued.xDate = rdr.GetDateTime(8).Date : End If
                If Not rdr(9) Is DBNull.Value Then : dateReceived.xDate = rdr.GetDateTime(9).Date : End If
                If Not rdr(10) Is DBNull.Value Then : txtDocket.Text = rdr.GetString(10) : End If
                If Not rdr(11) Is DBNull.Value Then : dateProcessed.xDate = rdr.GetDateTime(11).Date : End If
                If Not rdr(12) Is DBNull.Value Then : txtAgency.Text = rdr.GetString(12) : End If
                If Not rdr(13) Is DBNull.Value Then : txtJurisdiction.Text = rdr.GetString(13) : End If
                If Not rdr(14) Is DBNull.Value Then : txtComments.Text = rdr.GetString(14) : End If
                If Not rdr(15) Is DBNull.Value Then : txtORI.Text = rdr.GetString(15) : End If
                If Not rdr(16) Is DBNull.Value Then : txtORN.Text = rdr.GetString(16) : End If
                If Not rdr(17) Is DBNull.Value Then : txtOTN.Text = rdr.GetString(17) : End If
                If Not rdr(18) Is DBNull.Value Then : txtArrestedBy.Text = rdr.GetString(18) : End If
                If Not rdr(19) Is DBNull.Value Then : txtAssignedTo.Text = rdr.GetString(19) : End If
                If Not rdr(20) Is DBNull.Value Then : txtProsecutor.Text = rdr.GetString(20) : End If
                If Not rdr(21) Is DBNull.Value Then : txtProsPhone.Text = rdr.GetString(21) : End If
                ' Null columns leave a control untouched. After ClearFields that means blank
                ' defaults, but when called from Save_Click the user's typed values stay.
                If Not rdr(22) Is DBNull.Value Then : chbIsActive.Checked = rdr.GetBoolean(22) : End If
                If Not rdr(23) Is DBNull.Value Then : chbEnteredCIB.Checked = rdr.GetBoolean(23) : End If
                If Not rdr(24) Is DBNull.Value Then : ddCIBBy.SelectedValue = rdr.GetInt32(24) : End If
                If Not rdr(25) Is DBNull.Value Then : dateCancelledCIB.xDate = rdr.GetDateTime(25).Date : End If
                If Not rdr(26) Is DBNull.Value Then : txtAffidavit.Text = rdr.GetString(26) : End If
            Else
                ' With no row, the form keeps its current values and the next Save inserts.
                ViewState.Add("IsNewRecord", True)
            End If
            ' Closed before LoadViolationRepeator, which opens its own connection and reader.
            rdr.Close()
            LoadViolationRepeator()


        Finally
            ' rdr stays Nothing if Open or ExecuteReader throws, hence the check before closing.
            If Not rdr Is Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                End If
            End If
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the master page's group data, and when the group has violations clears
    ''' attViolation's selection to -1.
    ''' </summary>
    Private Sub Reload_LocationViolation()

        MPR.LoadGroupInfo()
        If MPR.HasGroupViolation Then
            attViolation.SelectedValue = -1


        End If
    End Sub
    Private Sub btnAddViolation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddViolation.Click
        Dim reportId As String
        Dim violationExistsId As Integer

        ' ViewState holds a Guid. Convert.ToString turns it into text, or into "" when the entry
        ' is absent, which the check below uses to skip the insert.
        reportId = Convert.ToString(Me.ViewState("reportid"))
        violationExistsId = -1

        If reportId <> "" Then
            Dim conn As New SqlConnection(Application("SQLConnectionString"))
            Dim com As New SqlCommand

            ' -1 means no violation has been chosen in the picker, so nothing is inserted.
            If Not attViolation.SelectedValue = -1 Then


                com.CommandText = "dbo.[ArrestReportViolationInsert]"
                com.CommandType = CommandType.StoredProcedure
                com.Connection = conn

                com.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
                com.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
                com.Parameters.Add(New SqlParameter("@fk_Violation", SqlDbType.Int, 4))
                com.Parameters.Add(New SqlParameter("@FineAmount", SqlDbType.Money, 8))
                com.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int, 4))

                ' The session user value is sent to an Int parameter.
                com.Parameters(0).Value = Session("userguid")
                com.Parameters(1).Value = New Guid(reportId)
                com.Parameters(2).Value = attViolation.SelectedValue
                ' The fine is parsed with CDbl in the current culture and rounded to 2 decimals,
                ' so "19.999" becomes 20.00. An empty box leaves the parameter unset, so the
                ' procedure's default is used.
                If Not attViolation.tbFineAmount.Text = "" Then
                    com.Parameters(3).Value = Math.Round(CDbl(attViolation.tbFineAmount.Text), 2)
                End If
                com.Parameters(4).Value = ddContact.SelectedValue
                Dim tempValue As Object
                Try
                    conn.Open()
                    ' ExecuteScalar returns the first column of the first row: Nothing when no row
                    ' comes back, and DBNull when that value is null. Both cases leave
                    ' violationExistsId at -1. The And is not short-circuiting, so both tests are
                    ' evaluated.
                    tempValue = com.ExecuteScalar()

                    If Not tempValue Is DBNull.Value And Not IsNothing(tempValue) Then
                        violationExistsId = tempValue
                    End If
                    conn.Close()
                Finally
                    If conn.State = ConnectionState.Open Then
                        conn.Close()
                    End If
                End Try
                ' Rebinding also clears the picker, so the same violation is not sent again on the
                ' next click.
                LoadViolationRepeator()

                ' Hidden once a violation has been added.
                RFV1.Visible = False

            End If

        End If
    End Sub
    ''' <summary>
    ''' Clears the violation picker, then binds every violation row for the selected contact. Only
    ''' the contact is passed, not the report id.
    ''' </summary>
    Public Sub LoadViolationRepeator()

        Dim count As Integer
        count = 0
        attViolation.SelectedText = ""
        attViolation.SelectedValue = -1
        attViolation.tbFineAmount.TextBox1.Text = ""
        Dim rdr As SqlDataReader
        Dim com As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        com.CommandText = "dbo.[ArrestReportViolationList]"
        com.CommandType = CommandType.StoredProcedure
        com.Connection = conn

        com.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int, 4))

        ' Uses the current selection. After Cancel this is -1, which matches no contact.
        com.Parameters("@fk_MasterName").Value = ddContact.SelectedValue

        Try
            conn.Open()
            rdr = com.ExecuteReader(CommandBehavior.CloseConnection)
            If rdr.HasRows Then
                ' Only an interim value: Page_PreRender later overwrites TextBox1 with the item
                ' count.
                TextBox1.Text = "Having Rows"

            Else
                TextBox1.Text = ""

            End If

            ' The repeater reads the rows during DataBind, so binding must finish before the
            ' reader is closed below.
            ViolationRepeator.DataSource = rdr
            ViolationRepeator.DataBind()

            rdr.Close()

        Finally
            If Not rdr Is Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                End If
            End If
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Delete removes one violation by the id carried in CommandArgument. Any command, Delete or
    ''' not, ends with the list being reloaded.
    ''' </summary>
    Public Sub ViolationRepeator_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles ViolationRepeator.ItemCommand
        If e.CommandName = "Delete" Then
            Dim reportId As Guid
            ' Delete requires a reportid stored in ViewState by Page_Load.
            reportId = New Guid(Me.ViewState("reportid").ToString)
            Dim com As New SqlCommand
            Dim conn As New SqlConnection(Application("SQLConnectionString"))

            com.CommandText = "dbo.[ArrestReportViolationDelete]"
            com.CommandType = CommandType.StoredProcedure
            com.Connection = conn

            com.Parameters.Add(New SqlParameter("@violationId", SqlDbType.Int, 4))

            ' CommandArgument is converted to Integer; text that is not numeric throws
            ' InvalidCastException.
            com.Parameters(0).Value = CType(e.CommandArgument, Integer)

            Try
                conn.Open()
                com.ExecuteNonQuery()
                conn.Close()
            Catch ex As SqlException
                Throw
            Finally
                If conn.State = ConnectionState.Open Then
                    conn.Close()
                End If
            End Try
        End If
        ' Reloads for every command, so the list and picker are reset even when no row was
        ' deleted.
        LoadViolationRepeator()
    End Sub

End Class
