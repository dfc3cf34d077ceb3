' Shows and edits one security or quick call and its related tabs. Load_Call creates a
' Security_Call and loads it by id, binds the combo boxes to per-group tables in
' Group_Generic_Call_DataSet, copies the call into the controls, sets the read-only state from
' GlobalSettings, then docks the tab controls and fills them through Load_Parts. Save_Call does
' the reverse: it copies the controls into the call, stores it, and calls Load_Parts again.
' Active_Call is Nothing until Load_Call runs, so the members that use it depend on Load_Call
' having run first. Field captions are TextBoxes filled from MasterLabelData, and editing one in
' place writes it to DispatchLabelTitles through Update_Label.
Option Strict Off
Imports Dispatch.frmMain
Imports Dispatch.frmTemplateForm
Imports Keyoti.RapidSpell
Imports System.Runtime.InteropServices
Imports Dispatch.classActiveIncidentData_V2
Imports Dispatch.Group_Generic_Call_Data
Imports Crownwood.Magic.Controls
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CJisApi
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Office.Interop
Imports Dispatch.CadHelper
Imports Dispatch.EsriHelper
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCall
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is only set when the form holds non-visual components, so it can be Nothing
        ' here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents tbCallSourceA As System.Windows.Forms.TextBox
    Friend WithEvents cbCallSource As System.Windows.Forms.ComboBox
    Friend WithEvents cbInitialCallType As System.Windows.Forms.ComboBox
    Friend WithEvents tbInitialCallTypeA As System.Windows.Forms.TextBox
    Friend WithEvents cbFinalCallType As System.Windows.Forms.ComboBox
    Friend WithEvents tbFinalCallTypeA As System.Windows.Forms.TextBox
    Friend WithEvents cbPriority As System.Windows.Forms.ComboBox
    Friend WithEvents cbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents gbComplainantInfromation As System.Windows.Forms.GroupBox
    Friend WithEvents RapidSpellAsYouType_Notes As Keyoti.RapidSpell.RapidSpellAsYouType
    Friend WithEvents RapidSpellAsYouType_ConfidentialNotes As Keyoti.RapidSpell.RapidSpellAsYouType
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ro_cbCallSource As System.Windows.Forms.Label
    Friend WithEvents ro_tbCallSourceA As System.Windows.Forms.Label
    Friend WithEvents ro_cbFinalCallSource As System.Windows.Forms.Label
    Friend WithEvents ro_tbFinalCallSourceA As System.Windows.Forms.Label
    Friend WithEvents ro_tbInitialCallSourceA As System.Windows.Forms.Label
    Friend WithEvents ro_cbInitialCallSource As System.Windows.Forms.Label
    Friend WithEvents ro_cbPriority As System.Windows.Forms.Label
    Friend WithEvents ro_cbGroup As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds the call's creation time: Load_Call writes Creation_Time into it and Save_Call reads
    ''' it back.
    ''' </summary>
    Friend WithEvents dtpDateTime As CustomDateTimePicker
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnPolicy As System.Windows.Forms.Button
    Friend WithEvents pnlNotes As System.Windows.Forms.Panel
    Friend WithEvents pnlCall As System.Windows.Forms.Panel
    Friend WithEvents btnNotes_SpellCheck As System.Windows.Forms.Button
    Friend WithEvents btnNotes_Timestamp As System.Windows.Forms.Button
    Friend WithEvents btnConfNotes_SpellCheck As System.Windows.Forms.Button
    Friend WithEvents btnConfNotes_Timestamp As System.Windows.Forms.Button
    Friend WithEvents RapidSpellAYTDialogCoupler As Keyoti.RapidSpell.RapidSpellAYTDialogCoupler
    Friend WithEvents Timer_LoadCall As System.Windows.Forms.Timer
    Friend WithEvents tmrSaving As System.Windows.Forms.Timer
    Friend WithEvents tbLocation2 As System.Windows.Forms.TextBox
    Friend WithEvents tbMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents tbFirstName As System.Windows.Forms.TextBox
    Friend WithEvents tbLastName As System.Windows.Forms.TextBox
    Friend WithEvents tbPhone As System.Windows.Forms.TextBox
    Friend WithEvents tbSpecificLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblDispatchNumber As System.Windows.Forms.Label
    ''' <summary>
    ''' Visible only while GlobalSettings.Call_Locked is set, and then shows the name of the
    ''' dispatcher who is editing the call.
    ''' </summary>
    Friend WithEvents lblReadOnly As System.Windows.Forms.Label
    Friend WithEvents lblReportReference As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Started by Start_Mobile_Notification_Timer with a 30-second interval.
    ''' </summary>
    Friend WithEvents tmrMobileNotes As System.Windows.Forms.Timer
    Friend WithEvents btnSilentDisatch As System.Windows.Forms.Button
    Friend WithEvents tmrSilentDispatch As System.Windows.Forms.Timer
    Friend WithEvents tmrMobileTimes As System.Windows.Forms.Timer
#End Region

    Friend WithEvents cbReviewed As System.Windows.Forms.CheckBox
    Friend WithEvents cbNoOfficers As System.Windows.Forms.CheckBox
    Friend WithEvents scCall As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Tab_Control_Call As Global.Dispatch.CustomTabControl
    Friend WithEvents Tab_Page_Dispatched_Officers As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Page_Call_Info As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Page_External_Agency_Contacts As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Page_Incident_Contacts As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Page_Vehicles As System.Windows.Forms.TabPage
    Friend WithEvents ctlTreeLocation As Global.Dispatch.ctlTree
    ''' <summary>
    ''' These TextBoxes act as field captions. frmCall_Load fills them from MasterLabelData, and
    ''' double-clicking one makes it editable in place.
    ''' </summary>
    Friend WithEvents labelNotes As System.Windows.Forms.TextBox
    Friend WithEvents labelConfidentialNotes As System.Windows.Forms.TextBox
    Friend WithEvents labelInitialCallType As System.Windows.Forms.TextBox
    Friend WithEvents labelFinalCallType As System.Windows.Forms.TextBox
    Friend WithEvents labelCallSource As System.Windows.Forms.TextBox
    Friend WithEvents labelGroup As System.Windows.Forms.TextBox
    Friend WithEvents labelPriority As System.Windows.Forms.TextBox
    Friend WithEvents labelDispatchNumber As System.Windows.Forms.TextBox
    Friend WithEvents labelReportReference As System.Windows.Forms.TextBox
    Friend WithEvents labelReportingLocation As System.Windows.Forms.TextBox
    Friend WithEvents labelReportingPhone As System.Windows.Forms.TextBox
    Friend WithEvents labelReportingLastName As System.Windows.Forms.TextBox
    Friend WithEvents labelReportingMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents labelReportingFirstName As System.Windows.Forms.TextBox
    Friend WithEvents labelSpecificLocation As System.Windows.Forms.TextBox
    Friend WithEvents labelLocation As System.Windows.Forms.TextBox
    Friend WithEvents ctlAddress As Global.Dispatch.ctlAddress
    Friend WithEvents rtbNotes As Keyoti.RapidSpell.AYTRichTextBox
    Friend WithEvents rtbConfidentialNotes As Keyoti.RapidSpell.AYTRichTextBox
    Friend WithEvents chkNotAvailable As System.Windows.Forms.CheckBox

    Private lv As New ListView

    Private _Location As Integer
    Private _isLoading As Boolean
    Private _Loading_Generic_Data As Boolean
#Region " Loading Variables "
    Private _Sync_Data As Boolean
#End Region
#Region " Call_Security "
    ''' <summary>
    ''' Replaced with a new Security_Call on each Load_Call, so nothing from a call shown earlier is
    ''' kept.
    ''' </summary>
    Private Active_Call As Security_Call
#End Region
#Region " Call Taking Tabs Variables "
    Public Dispatched_Officers As New ctlDispatchedOfficers
    Private External_Agency_Contacts As New ctlExternalAgencyContactList
    Private Incident_Contacts As New ctlIncidentContacts
    Private Vehicles As New ctlVehicles
    Private Call_Information As New ctlCallInformation
#End Region
#Region " Call Information Tab Variables "
    Private _Policy As String
#End Region
    Private _Officers_Showing As Boolean
    Private _ActiveCallDateTime As String
    ''' <summary>
    ''' True only while Load_Call runs, from its first statement to its last.
    ''' </summary>
    Private _Loading_Call As Boolean = False
    Private Advanced_Notes As New ctlAdvancedNotes
    Private _Disposition_Id As Integer

    Private ReturnValue As String = ""
    Private _Full_Notes As Boolean
    Private _Current_Splitter_Location As Integer
    Private _Call_Category As String = ""
    ''' <summary>
    ''' 1 by default, set to 0 while chkNotAvailable is checked.
    ''' </summary>
    Private _Available_For_Dispatch As Integer = 1
    Private _DailyEventLog_Synopsis As String = ""
    Private _Abr_Call_Source_Selection As Boolean
    Private _Abr_Call_Type_Initial_Selection As Boolean
    Private _Abr_Call_Type_Final_Selection As Boolean

    ''' <summary>
    ''' GetKeyState is the Win32 call for a key's state, and VK_TAB is the virtual-key code of the
    ''' Tab key.
    ''' </summary>
    Private Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Integer
    Private Const VK_TAB As Integer = &H9
    Dim xType As String

    Public Sub New()
        InitializeComponent()
    End Sub


#Region " Call "
    ''' <summary>
    ''' The call shown in this window.
    ''' </summary>
    Public ReadOnly Property ActiveCall As Security_Call
        Get
            Return Active_Call
        End Get
    End Property

    ''' <summary>
    ''' "Security" for a security call, "Quick" for a quick (status) call.
    ''' </summary>
    Public Property Call_Category As String
        Get
            Return _Call_Category
        End Get
        Set(ByVal value As String)
            _Call_Category = value
        End Set
    End Property

    ''' <summary>
    ''' 1 while the officers of this call stay available for dispatch, 0 otherwise (chkNotAvailable).
    ''' </summary>
    Public ReadOnly Property Available_For_Dispatch As Integer
        Get
            Return _Available_For_Dispatch
        End Get
    End Property

    Public ReadOnly Property Has_Officers_Dispatched As Boolean
        Get
            ' True once the dispatched-officers grid holds at least one row.
            Return Dispatched_Officers.dgvDispatchedOfficers.RowCount > 0
        End Get
    End Property

    ''' <summary>
    ''' Starts the timer that looks for the officers' mobile acknowledgements of this call.
    ''' </summary>
    Public Sub Start_Mobile_Notification_Timer()
        ' 30000 ms is 30 seconds between ticks.
        tmrMobileNotes.Interval = 30000
        tmrMobileNotes.Start()
    End Sub

    ''' <summary>
    ''' Shows the call with this id, or a new call of the active group for 0.
    ''' </summary>
    Public Sub Load_Call(ByVal callId As Integer)
        _Loading_Call = True
        ' A fresh call object, so no field of a previously shown call can carry over.
        Active_Call = New Security_Call
        _Call_Category = "Security"
        ' The call's group is preset to the active group. For a new call (id 0) it keeps this
        ' group.
        Dim group As Integer = GlobalSettings.ActiveGroup.ID
        Active_Call.Group_ID = group
        ' Only a new call clears the lock here. For an existing id, the lock stays as
        ' GlobalSettings holds it after Active_Call.Load_Call.
        If callId <> 0 Then Active_Call.Load_Call(callId) Else GlobalSettings.Call_Locked = False
        ' The lookup table names are built from the active group. For example, group 7 gives
        ' "7:QuickCallType" for a quick call and "7:CallType" otherwise.
        Dim callTypes As String = group & If(Active_Call.Is_Quick_Call, ":QuickCallType", ":CallType")
        ' A stored quick call switches the category from the "Security" default to "Quick".
        If Active_Call.Is_Quick_Call Then _Call_Category = "Quick"
        ' Published globally so other code can find the report of the call being shown.
        GlobalSettings.Active_Report_ID = Active_Call.Report_ID
        ' Bind_List leaves every list unselected. The With block below then selects the stored
        ' values.
        Bind_List(cbCallSource, group & ":CallSource", "DispatchCallSource", "pk_DispatchCallSource")
        Bind_List(cbInitialCallType, callTypes, "Combined", "pk_SecurityCallType")
        Bind_List(cbFinalCallType, callTypes, "Combined", "pk_SecurityCallType")
        Bind_List(cbPriority, group & ":Priority", "Priority", "pk_SecurityCallPriority")
        cbGroups.DataSource = GlobalSettings.SelectedGroupList
        cbGroups.DisplayMember = "Group"
        cbGroups.ValueMember = "pk_Group"
        ' The group list comes from the user's selected groups, and the call's group is chosen in
        ' it.
        cbGroups.SelectedValue = Active_Call.Group_ID
        With Active_Call
            ' Zero means nothing was stored. For example, a new call has source 0, so cbCallSource
            ' keeps the -1 selection Bind_List set.
            If .Call_Source <> 0 Then cbCallSource.SelectedValue = .Call_Source
            If .Initial_Call_Type_ID <> 0 Then cbInitialCallType.SelectedValue = .Initial_Call_Type_ID
            If .Final_Call_Type_ID <> 0 Then cbFinalCallType.SelectedValue = .Final_Call_Type_ID
            If .Priority <> 0 Then cbPriority.SelectedValue = .Priority
            dtpDateTime.Value = .Creation_Time
            tbLocation2.Text = .Location
            tbSpecificLocation.Text = .Specific_Location
            tbFirstName.Text = .Reporting_First_Name
            tbMiddleName.Text = .Reporting_Middle_Name
            tbLastName.Text = .Reporting_Last_Name
            tbPhone.Text = .Reporting_Phone
            rtbNotes.Text = .Notes
            rtbConfidentialNotes.Text = .Confidential_Notes
            lblDispatchNumber.Text = .Dispatch_Number
        End With
        ' The read-only label appears only for a locked call, not for a call that is merely being
        ' reviewed.
        lblReadOnly.Visible = GlobalSettings.Call_Locked
        If GlobalSettings.Call_Locked Then lblReadOnly.Text = "Read only: " & GlobalSettings.Active_Editor_Name
        ' Fields are disabled when the call is locked or is being reviewed. For example, Reviewing
        ' True and Call_Locked False disables the fields while lblReadOnly stays hidden.
        GlobalSettings.Read_Only = GlobalSettings.Call_Locked OrElse GlobalSettings.Reviewing
        ' Only these fields follow Read_Only. The tabs, the notes panel and the buttons are not in
        ' this list and stay enabled.
        For Each field As Control In New Control() {cbCallSource, cbInitialCallType, cbFinalCallType, cbPriority, cbGroups, dtpDateTime, tbLocation2, tbSpecificLocation, tbFirstName, tbMiddleName, tbLastName, tbPhone, rtbNotes, rtbConfidentialNotes}
            field.Enabled = Not GlobalSettings.Read_Only
        Next
        Tab_Page_Dispatched_Officers.Controls.Add(Dispatched_Officers)
        Dispatched_Officers.Dock = DockStyle.Fill
        ' Officers are loaded only for a stored call. A new call starts with an empty grid.
        If callId <> 0 Then Dispatched_Officers.Load_Data(callId)
        ' Each tab page is paired with its control, and the loop adds and docks each one in the
        ' same way.
        For Each part As KeyValuePair(Of TabPage, Control) In New Dictionary(Of TabPage, Control) From {
                {Tab_Page_Call_Info, Call_Information}, {Tab_Page_Incident_Contacts, Incident_Contacts},
                {Tab_Page_External_Agency_Contacts, External_Agency_Contacts}, {Tab_Page_Vehicles, Vehicles}}
            part.Key.Controls.Add(part.Value)
            part.Value.Dock = DockStyle.Fill
        Next
        ' Attaches each as-you-type spell checker to its own notes box. The spell-check buttons
        ' then toggle these checkers.
        RapidSpellAsYouType_Notes.TextComponent = rtbNotes
        RapidSpellAsYouType_ConfidentialNotes.TextComponent = rtbConfidentialNotes
        pnlNotes.Controls.Add(Advanced_Notes)
        Advanced_Notes.Dock = DockStyle.Fill
        ' Runs after all the parts are docked, so each part is filled only once it is on its tab.
        Load_Parts()
        ' Applied last, so the theme also reaches the controls added above.
        Apply_Theme(Me)
        _Loading_Call = False
    End Sub

    ''' <summary>
    ''' Fills the call's tabs and notes from the stored call (after loading and after saving).
    ''' </summary>
    Private Sub Load_Parts()
        ' Only Call_Information and Advanced_Notes are passed the call's ID. Save_Call runs this
        ' again so the parts show the data as it was stored.
        Call_Information.Load_Data(Active_Call.ID)
        Incident_Contacts.Load_Data()
        External_Agency_Contacts.Load_Data()
        Vehicles.Load_Data()
        Advanced_Notes.Load_Data(Active_Call.ID)
    End Sub

    ''' <summary>
    ''' Makes the new call a quick call: it is saved as one and takes the group's quick call types.
    ''' </summary>
    Public Sub Set_Quick_Call()
        ' Only the two call-type lists are rebound, and Bind_List clears their selection. Call
        ' source, priority and group are left as they are. Active_Call must already exist, so
        ' Load_Call has to run first.
        Active_Call.Is_Quick_Call = True
        _Call_Category = "Quick"
        Bind_List(cbInitialCallType, Active_Call.Group_ID & ":QuickCallType", "Combined", "pk_SecurityCallType")
        Bind_List(cbFinalCallType, Active_Call.Group_ID & ":QuickCallType", "Combined", "pk_SecurityCallType")
    End Sub

    Private Sub Bind_List(ByVal list As ComboBox, ByVal table As String, ByVal display As String, ByVal value As String)
        ' When the table is missing, the combo keeps whatever source it had before and nothing is
        ' changed.
        If Not Group_Generic_Call_DataSet.Tables.Contains(table) Then Exit Sub
        list.DataSource = Group_Generic_Call_DataSet.Tables(table)
        list.DisplayMember = display
        list.ValueMember = value
        ' Clearing to -1 stops binding from selecting the first row on its own, so only an
        ' explicit SelectedValue chooses an item.
        list.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Writes the fields into the call and stores it.
    ''' </summary>
    Public Sub Save_Call()
        ' A locked call is neither written nor refreshed: the method returns before touching
        ' Active_Call or Load_Parts.
        If GlobalSettings.Call_Locked Then Exit Sub
        With Active_Call
            ' With no group selected, the active group is used. The other lists fall back to 0,
            ' the same "none" value Load_Call skips when it selects items.
            .Group_ID = If(cbGroups.SelectedValue Is Nothing, GlobalSettings.ActiveGroup.ID, CInt(cbGroups.SelectedValue))
            .Call_Source = If(cbCallSource.SelectedValue Is Nothing, 0, CInt(cbCallSource.SelectedValue))
            .Initial_Call_Type_ID = If(cbInitialCallType.SelectedValue Is Nothing, 0, CInt(cbInitialCallType.SelectedValue))
            .Final_Call_Type_ID = If(cbFinalCallType.SelectedValue Is Nothing, 0, CInt(cbFinalCallType.SelectedValue))
            .Priority = If(cbPriority.SelectedValue Is Nothing, 0, CInt(cbPriority.SelectedValue))
            ' The initial call type's text is stored next to its id. It is the combo's Text, not a
            ' lookup of the selected row.
            .Security_Initial_Call_Type = cbInitialCallType.Text
            .Creation_Time = dtpDateTime.Value
            .Location = tbLocation2.Text
            .Specific_Location = tbSpecificLocation.Text
            .Reporting_First_Name = tbFirstName.Text
            .Reporting_Middle_Name = tbMiddleName.Text
            .Reporting_Last_Name = tbLastName.Text
            .Reporting_Phone = tbPhone.Text
            .Notes = rtbNotes.Text
            .Confidential_Notes = rtbConfidentialNotes.Text
            ' The dispatch number is shown again after the store, so the label shows what
            ' Save_Call leaves in Dispatch_Number.
            .Save_Call()
            lblDispatchNumber.Text = .Dispatch_Number
        End With
        ' Republished after the save, because the report key is read from the call once more.
        GlobalSettings.Active_Report_ID = Active_Call.Report_ID
        Load_Parts()
    End Sub

    Private Sub chkNotAvailable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNotAvailable.CheckedChanged
        ' Checked gives 0 and unchecked gives 1, the value Available_For_Dispatch reports.
        _Available_For_Dispatch = If(chkNotAvailable.Checked, 0, 1)
    End Sub

    ''' <summary>
    ''' Clicking the report reference makes the call's report (frmCreateReport): the chosen officer,
    ''' report type and new reference number become the call's report (ReportNew, keyed by the call's
    ''' report key), whose number is shown; a call whose report was made shows its number (the call's
    ''' own report, which its save made with the dispatch number, becomes the chosen one).
    ''' </summary>
    Private Sub lblReportReference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblReportReference.Click
        ' An unsaved call (ID 0) has nothing to look up, so the click does nothing.
        If Active_Call.ID = 0 Then Exit Sub
        Dim params As New ArrayList
        ' Each parameter is an array of name, SQL type, size and value, the form Data_Fetcher
        ' takes here.
        params.Add(New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 16, Active_Call.Report_ID})
        Dim existing As DataTable = Data_Fetcher.Get_Data("ReportTrackingNumberGet", params)
        ' A report number that exists and differs from the dispatch number is only shown. With no
        ' row, or with a number equal to the dispatch number, the dialog opens. For example,
        ' dispatch "D100" with stored "D100" opens the dialog, while a stored "R55" just shows
        ' R55.
        If existing.Rows.Count > 0 AndAlso existing.Rows(0)("ReferenceNumber").ToString <> Active_Call.Dispatch_Number Then
            lblReportReference.Text = existing.Rows(0)("ReferenceNumber").ToString
            Exit Sub
        End If
        Dim create As New frmCreateReport
        create.Officer_List.Load_Dispatched_Officer_List(Active_Call.ID)
        ' The final call type is preferred, and the initial one is used while the final one is 0.
        create.Report_CallType = If(Active_Call.Final_Call_Type_ID <> 0, Active_Call.Final_Call_Type_ID, Active_Call.Initial_Call_Type_ID)
        ' Cancelling writes nothing and leaves the label unchanged.
        If create.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The list is reused for the second call, so the lookup's parameter must be cleared first.
        params.Clear()
        params.Add(New Object() {"@fk_User", SqlDbType.Int, 4, create.Report_Officer})
        params.Add(New Object() {"@pk_Report", SqlDbType.UniqueIdentifier, 16, Active_Call.Report_ID})
        params.Add(New Object() {"@fk_ReportType", SqlDbType.Int, 4, create.Report_Type})
        params.Add(New Object() {"@fk_Group", SqlDbType.Int, 4, Active_Call.Group_ID})
        params.Add(New Object() {"@ReferenceNumber", SqlDbType.VarChar, 50, create.Reference_Number})
        Data_Fetcher.Execute("ReportNew", params)
        ' Shows the number entered in the dialog, the same one sent to ReportNew.
        lblReportReference.Text = create.Reference_Number
    End Sub
#End Region

#Region " Window "
    ''' <summary>
    ''' The field captions come from DispatchLabelTitles (MasterLabelData): a caption's custom text,
    ''' else its default. They read as labels until double-clicked.
    ''' </summary>
    Private Sub frmCall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without MasterLabelData, every caption keeps its designer text.
        If Not Group_Generic_Call_DataSet.Tables.Contains("MasterLabelData") Then Exit Sub
        For Each row As DataRow In Group_Generic_Call_DataSet.Tables("MasterLabelData").Rows
            ' The row's Label is a control name, and the search goes through nested containers as
            ' well as the form's own controls.
            Dim caption() As Control = Me.Controls.Find(row("Label").ToString, True)
            ' Rows that name no control, or a control that is not a TextBox, are skipped.
            If caption.Length = 0 OrElse TypeOf caption(0) IsNot TextBox Then Continue For
            ' A DBNull custom value falls back to DefaultValue. For example, a row with
            ' CustomValue DBNull and DefaultValue "Location" shows "Location".
            caption(0).Text = If(row("CustomValue") Is DBNull.Value, row("DefaultValue"), row("CustomValue")).ToString
            ' Read-only makes the caption act as a label until a double-click unlocks it.
            CType(caption(0), TextBox).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' The call's tabs take the window's width.
    ''' </summary>
    Private Sub frmCall_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Resize can fire while the form is still being built, before the tab control is assigned.
        If Tab_Control_Call Is Nothing Then Exit Sub
        ' A 30-pixel margin is kept, with a floor of 320. For example, a width of 1000 gives 970,
        ' and a width of 300 gives 320.
        Tab_Control_Call.Width = Math.Max(320, Me.ClientSize.Width - 30)
    End Sub

    ''' <summary>
    ''' Puts the time and the dispatcher at the caret of the notes.
    ''' </summary>
    Private Sub Insert_Timestamp(ByVal notes As TextBoxBase)
        ' SelectedText replaces any selection, or inserts at the caret, with text like "<formatted
        ' time> <user name>: ".
        notes.SelectedText = UserSettings.Format_DateTime(Now.ToString) & " " & GlobalSettings.UserName & ": "
        ' Focus returns to the notes so typing can go on right after the stamp.
        notes.Focus()
    End Sub

    Private Sub btnNotes_Timestamp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNotes_Timestamp.Click
        Insert_Timestamp(rtbNotes)
    End Sub

    ''' <summary>
    ''' Spell Check turns the underlining of unknown words in the notes on or off.
    ''' </summary>
    Private Sub btnNotes_SpellCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNotes_SpellCheck.Click
        ' Each click flips the setting, so clicking twice restores the previous state.
        RapidSpellAsYouType_Notes.CheckAsYouType = Not RapidSpellAsYouType_Notes.CheckAsYouType
    End Sub

    Private Sub btnConfNotes_SpellCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfNotes_SpellCheck.Click
        RapidSpellAsYouType_ConfidentialNotes.CheckAsYouType = Not RapidSpellAsYouType_ConfidentialNotes.CheckAsYouType
    End Sub

    Private Sub btnConfNotes_Timestamp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfNotes_Timestamp.Click
        Insert_Timestamp(rtbConfidentialNotes)
    End Sub
