Partial Public Class frmCall

    'Required by the Windows Form Designer
    'The controls are laid out plainly: one flowing panel in field order, tab pages in the tab control,
    'the columns in the only grid.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.tbCallSourceA = New System.Windows.Forms.TextBox()
        Me.cbCallSource = New System.Windows.Forms.ComboBox()
        Me.cbInitialCallType = New System.Windows.Forms.ComboBox()
        Me.tbInitialCallTypeA = New System.Windows.Forms.TextBox()
        Me.cbFinalCallType = New System.Windows.Forms.ComboBox()
        Me.tbFinalCallTypeA = New System.Windows.Forms.TextBox()
        Me.cbPriority = New System.Windows.Forms.ComboBox()
        Me.cbGroups = New System.Windows.Forms.ComboBox()
        Me.gbComplainantInfromation = New System.Windows.Forms.GroupBox()
        Me.RapidSpellAsYouType_Notes = New Keyoti.RapidSpell.RapidSpellAsYouType(Me.components)
        Me.RapidSpellAsYouType_ConfidentialNotes = New Keyoti.RapidSpell.RapidSpellAsYouType(Me.components)
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ro_cbCallSource = New System.Windows.Forms.Label()
        Me.ro_tbCallSourceA = New System.Windows.Forms.Label()
        Me.ro_cbFinalCallSource = New System.Windows.Forms.Label()
        Me.ro_tbFinalCallSourceA = New System.Windows.Forms.Label()
        Me.ro_tbInitialCallSourceA = New System.Windows.Forms.Label()
        Me.ro_cbInitialCallSource = New System.Windows.Forms.Label()
        Me.ro_cbPriority = New System.Windows.Forms.Label()
        Me.ro_cbGroup = New System.Windows.Forms.Label()
        Me.dtpDateTime = New CustomDateTimePicker()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPolicy = New System.Windows.Forms.Button()
        Me.pnlNotes = New System.Windows.Forms.Panel()
        Me.pnlCall = New System.Windows.Forms.Panel()
        Me.btnNotes_SpellCheck = New System.Windows.Forms.Button()
        Me.btnNotes_Timestamp = New System.Windows.Forms.Button()
        Me.btnConfNotes_SpellCheck = New System.Windows.Forms.Button()
        Me.btnConfNotes_Timestamp = New System.Windows.Forms.Button()
        Me.RapidSpellAYTDialogCoupler = New Keyoti.RapidSpell.RapidSpellAYTDialogCoupler(Me.components)
        Me.Timer_LoadCall = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSaving = New System.Windows.Forms.Timer(Me.components)
        Me.tbLocation2 = New System.Windows.Forms.TextBox()
        Me.tbMiddleName = New System.Windows.Forms.TextBox()
        Me.tbFirstName = New System.Windows.Forms.TextBox()
        Me.tbLastName = New System.Windows.Forms.TextBox()
        Me.tbPhone = New System.Windows.Forms.TextBox()
        Me.tbSpecificLocation = New System.Windows.Forms.TextBox()
        Me.lblDispatchNumber = New System.Windows.Forms.Label()
        Me.lblReadOnly = New System.Windows.Forms.Label()
        Me.lblReportReference = New System.Windows.Forms.Label()
        Me.tmrMobileNotes = New System.Windows.Forms.Timer(Me.components)
        Me.btnSilentDisatch = New System.Windows.Forms.Button()
        Me.tmrSilentDispatch = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMobileTimes = New System.Windows.Forms.Timer(Me.components)
        Me.cbReviewed = New System.Windows.Forms.CheckBox()
        Me.cbNoOfficers = New System.Windows.Forms.CheckBox()
        Me.scCall = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Tab_Control_Call = New Global.Dispatch.CustomTabControl()
        Me.Tab_Page_Dispatched_Officers = New System.Windows.Forms.TabPage()
        Me.Tab_Page_Call_Info = New System.Windows.Forms.TabPage()
        Me.Tab_Page_External_Agency_Contacts = New System.Windows.Forms.TabPage()
        Me.Tab_Page_Incident_Contacts = New System.Windows.Forms.TabPage()
        Me.Tab_Page_Vehicles = New System.Windows.Forms.TabPage()
        Me.ctlTreeLocation = New Global.Dispatch.ctlTree()
        Me.labelNotes = New System.Windows.Forms.TextBox()
        Me.labelConfidentialNotes = New System.Windows.Forms.TextBox()
        Me.labelInitialCallType = New System.Windows.Forms.TextBox()
        Me.labelFinalCallType = New System.Windows.Forms.TextBox()
        Me.labelCallSource = New System.Windows.Forms.TextBox()
        Me.labelGroup = New System.Windows.Forms.TextBox()
        Me.labelPriority = New System.Windows.Forms.TextBox()
        Me.labelDispatchNumber = New System.Windows.Forms.TextBox()
        Me.labelReportReference = New System.Windows.Forms.TextBox()
        Me.labelReportingLocation = New System.Windows.Forms.TextBox()
        Me.labelReportingPhone = New System.Windows.Forms.TextBox()
        Me.labelReportingLastName = New System.Windows.Forms.TextBox()
        Me.labelReportingMiddleName = New System.Windows.Forms.TextBox()
        Me.labelReportingFirstName = New System.Windows.Forms.TextBox()
        Me.labelSpecificLocation = New System.Windows.Forms.TextBox()
        Me.labelLocation = New System.Windows.Forms.TextBox()
        Me.ctlAddress = New Global.Dispatch.ctlAddress()
        Me.rtbNotes = New System.Windows.Forms.TextBox()
        Me.rtbConfidentialNotes = New System.Windows.Forms.TextBox()
        Me.chkNotAvailable = New System.Windows.Forms.CheckBox()
        Me.pnlLayout = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.AutoScroll = True
        Me.pnlLayout.Name = "pnlLayout"
        Me.tbCallSourceA.Name = "tbCallSourceA"
        Me.tbCallSourceA.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbCallSourceA)
        Me.cbCallSource.Name = "cbCallSource"
        Me.cbCallSource.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbCallSource)
        Me.cbInitialCallType.Name = "cbInitialCallType"
        Me.cbInitialCallType.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbInitialCallType)
        Me.tbInitialCallTypeA.Name = "tbInitialCallTypeA"
        Me.tbInitialCallTypeA.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbInitialCallTypeA)
        Me.cbFinalCallType.Name = "cbFinalCallType"
        Me.cbFinalCallType.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbFinalCallType)
        Me.tbFinalCallTypeA.Name = "tbFinalCallTypeA"
        Me.tbFinalCallTypeA.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbFinalCallTypeA)
        Me.cbPriority.Name = "cbPriority"
        Me.cbPriority.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbPriority)
        Me.cbGroups.Name = "cbGroups"
        Me.cbGroups.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbGroups)
        Me.gbComplainantInfromation.Name = "gbComplainantInfromation"
        Me.gbComplainantInfromation.Text = "Complainant Infromation"
        Me.gbComplainantInfromation.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.gbComplainantInfromation)
        Me.ro_cbCallSource.Name = "ro_cbCallSource"
        Me.ro_cbCallSource.Text = "cb Call Source"
        Me.ro_cbCallSource.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_cbCallSource)
        Me.ro_tbCallSourceA.Name = "ro_tbCallSourceA"
        Me.ro_tbCallSourceA.Text = "tb Call Source A"
        Me.ro_tbCallSourceA.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_tbCallSourceA)
        Me.ro_cbFinalCallSource.Name = "ro_cbFinalCallSource"
        Me.ro_cbFinalCallSource.Text = "cb Final Call Source"
        Me.ro_cbFinalCallSource.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_cbFinalCallSource)
        Me.ro_tbFinalCallSourceA.Name = "ro_tbFinalCallSourceA"
        Me.ro_tbFinalCallSourceA.Text = "tb Final Call Source A"
        Me.ro_tbFinalCallSourceA.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_tbFinalCallSourceA)
        Me.ro_tbInitialCallSourceA.Name = "ro_tbInitialCallSourceA"
        Me.ro_tbInitialCallSourceA.Text = "tb Initial Call Source A"
        Me.ro_tbInitialCallSourceA.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_tbInitialCallSourceA)
        Me.ro_cbInitialCallSource.Name = "ro_cbInitialCallSource"
        Me.ro_cbInitialCallSource.Text = "cb Initial Call Source"
        Me.ro_cbInitialCallSource.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_cbInitialCallSource)
        Me.ro_cbPriority.Name = "ro_cbPriority"
        Me.ro_cbPriority.Text = "cb Priority"
        Me.ro_cbPriority.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_cbPriority)
        Me.ro_cbGroup.Name = "ro_cbGroup"
        Me.ro_cbGroup.Text = "cb Group"
        Me.ro_cbGroup.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.ro_cbGroup)
        Me.dtpDateTime.Name = "dtpDateTime"
        Me.dtpDateTime.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.dtpDateTime)
        Me.btnPolicy.Name = "btnPolicy"
        Me.btnPolicy.Text = "Policy"
        Me.btnPolicy.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPolicy)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.pnlNotes)
        Me.pnlCall.Name = "pnlCall"
        Me.pnlCall.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.pnlCall)
        Me.btnNotes_SpellCheck.Name = "btnNotes_SpellCheck"
        Me.btnNotes_SpellCheck.Text = "Notes Spell Check"
        Me.btnNotes_SpellCheck.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnNotes_SpellCheck)
        Me.btnNotes_Timestamp.Name = "btnNotes_Timestamp"
        Me.btnNotes_Timestamp.Text = "Notes Timestamp"
        Me.btnNotes_Timestamp.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnNotes_Timestamp)
        Me.btnConfNotes_SpellCheck.Name = "btnConfNotes_SpellCheck"
        Me.btnConfNotes_SpellCheck.Text = "Conf Notes Spell Check"
        Me.btnConfNotes_SpellCheck.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnConfNotes_SpellCheck)
        Me.btnConfNotes_Timestamp.Name = "btnConfNotes_Timestamp"
        Me.btnConfNotes_Timestamp.Text = "Conf Notes Timestamp"
        Me.btnConfNotes_Timestamp.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnConfNotes_Timestamp)
        Me.tbLocation2.Name = "tbLocation2"
        Me.tbLocation2.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbLocation2)
        Me.tbMiddleName.Name = "tbMiddleName"
        Me.tbMiddleName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbMiddleName)
        Me.tbFirstName.Name = "tbFirstName"
        Me.tbFirstName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbFirstName)
        Me.tbLastName.Name = "tbLastName"
        Me.tbLastName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbLastName)
        Me.tbPhone.Name = "tbPhone"
        Me.tbPhone.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbPhone)
        Me.tbSpecificLocation.Name = "tbSpecificLocation"
        Me.tbSpecificLocation.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbSpecificLocation)
        Me.lblDispatchNumber.Name = "lblDispatchNumber"
        Me.lblDispatchNumber.Text = "Dispatch Number"
        Me.lblDispatchNumber.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblDispatchNumber)
        Me.lblReadOnly.Name = "lblReadOnly"
        Me.lblReadOnly.Text = "Read Only"
        Me.lblReadOnly.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblReadOnly)
        Me.lblReportReference.Name = "lblReportReference"
        Me.lblReportReference.Text = "Report Reference"
        Me.lblReportReference.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblReportReference)
        Me.btnSilentDisatch.Name = "btnSilentDisatch"
        Me.btnSilentDisatch.Text = "Silent Disatch"
        Me.btnSilentDisatch.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnSilentDisatch)
        Me.cbReviewed.Name = "cbReviewed"
        Me.cbReviewed.Text = "Reviewed"
        Me.cbReviewed.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbReviewed)
        Me.cbNoOfficers.Name = "cbNoOfficers"
        Me.cbNoOfficers.Text = "No Officers"
        Me.cbNoOfficers.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbNoOfficers)
        Me.scCall.Name = "scCall"
        Me.scCall.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.scCall)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel1)
        Me.Tab_Control_Call.Name = "Tab_Control_Call"
        Me.Tab_Control_Call.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.Tab_Control_Call)
        Me.Tab_Page_Dispatched_Officers.Name = "Tab_Page_Dispatched_Officers"
        Me.Tab_Page_Dispatched_Officers.Text = "Dispatched Officers"
        Me.Tab_Control_Call.TabPages.Add(Me.Tab_Page_Dispatched_Officers)
        Me.Tab_Page_Call_Info.Name = "Tab_Page_Call_Info"
        Me.Tab_Page_Call_Info.Text = "Call Info"
        Me.Tab_Control_Call.TabPages.Add(Me.Tab_Page_Call_Info)
        Me.Tab_Page_External_Agency_Contacts.Name = "Tab_Page_External_Agency_Contacts"
        Me.Tab_Page_External_Agency_Contacts.Text = "External Agency Contacts"
        Me.Tab_Control_Call.TabPages.Add(Me.Tab_Page_External_Agency_Contacts)
        Me.Tab_Page_Incident_Contacts.Name = "Tab_Page_Incident_Contacts"
        Me.Tab_Page_Incident_Contacts.Text = "Incident Contacts"
        Me.Tab_Control_Call.TabPages.Add(Me.Tab_Page_Incident_Contacts)
        Me.Tab_Page_Vehicles.Name = "Tab_Page_Vehicles"
        Me.Tab_Page_Vehicles.Text = "Vehicles"
        Me.Tab_Control_Call.TabPages.Add(Me.Tab_Page_Vehicles)
        Me.ctlTreeLocation.Name = "ctlTreeLocation"
        Me.ctlTreeLocation.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.ctlTreeLocation)
        Me.labelNotes.Name = "labelNotes"
        Me.labelNotes.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelNotes)
        Me.labelConfidentialNotes.Name = "labelConfidentialNotes"
        Me.labelConfidentialNotes.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelConfidentialNotes)
        Me.labelInitialCallType.Name = "labelInitialCallType"
        Me.labelInitialCallType.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelInitialCallType)
        Me.labelFinalCallType.Name = "labelFinalCallType"
        Me.labelFinalCallType.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelFinalCallType)
        Me.labelCallSource.Name = "labelCallSource"
        Me.labelCallSource.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelCallSource)
        Me.labelGroup.Name = "labelGroup"
        Me.labelGroup.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelGroup)
        Me.labelPriority.Name = "labelPriority"
        Me.labelPriority.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelPriority)
        Me.labelDispatchNumber.Name = "labelDispatchNumber"
        Me.labelDispatchNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelDispatchNumber)
        Me.labelReportReference.Name = "labelReportReference"
        Me.labelReportReference.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelReportReference)
        Me.labelReportingLocation.Name = "labelReportingLocation"
        Me.labelReportingLocation.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelReportingLocation)
        Me.labelReportingPhone.Name = "labelReportingPhone"
        Me.labelReportingPhone.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelReportingPhone)
        Me.labelReportingLastName.Name = "labelReportingLastName"
        Me.labelReportingLastName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelReportingLastName)
        Me.labelReportingMiddleName.Name = "labelReportingMiddleName"
        Me.labelReportingMiddleName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelReportingMiddleName)
        Me.labelReportingFirstName.Name = "labelReportingFirstName"
        Me.labelReportingFirstName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelReportingFirstName)
        Me.labelSpecificLocation.Name = "labelSpecificLocation"
        Me.labelSpecificLocation.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelSpecificLocation)
        Me.labelLocation.Name = "labelLocation"
        Me.labelLocation.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelLocation)
        Me.ctlAddress.Name = "ctlAddress"
        Me.pnlLayout.Controls.Add(Me.ctlAddress)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.rtbNotes)
        Me.rtbConfidentialNotes.Name = "rtbConfidentialNotes"
        Me.rtbConfidentialNotes.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.rtbConfidentialNotes)
        Me.chkNotAvailable.Name = "chkNotAvailable"
        Me.chkNotAvailable.Text = "Not Available"
        Me.chkNotAvailable.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.chkNotAvailable)
        Me.Controls.Add(Me.pnlLayout)
        Me.Name = "frmCall"
        Me.Size = New System.Drawing.Size(900, 640)
        Me.Text = "Call"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel

End Class
