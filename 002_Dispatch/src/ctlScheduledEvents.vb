''' <summary>
''' The scheduled events of the active group (Schedule Events in the main window): the list the
''' alert timer checks, and the editor of one event (clsScheduledEvent) with its time picked in
''' frmCalendar. The event types of the miscellaneous events are kept in frmEventType.
''' </summary>
Public Class ctlScheduledEvents
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents dgvEvents As System.Windows.Forms.DataGridView
    Friend WithEvents btnTime As System.Windows.Forms.Button
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents cbCallType As System.Windows.Forms.ComboBox
    Friend WithEvents cbCallSource As System.Windows.Forms.ComboBox
    Friend WithEvents cbPriority As System.Windows.Forms.ComboBox
    Friend WithEvents cbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents tbSpecificLocation As System.Windows.Forms.TextBox
    Friend WithEvents tbNotes As System.Windows.Forms.TextBox
    Friend WithEvents cbPreAlert As System.Windows.Forms.ComboBox
    Friend WithEvents chkRecurring As System.Windows.Forms.CheckBox
    Friend WithEvents cbRecurType As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEventTypes As System.Windows.Forms.Button

    ''' <summary>
    ''' The event being edited (0 for a new one) and its time.
    ''' </summary>
    Private _Schedule_ID As Integer
    ''' <summary>
    ''' The time starts as the moment the control is built. New_Event resets it to the current time,
    ''' and a double-clicked event replaces it with its stored time.
    ''' </summary>
    Private _Date_Time As DateTime = Now

    Public Sub New()
        pnlLayout = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        ' The grid is not docked; it flows inside pnlLayout at the size given to Layout_Helper.
        dgvEvents = New DataGridView With {.AllowUserToAddRows = False, .ReadOnly = True, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        btnTime = New Button
        lblTime = New Label
        cbCallType = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cbCallSource = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cbPriority = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cbLocation = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        tbSpecificLocation = New TextBox
        tbNotes = New TextBox
        cbPreAlert = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        chkRecurring = New CheckBox
        cbRecurType = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        btnSave = New Button
        btnNew = New Button
        btnDelete = New Button
        btnEventTypes = New Button
        Layout_Helper.Place(pnlLayout, dgvEvents, "dgvEvents", New Size(760, 200))
        Layout_Helper.Place(pnlLayout, btnTime, "btnTime", "Event Time...")
        Layout_Helper.Place(pnlLayout, lblTime, "lblTime", "")
        Layout_Helper.Place(pnlLayout, cbCallType, "cbCallType", New Size(160, 21))
        Layout_Helper.Place(pnlLayout, cbCallSource, "cbCallSource", New Size(160, 21))
        Layout_Helper.Place(pnlLayout, cbPriority, "cbPriority", New Size(120, 21))
        Layout_Helper.Place(pnlLayout, cbLocation, "cbLocation", New Size(200, 21))
        Layout_Helper.Place(pnlLayout, tbSpecificLocation, "tbSpecificLocation", New Size(200, 21))
        Layout_Helper.Place(pnlLayout, tbNotes, "tbNotes", New Size(300, 21))
        Layout_Helper.Place(pnlLayout, cbPreAlert, "cbPreAlert", New Size(120, 21))
        Layout_Helper.Place(pnlLayout, chkRecurring, "chkRecurring", "Recurring")
        Layout_Helper.Place(pnlLayout, cbRecurType, "cbRecurType", New Size(100, 21))
        Layout_Helper.Place(pnlLayout, btnSave, "btnSave", "Save")
        Layout_Helper.Place(pnlLayout, btnNew, "btnNew", "New")
        Layout_Helper.Place(pnlLayout, btnDelete, "btnDelete", "Delete")
        Layout_Helper.Place(pnlLayout, btnEventTypes, "btnEventTypes", "Event Types")
        Me.Controls.Add(pnlLayout)
        ' The control has a fixed starting size, and pnlLayout scrolls, because of AutoScroll,
        ' when its contents do not fit.
        Me.Size = New Size(800, 400)
    End Sub

#Region "Event Handling"
    Private Sub ctlScheduledEvents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Skipped in the designer, since the lookups read GlobalSettings and the loaded group
        ' data.
        If DesignMode Then Exit Sub
        Dim group As Integer = GlobalSettings.ActiveGroup.ID
        ' Lookup tables are keyed by group id and kind, e.g. group 7 reads the table "7:CallType".
        ' A name with no table gives Nothing, and the list is left without items.
        Bind(cbCallType, Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables(group & ":CallType"), "SecurityCallType", "pk_SecurityCallType")
        Bind(cbCallSource, Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables(group & ":CallSource"), "DispatchCallSource", "pk_DispatchCallSource")
        Bind(cbPriority, Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables(group & ":Priority"), "Priority", "pk_SecurityCallPriority")
        Bind(cbLocation, GlobalSettings.Master_Location_Table, "FullString", "pk_Location")
        ' The nine pre-alert entries sit at indexes 0 to 8. Save stores index + 1, so "5 Minutes"
        ' at index 1 is stored as 2.
        cbPreAlert.Items.AddRange(New Object() {"1 Minute", "5 Minutes", "15 Minutes", "30 Minutes", "45 Minutes", "1 Hour", "2 Hours", "3 Hours", "4 Hours"})
        ' The recurrence index is what Save stores: Daily 0, Weekly 1, Monthly 2.
        cbRecurType.Items.AddRange(New Object() {"Daily", "Weekly", "Monthly"})
        ' New_Event must run after both item lists are filled, because setting SelectedIndex to 0
        ' on an empty ComboBox throws.
        New_Event()
        Load_Events()
    End Sub

    Private Sub btnTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTime.Click
        Dim calendar As New frmCalendar
        ' The picker opens at the current event time; a cancel keeps that time, and lblTime is
        ' left unchanged.
        calendar.Master_Time = _Date_Time
        If calendar.ShowDialog() = DialogResult.OK Then
            _Date_Time = calendar.Master_Time
            lblTime.Text = _Date_Time.ToString
        End If
    End Sub

    ''' <summary>
    ''' Saves the event: a new one (Save_Event) or the one opened from the list (Update_Event).
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim scheduled As New clsScheduledEvent
        ' An existing event is loaded first, so any stored value not set below keeps its saved
        ' value; a new event starts from a fresh object.
        If _Schedule_ID <> 0 Then scheduled.Open_Event(_Schedule_ID)
        scheduled.Date_Time = _Date_Time
        scheduled.Call_Type = Selected(cbCallType)
        scheduled.Call_Source = Selected(cbCallSource)
        scheduled.Priority = Selected(cbPriority)
        scheduled.Location = Selected(cbLocation)
        scheduled.Specific_Location = tbSpecificLocation.Text
        scheduled.Notes = tbNotes.Text
        scheduled.Active_Group = GlobalSettings.ActiveGroup.ID
        ' With nothing selected, SelectedIndex is -1 and the stored value is 0; "1 Hour" at index
        ' 5 is stored as 6.
        scheduled.Pre_Alert = cbPreAlert.SelectedIndex + 1
        scheduled.Recurring = chkRecurring.Checked
        ' A non-recurring event stores -1 whatever the combo shows.
        scheduled.Recur_Type = If(chkRecurring.Checked, cbRecurType.SelectedIndex, -1)
        If _Schedule_ID = 0 Then
            ' The creation time is set only on a new event, as text in the current culture's
            ' format.
            scheduled.Date_Created = Now.ToString
            scheduled.Save_Event()
        Else
            scheduled.Update_Event(_Schedule_ID)
        End If
        ' After a save the editor is reset to a new event (id 0), so the next save creates a
        ' record rather than updating this one.
        New_Event()
        Load_Events()
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        New_Event()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgvEvents.SelectedRows.Count = 0 Then Exit Sub
        Dim scheduled As New clsScheduledEvent
        ' The event is deleted without a prompt. New_Event then clears _Schedule_ID, so a later
        ' Save cannot update the deleted id.
        scheduled.Delete_Event(CInt(dgvEvents.SelectedRows(0).Cells("pk_Schedule").Value))
        New_Event()
        Load_Events()
    End Sub

    Private Sub btnEventTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEventTypes.Click
        Dim types As New frmEventType
        types.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the event double-clicked in the list in the editor.
    ''' </summary>
    Private Sub dgvEvents_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvEvents.DoubleClick
        If dgvEvents.SelectedRows.Count = 0 Then Exit Sub
        Dim scheduled As New clsScheduledEvent
        scheduled.Open_Event(CInt(dgvEvents.SelectedRows(0).Cells("pk_Schedule").Value))
        ' The id is taken from the loaded object, so the next Save calls Update_Event on this
        ' record.
        _Schedule_ID = scheduled.Schedule_ID
        _Date_Time = scheduled.Date_Time
        lblTime.Text = _Date_Time.ToString
        cbCallType.SelectedValue = scheduled.Call_Type
        cbCallSource.SelectedValue = scheduled.Call_Source
        cbPriority.SelectedValue = scheduled.Priority
        cbLocation.SelectedValue = scheduled.Location
        tbSpecificLocation.Text = scheduled.Specific_Location
        tbNotes.Text = scheduled.Notes
        ' This reverses the save mapping: stored 2 selects index 1, "5 Minutes". A stored 0 would
        ' give -1, which Math.Max lifts to index 0.
        cbPreAlert.SelectedIndex = Math.Max(scheduled.Pre_Alert - 1, 0)
        chkRecurring.Checked = scheduled.Recurring
        ' A stored -1 for a non-recurring event is lifted to index 0 (Daily), while chkRecurring
        ' shows it is off.
        cbRecurType.SelectedIndex = Math.Max(scheduled.Recur_Type, 0)
    End Sub
#End Region

#Region "Private Functions"
    Private Sub Load_Events()
        ' No parameters are passed, unlike Save, which sets Active_Group on the event.
        dgvEvents.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_Scheduling_GetList", New ArrayList)
    End Sub

    ''' <summary>
    ''' The four bound lists are not reset, so a new event keeps the last call type, source,
    ''' priority and location chosen.
    ''' </summary>
    Private Sub New_Event()
        _Schedule_ID = 0
        _Date_Time = Now
        lblTime.Text = _Date_Time.ToString
        tbSpecificLocation.Text = ""
        tbNotes.Text = ""
        cbPreAlert.SelectedIndex = 0
        chkRecurring.Checked = False
        cbRecurType.SelectedIndex = 0
    End Sub

    Private Shared Sub Bind(ByVal list As ComboBox, ByVal table As DataTable, ByVal display As String, ByVal value As String)
        list.DataSource = table
        list.DisplayMember = display
        list.ValueMember = value
    End Sub

    Private Shared Function Selected(ByVal list As ComboBox) As Integer
        ' No selection gives 0. Otherwise the bound key value is converted with CInt.
        Return If(list.SelectedValue Is Nothing, 0, CInt(list.SelectedValue))
    End Function
#End Region

End Class