#End Region



	''' <summary>
	''' Leaving the caption ends editing: it becomes read-only again, takes back the call colours,
	''' and its text is stored.
	''' </summary>
	Private Sub labelReportingLocation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelReportingLocation.LostFocus
		labelReportingLocation.ReadOnly = True
		labelReportingLocation.BackColor = UserSettings.Call_Background_Color
		labelReportingLocation.ForeColor = UserSettings.Call_Font_Color
		Update_Label("labelReportingLocation", labelReportingLocation.Text)
	End Sub

	''' <summary>
	''' A double-click unlocks the caption, and the LawnGreen background marks it as being edited.
	''' </summary>
	Private Sub labelLocation_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelLocation.DoubleClick
		labelLocation.ReadOnly = False
		labelLocation.BackColor = Color.LawnGreen
		labelLocation.ForeColor = Color.Black
	End Sub

	''' <summary>
	''' Enter commits the caption but keeps focus on it. When focus later leaves, LostFocus stores
	''' the same text again.
	''' </summary>
	Private Sub labelLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelLocation.KeyDown
		If e.KeyCode = Keys.Return Then
			labelLocation.ReadOnly = True
			labelLocation.BackColor = UserSettings.Call_Background_Color
			labelLocation.ForeColor = UserSettings.Call_Font_Color
			Update_Label("labelLocation", labelLocation.Text)
		End If
	End Sub

	Private Sub labelLocation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelLocation.LostFocus
		labelLocation.ReadOnly = True
		labelLocation.BackColor = UserSettings.Call_Background_Color
		labelLocation.ForeColor = UserSettings.Call_Font_Color
		Update_Label("labelLocation", labelLocation.Text)
	End Sub

	''' <summary>
	''' Stores a caption's custom text and updates the cached MasterLabelData, so the next
	''' frmCall_Load shows it without reloading. Single quotes are doubled inside the SQL literals.
	''' For example, O'Brien becomes 'O''Brien'.
	''' </summary>
	Private Sub Update_Label(ByVal label As String, ByVal val As String)
		Dim params As New ArrayList
		Dim strSQL As String = ""

		strSQL += "UPDATE DispatchLabelTitles SET CustomValue = '" & Replace(val, "'", "''") & "' WHERE Label = '" & Replace(label, "'", "''") & "'"

		' The whole statement is passed as one text parameter with the largest size, so long
		' captions are not cut off.
		params.Add(New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, strSQL})
		Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", params)

		' Every cached row with this label is updated, not only the first one.
		For Each row As DataRow In Group_Generic_Call_DataSet.Tables("MasterLabelData").Rows
			' Option Strict Off lets the Object field be compared with a String here.
			If row("Label") = label Then
				row("CustomValue") = val
			End If
		Next
	End Sub
End Class
