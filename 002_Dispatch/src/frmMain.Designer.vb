Partial Public Class frmMain

    'NOTE: The following procedure is required by the Windows Form Designer
    'Menus and tool bar on top, status bar below; the left side holds the four call lists (tabs)
    'above the open call, the right side the officers.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_New = New System.Windows.Forms.ToolStripButton()
        Me.tsslCurrentUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslActiveGroup = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslSupervisor = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UserSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsslMultiGroups = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.tmrClock = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripButton_Save = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Complete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Print = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Reports = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Search = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Shift = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Settings = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Exit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShiftSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManageDispatchEmployeesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShiftSetupToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripClock = New System.Windows.Forms.Label()
        Me.ToolStripButton_Reopen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Logout = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Close = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Delete = New System.Windows.Forms.ToolStripButton()
        Me.tsslActive = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslPending = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslHistoric = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ThemesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tslCallStatus = New System.Windows.Forms.Label()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.SandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MintSteelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KhakiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tmrAlert = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ScheduleEventsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSaving = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.SendTextMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrLicense = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Review = New System.Windows.Forms.ToolStripButton()
        Me.tabControl = New Dispatch.CustomTabControl()
        Me.tabActivePanel = New System.Windows.Forms.TabPage()
        Me.tabPendingPanel = New System.Windows.Forms.TabPage()
        Me.tabHistoryPanel = New System.Windows.Forms.TabPage()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.tmrActiveCallsRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPendingCallsRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.tmrActiveOfficersRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.MiscellaneousCallLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrMobileAcknowledge = New System.Windows.Forms.Timer(Me.components)
        Me.tabQuickPanel = New System.Windows.Forms.TabPage()
        Me.SecurityCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Quick = New System.Windows.Forms.ToolStripButton()
        Me.tmrSessionCheck = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.SuspendLayout()
        Me.FileToolStripMenuItem.Text = "&File"
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewCallToolStripMenuItem, Me.SecurityCallToolStripMenuItem, Me.QuickCallToolStripMenuItem, Me.SaveCallToolStripMenuItem, Me.CloseCallToolStripMenuItem, Me.PrintCallToolStripMenuItem, Me.DeleteCallToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.EditToolStripMenuItem.Text = "&Edit"
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserSettingsToolStripMenuItem, Me.ThemesToolStripMenuItem, Me.ToolStripSeparator2, Me.GroupSettingsToolStripMenuItem, Me.ShiftSetupToolStripMenuItem, Me.ShiftSetupToolStripMenuItem1, Me.ManageDispatchEmployeesToolStripMenuItem, Me.ScheduleEventsToolStripMenuItem, Me.SendTextMessageToolStripMenuItem, Me.MiscellaneousCallLogToolStripMenuItem})
        Me.SearchToolStripMenuItem.Text = "&Search"
        Me.HelpToolStripMenuItem.Text = "&Help"
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.NewCallToolStripMenuItem.Text = "&New Call"
        Me.SecurityCallToolStripMenuItem.Text = "Security Call"
        Me.QuickCallToolStripMenuItem.Text = "Quick Call"
        Me.SaveCallToolStripMenuItem.Text = "&Save Call"
        Me.CloseCallToolStripMenuItem.Text = "&Close Call"
        Me.PrintCallToolStripMenuItem.Text = "&Print Call"
        Me.DeleteCallToolStripMenuItem.Text = "&Delete Call"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        Me.UserSettingsToolStripMenuItem.Text = "User Settings"
        Me.ThemesToolStripMenuItem.Text = "Themes"
        Me.DefaultToolStripMenuItem.Text = "Default"
        Me.SandToolStripMenuItem.Text = "Sand"
        Me.MintSteelToolStripMenuItem.Text = "Mint Steel"
        Me.KhakiToolStripMenuItem.Text = "Khaki"
        Me.NightToolStripMenuItem.Text = "Night"
        Me.GroupSettingsToolStripMenuItem.Text = "Group Settings"
        Me.ShiftSetupToolStripMenuItem.Text = "Shift Setup"
        Me.ShiftSetupToolStripMenuItem1.Text = "Shift Report"
        Me.ManageDispatchEmployeesToolStripMenuItem.Text = "Manage Dispatch Employees"
        Me.ScheduleEventsToolStripMenuItem.Text = "Schedule Events"
        Me.SendTextMessageToolStripMenuItem.Text = "Send Text Message"
        Me.MiscellaneousCallLogToolStripMenuItem.Text = "Miscellaneous Call Log"
        Me.AboutToolStripMenuItem.Text = "&About"
        Me.NewCallToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {})
        Me.ThemesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultToolStripMenuItem, Me.SandToolStripMenuItem, Me.MintSteelToolStripMenuItem, Me.KhakiToolStripMenuItem, Me.NightToolStripMenuItem})
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.SearchToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip.Name = "MenuStrip"
        Me.ToolStripButton_New.Text = "New"
        Me.ToolStripButton_New.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Quick.Text = "Quick"
        Me.ToolStripButton_Quick.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Save.Text = "Save"
        Me.ToolStripButton_Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Complete.Text = "Complete"
        Me.ToolStripButton_Complete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Close.Text = "Close"
        Me.ToolStripButton_Close.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Reopen.Text = "Reopen"
        Me.ToolStripButton_Reopen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Delete.Text = "Delete"
        Me.ToolStripButton_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Print.Text = "Print"
        Me.ToolStripButton_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Search.Text = "Search"
        Me.ToolStripButton_Search.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Review.Text = "Review"
        Me.ToolStripButton_Review.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Reports.Text = "Reports"
        Me.ToolStripButton_Reports.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Shift.Text = "Shift"
        Me.ToolStripButton_Shift.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Settings.Text = "Settings"
        Me.ToolStripButton_Settings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Logout.Text = "Logout"
        Me.ToolStripButton_Logout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Exit.Text = "Exit"
        Me.ToolStripButton_Exit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_New, Me.ToolStripButton_Quick, Me.ToolStripButton_Save, Me.ToolStripButton_Complete, Me.ToolStripButton_Close, Me.ToolStripButton_Reopen, Me.ToolStripButton_Delete, Me.ToolStripButton_Print, Me.ToolStripSeparator4, Me.ToolStripButton_Search, Me.ToolStripButton_Review, Me.ToolStripButton_Reports, Me.ToolStripButton_Shift, Me.ToolStripSeparator5, Me.ToolStripButton_Settings, Me.ToolStripSeparator6, Me.ToolStripButton_Logout, Me.ToolStripButton_Exit})
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslCurrentUser, Me.tsslActiveGroup, Me.tsslSupervisor, Me.tsslMultiGroups, Me.tsslActive, Me.tsslPending, Me.tsslHistoric})
        Me.StatusStrip.Name = "StatusStrip"
        Me.tsslCurrentUser.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslActiveGroup.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslSupervisor.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslMultiGroups.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslActive.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslPending.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        '
        'ToolStripClock, tslCallStatus, lblSaving: a band under the tool bar
        '
        Me.ToolStripClock.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolStripClock.AutoSize = False
        Me.ToolStripClock.Width = 160
        Me.ToolStripClock.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolStripClock.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripClock.Name = "ToolStripClock"
        Me.lblSaving.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSaving.AutoSize = False
        Me.lblSaving.Width = 80
        Me.lblSaving.Text = "Saving..."
        Me.lblSaving.Visible = False
        Me.lblSaving.Name = "lblSaving"
        Me.tslCallStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tslCallStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tslCallStatus.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.tslCallStatus.Name = "tslCallStatus"
        Me.pnlStatusBand = New System.Windows.Forms.Panel()
        Me.pnlStatusBand.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStatusBand.Height = 28
        Me.pnlStatusBand.Controls.Add(Me.tslCallStatus)
        Me.pnlStatusBand.Controls.Add(Me.lblSaving)
        Me.pnlStatusBand.Controls.Add(Me.ToolStripClock)
        '
        'tabControl: the four call lists
        '
        Me.tabActivePanel.Text = "Active"
        Me.tabPendingPanel.Text = "Pending"
        Me.tabHistoryPanel.Text = "History"
        Me.tabQuickPanel.Text = "Quick"
        Me.tabControl.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.tabActivePanel, Me.tabPendingPanel, Me.tabHistoryPanel, Me.tabQuickPanel})
        Me.tabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControl.Name = "tabControl"
        '
        'SplitContainer1: calls (left), officers (right); SplitContainer2: lists (top), open call (bottom)
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Panel1.Controls.Add(Me.tabControl)
        '
        'Timers
        '
        Me.tmrClock.Interval = 1000
        Me.tmrAlert.Interval = 60000
        Me.tmrRefresh.Interval = 30000
        Me.tmrActiveCallsRefresh.Interval = 15000
        Me.tmrPendingCallsRefresh.Interval = 15000
        Me.tmrActiveOfficersRefresh.Interval = 15000
        Me.tmrMobileAcknowledge.Interval = 30000
        Me.tmrSessionCheck.Interval = 60000
        Me.tmrLicense.Interval = 3600000
        '
        'frmMain
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnlStatusBand)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.MainMenuStrip = Me.MenuStrip
        Me.KeyPreview = True
        Me.ClientSize = New System.Drawing.Size(1180, 760)
        Me.Name = "frmMain"
        Me.Text = "Dispatch"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents pnlStatusBand As System.Windows.Forms.Panel

End Class
