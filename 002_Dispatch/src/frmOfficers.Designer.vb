<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOfficers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOfficers))
        Me.ImageList_Officers = New System.Windows.Forms.ImageList(Me.components)
        Me.pOfficers = New System.Windows.Forms.Panel()
        Me.dgvOfficers = New System.Windows.Forms.DataGridView()
        Me.pOfficerSearch = New System.Windows.Forms.Panel()
        Me.cbGroups = New System.Windows.Forms.ComboBox()
        Me.ckShowNotOnDuty = New System.Windows.Forms.CheckBox()
        Me.gbSort = New System.Windows.Forms.GroupBox()
        Me.chkABS = New System.Windows.Forms.CheckBox()
        Me.chkAKA = New System.Windows.Forms.CheckBox()
        Me.chkBadge = New System.Windows.Forms.CheckBox()
        Me.chkName = New System.Windows.Forms.CheckBox()
        Me.btnOfficerSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fk_User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BadgeNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AKA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AreaBeatSector = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fk_Group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fk_Department = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Department = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fk_AreaBeatSector = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AvailableForDispatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsOnDuty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fk_DispatchOfficerActivity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Activity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fk_DispatchCall = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsActivelyDispatched = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SecurityCallType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NotificationType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoNotify = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pOfficers.SuspendLayout()
        CType(Me.dgvOfficers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pOfficerSearch.SuspendLayout()
        Me.gbSort.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList_Officers
        '
        Me.ImageList_Officers.ImageStream = CType(resources.GetObject("ImageList_Officers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Officers.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Officers.Images.SetKeyName(0, "group.jpg")
        Me.ImageList_Officers.Images.SetKeyName(1, "officer_available.jpg")
        Me.ImageList_Officers.Images.SetKeyName(2, "officer_unavailable.jpg")
        Me.ImageList_Officers.Images.SetKeyName(3, "area.jpg")
        Me.ImageList_Officers.Images.SetKeyName(4, "on_call.jpg")
        Me.ImageList_Officers.Images.SetKeyName(5, "activity.jpg")
        Me.ImageList_Officers.Images.SetKeyName(6, "selected.gif")
        '
        'pOfficers
        '
        Me.pOfficers.Controls.Add(Me.dgvOfficers)
        Me.pOfficers.Controls.Add(Me.pOfficerSearch)
        Me.pOfficers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pOfficers.Location = New System.Drawing.Point(0, 0)
        Me.pOfficers.Name = "pOfficers"
        Me.pOfficers.Size = New System.Drawing.Size(277, 641)
        Me.pOfficers.TabIndex = 0
        '
        'dgvOfficers
        '
        Me.dgvOfficers.AllowUserToAddRows = False
        Me.dgvOfficers.AllowUserToDeleteRows = False
        Me.dgvOfficers.AllowUserToResizeRows = False
        Me.dgvOfficers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOfficers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.fk_User, Me.LastName, Me.FirstName, Me.BadgeNumber, Me.AKA, Me.AreaBeatSector, Me.fk_Group, Me.Group, Me.fk_Department, Me.Department, Me.fk_AreaBeatSector, Me.Note, Me.UserID, Me.AvailableForDispatch, Me.IsOnDuty, Me.fk_DispatchOfficerActivity, Me.Activity, Me.fk_DispatchCall, Me.IsActivelyDispatched, Me.SecurityCallType, Me.NotificationType, Me.AutoNotify})
        Me.dgvOfficers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOfficers.Location = New System.Drawing.Point(0, 125)
        Me.dgvOfficers.MultiSelect = False
        Me.dgvOfficers.Name = "dgvOfficers"
        Me.dgvOfficers.ReadOnly = True
        Me.dgvOfficers.RowHeadersVisible = False
        Me.dgvOfficers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOfficers.ShowCellErrors = False
        Me.dgvOfficers.ShowEditingIcon = False
        Me.dgvOfficers.ShowRowErrors = False
        Me.dgvOfficers.Size = New System.Drawing.Size(277, 516)
        Me.dgvOfficers.TabIndex = 2
        '
        'pOfficerSearch
        '
        Me.pOfficerSearch.BackColor = System.Drawing.Color.Transparent
        Me.pOfficerSearch.Controls.Add(Me.cbGroups)
        Me.pOfficerSearch.Controls.Add(Me.ckShowNotOnDuty)
        Me.pOfficerSearch.Controls.Add(Me.gbSort)
        Me.pOfficerSearch.Controls.Add(Me.btnOfficerSearch)
        Me.pOfficerSearch.Controls.Add(Me.Label1)
        Me.pOfficerSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pOfficerSearch.Location = New System.Drawing.Point(0, 0)
        Me.pOfficerSearch.Name = "pOfficerSearch"
        Me.pOfficerSearch.Size = New System.Drawing.Size(277, 125)
        Me.pOfficerSearch.TabIndex = 0
        '
        'cbGroups
        '
        Me.cbGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGroups.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbGroups.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGroups.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGroups.FormattingEnabled = True
        Me.cbGroups.Location = New System.Drawing.Point(4, 99)
        Me.cbGroups.Name = "cbGroups"
        Me.cbGroups.Size = New System.Drawing.Size(269, 22)
        Me.cbGroups.TabIndex = 3
        '
        'ckShowNotOnDuty
        '
        Me.ckShowNotOnDuty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckShowNotOnDuty.AutoSize = True
        Me.ckShowNotOnDuty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckShowNotOnDuty.Location = New System.Drawing.Point(13, 74)
        Me.ckShowNotOnDuty.Name = "ckShowNotOnDuty"
        Me.ckShowNotOnDuty.Size = New System.Drawing.Size(159, 18)
        Me.ckShowNotOnDuty.TabIndex = 0
        Me.ckShowNotOnDuty.Text = "Show Officers Not On Duty"
        Me.ckShowNotOnDuty.UseVisualStyleBackColor = True
        '
        'gbSort
        '
        Me.gbSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSort.Controls.Add(Me.chkABS)
        Me.gbSort.Controls.Add(Me.chkAKA)
        Me.gbSort.Controls.Add(Me.chkBadge)
        Me.gbSort.Controls.Add(Me.chkName)
        Me.gbSort.Location = New System.Drawing.Point(4, 27)
        Me.gbSort.Name = "gbSort"
        Me.gbSort.Size = New System.Drawing.Size(269, 41)
        Me.gbSort.TabIndex = 2
        Me.gbSort.TabStop = False
        Me.gbSort.Text = "Display"
        '
        'chkABS
        '
        Me.chkABS.AutoSize = True
        Me.chkABS.Location = New System.Drawing.Point(194, 19)
        Me.chkABS.Name = "chkABS"
        Me.chkABS.Size = New System.Drawing.Size(57, 17)
        Me.chkABS.TabIndex = 3
        Me.chkABS.Text = "A/B/S"
        Me.chkABS.UseVisualStyleBackColor = True
        '
        'chkAKA
        '
        Me.chkAKA.AutoSize = True
        Me.chkAKA.Location = New System.Drawing.Point(139, 19)
        Me.chkAKA.Name = "chkAKA"
        Me.chkAKA.Size = New System.Drawing.Size(47, 17)
        Me.chkAKA.TabIndex = 2
        Me.chkAKA.Text = "AKA"
        Me.chkAKA.UseVisualStyleBackColor = True
        '
        'chkBadge
        '
        Me.chkBadge.AutoSize = True
        Me.chkBadge.Location = New System.Drawing.Point(73, 19)
        Me.chkBadge.Name = "chkBadge"
        Me.chkBadge.Size = New System.Drawing.Size(57, 17)
        Me.chkBadge.TabIndex = 1
        Me.chkBadge.Text = "Badge"
        Me.chkBadge.UseVisualStyleBackColor = True
        '
        'chkName
        '
        Me.chkName.AutoSize = True
        Me.chkName.Location = New System.Drawing.Point(10, 19)
        Me.chkName.Name = "chkName"
        Me.chkName.Size = New System.Drawing.Size(54, 17)
        Me.chkName.TabIndex = 0
        Me.chkName.Text = "Name"
        Me.chkName.UseVisualStyleBackColor = True
        '
        'btnOfficerSearch
        '
        Me.btnOfficerSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOfficerSearch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOfficerSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOfficerSearch.Location = New System.Drawing.Point(4, 3)
        Me.btnOfficerSearch.Name = "btnOfficerSearch"
        Me.btnOfficerSearch.Size = New System.Drawing.Size(269, 23)
        Me.btnOfficerSearch.TabIndex = 1
        Me.btnOfficerSearch.Text = "Officer Search"
        Me.btnOfficerSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(3, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(271, 24)
        Me.Label1.TabIndex = 4
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "fk_User"
        Me.DataGridViewTextBoxColumn1.HeaderText = "fk_User"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "FirstName"
        Me.DataGridViewTextBoxColumn2.HeaderText = "First Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 118
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "LastName"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Last Name"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 118
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "fk_Group"
        Me.DataGridViewTextBoxColumn4.HeaderText = "fk_Group"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Group"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Group"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 79
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "BadgeNumber"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Badge Number"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "AKA"
        Me.DataGridViewTextBoxColumn7.HeaderText = "AKA"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 91
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "fk_Department"
        Me.DataGridViewTextBoxColumn8.HeaderText = "fk_Department"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "Department"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Department"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "fk_AreaBeatSector"
        Me.DataGridViewTextBoxColumn10.HeaderText = "fk_AreaBeatSector"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Visible = False
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "AreaBeatSector"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Area/Beat/Sector"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Visible = False
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "UserID"
        Me.DataGridViewTextBoxColumn12.HeaderText = "UserID"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "AvailableForDispatch"
        Me.DataGridViewTextBoxColumn13.HeaderText = "AvailableForDispatch"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Visible = False
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "IsOnDuty"
        Me.DataGridViewTextBoxColumn14.HeaderText = "IsOnDuty"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Visible = False
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "fk_DispatchOfficerActivity"
        Me.DataGridViewTextBoxColumn15.HeaderText = "fk_DispatchOfficerActivity"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Visible = False
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "Activity"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Activity"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Visible = False
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "fk_DispatchCall"
        Me.DataGridViewTextBoxColumn17.HeaderText = "fk_DispatchCall"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "IsActivelyDispatched"
        Me.DataGridViewTextBoxColumn18.HeaderText = "IsActivelyDispatched"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Visible = False
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "SecurityCallType"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Security Call Type"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Visible = False
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "SecurityCallType"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Security Call Type"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'fk_User
        '
        Me.fk_User.DataPropertyName = "fk_User"
        Me.fk_User.HeaderText = "fk_User"
        Me.fk_User.Name = "fk_User"
        Me.fk_User.ReadOnly = True
        Me.fk_User.Visible = False
        '
        'LastName
        '
        Me.LastName.DataPropertyName = "LastName"
        Me.LastName.HeaderText = "Last Name"
        Me.LastName.Name = "LastName"
        Me.LastName.ReadOnly = True
        Me.LastName.Width = 91
        '
        'FirstName
        '
        Me.FirstName.DataPropertyName = "FirstName"
        Me.FirstName.HeaderText = "First Name"
        Me.FirstName.Name = "FirstName"
        Me.FirstName.ReadOnly = True
        Me.FirstName.Width = 92
        '
        'BadgeNumber
        '
        Me.BadgeNumber.DataPropertyName = "BadgeNumber"
        Me.BadgeNumber.HeaderText = "Badge Number"
        Me.BadgeNumber.Name = "BadgeNumber"
        Me.BadgeNumber.ReadOnly = True
        Me.BadgeNumber.Visible = False
        '
        'AKA
        '
        Me.AKA.DataPropertyName = "AKA"
        Me.AKA.HeaderText = "AKA"
        Me.AKA.Name = "AKA"
        Me.AKA.ReadOnly = True
        Me.AKA.Visible = False
        '
        'AreaBeatSector
        '
        Me.AreaBeatSector.DataPropertyName = "AreaBeatSector"
        Me.AreaBeatSector.HeaderText = "Area/Beat/Sector"
        Me.AreaBeatSector.Name = "AreaBeatSector"
        Me.AreaBeatSector.ReadOnly = True
        Me.AreaBeatSector.Visible = False
        '
        'fk_Group
        '
        Me.fk_Group.DataPropertyName = "fk_Group"
        Me.fk_Group.HeaderText = "fk_Group"
        Me.fk_Group.Name = "fk_Group"
        Me.fk_Group.ReadOnly = True
        Me.fk_Group.Visible = False
        '
        'Group
        '
        Me.Group.DataPropertyName = "Group"
        Me.Group.HeaderText = "Group"
        Me.Group.Name = "Group"
        Me.Group.ReadOnly = True
        Me.Group.Width = 91
        '
        'fk_Department
        '
        Me.fk_Department.DataPropertyName = "fk_Department"
        Me.fk_Department.HeaderText = "fk_Department"
        Me.fk_Department.Name = "fk_Department"
        Me.fk_Department.ReadOnly = True
        Me.fk_Department.Visible = False
        '
        'Department
        '
        Me.Department.DataPropertyName = "Department"
        Me.Department.HeaderText = "Department"
        Me.Department.Name = "Department"
        Me.Department.ReadOnly = True
        Me.Department.Visible = False
        '
        'fk_AreaBeatSector
        '
        Me.fk_AreaBeatSector.DataPropertyName = "fk_AreaBeatSector"
        Me.fk_AreaBeatSector.HeaderText = "fk_AreaBeatSector"
        Me.fk_AreaBeatSector.Name = "fk_AreaBeatSector"
        Me.fk_AreaBeatSector.ReadOnly = True
        Me.fk_AreaBeatSector.Visible = False
        '
        'Note
        '
        Me.Note.DataPropertyName = "Note"
        Me.Note.HeaderText = "Note"
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        Me.Note.Visible = False
        '
        'UserID
        '
        Me.UserID.DataPropertyName = "UserID"
        Me.UserID.HeaderText = "UserID"
        Me.UserID.Name = "UserID"
        Me.UserID.ReadOnly = True
        Me.UserID.Visible = False
        '
        'AvailableForDispatch
        '
        Me.AvailableForDispatch.DataPropertyName = "AvailableForDispatch"
        Me.AvailableForDispatch.HeaderText = "AvailableForDispatch"
        Me.AvailableForDispatch.Name = "AvailableForDispatch"
        Me.AvailableForDispatch.ReadOnly = True
        Me.AvailableForDispatch.Visible = False
        '
        'IsOnDuty
        '
        Me.IsOnDuty.DataPropertyName = "IsOnDuty"
        Me.IsOnDuty.HeaderText = "IsOnDuty"
        Me.IsOnDuty.Name = "IsOnDuty"
        Me.IsOnDuty.ReadOnly = True
        Me.IsOnDuty.Visible = False
        '
        'fk_DispatchOfficerActivity
        '
        Me.fk_DispatchOfficerActivity.DataPropertyName = "fk_DispatchOfficerActivity"
        Me.fk_DispatchOfficerActivity.HeaderText = "fk_DispatchOfficerActivity"
        Me.fk_DispatchOfficerActivity.Name = "fk_DispatchOfficerActivity"
        Me.fk_DispatchOfficerActivity.ReadOnly = True
        Me.fk_DispatchOfficerActivity.Visible = False
        '
        'Activity
        '
        Me.Activity.DataPropertyName = "Activity"
        Me.Activity.HeaderText = "Activity"
        Me.Activity.Name = "Activity"
        Me.Activity.ReadOnly = True
        Me.Activity.Visible = False
        '
        'fk_DispatchCall
        '
        Me.fk_DispatchCall.DataPropertyName = "fk_DispatchCall"
        Me.fk_DispatchCall.HeaderText = "fk_DispatchCall"
        Me.fk_DispatchCall.Name = "fk_DispatchCall"
        Me.fk_DispatchCall.ReadOnly = True
        Me.fk_DispatchCall.Visible = False
        '
        'IsActivelyDispatched
        '
        Me.IsActivelyDispatched.DataPropertyName = "IsActivelyDispatched"
        Me.IsActivelyDispatched.HeaderText = "IsActivelyDispatched"
        Me.IsActivelyDispatched.Name = "IsActivelyDispatched"
        Me.IsActivelyDispatched.ReadOnly = True
        Me.IsActivelyDispatched.Visible = False
        '
        'SecurityCallType
        '
        Me.SecurityCallType.DataPropertyName = "SecurityCallType"
        Me.SecurityCallType.HeaderText = "Security Call Type"
        Me.SecurityCallType.Name = "SecurityCallType"
        Me.SecurityCallType.ReadOnly = True
        Me.SecurityCallType.Visible = False
        '
        'NotificationType
        '
        Me.NotificationType.DataPropertyName = "Notification_Type"
        Me.NotificationType.HeaderText = "NotificationType"
        Me.NotificationType.Name = "NotificationType"
        Me.NotificationType.ReadOnly = True
        Me.NotificationType.Visible = False
        '
        'AutoNotify
        '
        Me.AutoNotify.DataPropertyName = "AutoNotify"
        Me.AutoNotify.HeaderText = "AutoNotify"
        Me.AutoNotify.Name = "AutoNotify"
        Me.AutoNotify.ReadOnly = True
        Me.AutoNotify.Visible = False
        '
        'frmOfficers
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(277, 641)
        Me.ControlBox = False
        Me.Controls.Add(Me.pOfficers)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOfficers"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TransparencyKey = System.Drawing.Color.White
        Me.pOfficers.ResumeLayout(False)
        CType(Me.dgvOfficers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pOfficerSearch.ResumeLayout(False)
        Me.pOfficerSearch.PerformLayout()
        Me.gbSort.ResumeLayout(False)
        Me.gbSort.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_Officers As System.Windows.Forms.ImageList
    Friend WithEvents pOfficers As System.Windows.Forms.Panel
    Friend WithEvents pOfficerSearch As System.Windows.Forms.Panel
    Friend WithEvents ckShowNotOnDuty As System.Windows.Forms.CheckBox
    Friend WithEvents btnOfficerSearch As System.Windows.Forms.Button
    Friend WithEvents gbSort As System.Windows.Forms.GroupBox
    Friend WithEvents cbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvOfficers As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkAKA As System.Windows.Forms.CheckBox
    Friend WithEvents chkBadge As System.Windows.Forms.CheckBox
    Friend WithEvents chkName As System.Windows.Forms.CheckBox
    Friend WithEvents chkABS As System.Windows.Forms.CheckBox
    Friend WithEvents fk_User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LastName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FirstName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BadgeNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AKA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AreaBeatSector As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fk_Group As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Group As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fk_Department As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Department As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fk_AreaBeatSector As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AvailableForDispatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsOnDuty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fk_DispatchOfficerActivity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Activity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fk_DispatchCall As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsActivelyDispatched As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecurityCallType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NotificationType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AutoNotify As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
