<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlCallSearch

    'Required by the Windows Form Designer
    'The controls are laid out plainly: one flowing panel in field order, tab pages in the tab control,
    'the columns in the only grid.
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ctlLocation_Tree = New Dispatch.ctlTree()
        Me.btnNewSearch = New System.Windows.Forms.Button()
        Me.lblGroups = New System.Windows.Forms.Label()
        Me.cbGroups = New System.Windows.Forms.ComboBox()
        Me.btnSaved = New System.Windows.Forms.Button()
        Me.btnPrintReport = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.lblNoRecords = New System.Windows.Forms.Label()
        Me.cboQuickSearch = New System.Windows.Forms.ComboBox()
        Me.Group_Advanced = New System.Windows.Forms.GroupBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkCompletedOnly = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.tbPriority2 = New System.Windows.Forms.TextBox()
        Me.tbPriority1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkPriority = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.clbCallTypes = New System.Windows.Forms.CheckedListBox()
        Me.rbIncident_Specific = New System.Windows.Forms.RadioButton()
        Me.rbIncident_Any = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbOfficer_Specific = New System.Windows.Forms.RadioButton()
        Me.rbOfficer_Any = New System.Windows.Forms.RadioButton()
        Me.cbOfficer_List = New System.Windows.Forms.ComboBox()
        Me.gbDispatcher = New System.Windows.Forms.GroupBox()
        Me.rbDispatcher_Specific = New System.Windows.Forms.RadioButton()
        Me.rbDispatcher_Any = New System.Windows.Forms.RadioButton()
        Me.cbDispatcher_List = New System.Windows.Forms.ComboBox()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.chkUseEndDate = New System.Windows.Forms.CheckBox()
        Me.chkUseStartDate = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbLocation_Specific = New System.Windows.Forms.RadioButton()
        Me.rbLocation_Any = New System.Windows.Forms.RadioButton()
        Me.chkQuickSearch = New System.Windows.Forms.CheckBox()
        Me.dgvCallSearch = New System.Windows.Forms.DataGridView()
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
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.tbDispatchNumber = New System.Windows.Forms.TextBox()
        Me.cbDispatchNumber = New System.Windows.Forms.CheckBox()
        Me.btnCallAverageReport = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbCallSource_Specific = New System.Windows.Forms.RadioButton()
        Me.rbCallSource_Any = New System.Windows.Forms.RadioButton()
        Me.cbCallSource_List = New System.Windows.Forms.ComboBox()
        Me.cbIssuesInError = New System.Windows.Forms.CheckBox()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.cbBothIncident = New System.Windows.Forms.CheckBox()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.rbQuickOnly = New System.Windows.Forms.RadioButton()
        Me.rbIncludeQuick = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.cbQuickCalls = New System.Windows.Forms.CheckBox()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Call_Key = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Group_Key = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dispatcher = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RcvdTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallSource = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DispatchNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FinalCallType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Primary = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RptRef = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Location = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Priority = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReportingPerson = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReportingPersonPhone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReportingPersonLocation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlLayout = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.AutoScroll = True
        Me.pnlLayout.Name = "pnlLayout"
        Me.ctlLocation_Tree.Name = "ctlLocation_Tree"
        Me.ctlLocation_Tree.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.ctlLocation_Tree)
        Me.btnNewSearch.Name = "btnNewSearch"
        Me.btnNewSearch.Text = "New Search"
        Me.btnNewSearch.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnNewSearch)
        Me.lblGroups.Name = "lblGroups"
        Me.lblGroups.Text = "Groups"
        Me.lblGroups.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblGroups)
        Me.cbGroups.Name = "cbGroups"
        Me.cbGroups.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbGroups)
        Me.btnSaved.Name = "btnSaved"
        Me.btnSaved.Text = "Saved"
        Me.btnSaved.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnSaved)
        Me.btnPrintReport.Name = "btnPrintReport"
        Me.btnPrintReport.Text = "Print Report"
        Me.btnPrintReport.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPrintReport)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Text = "Open"
        Me.btnOpen.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOpen)
        Me.lblNoRecords.Name = "lblNoRecords"
        Me.lblNoRecords.Text = "No Records"
        Me.lblNoRecords.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblNoRecords)
        Me.cboQuickSearch.Name = "cboQuickSearch"
        Me.cboQuickSearch.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cboQuickSearch)
        Me.Group_Advanced.Name = "Group_Advanced"
        Me.Group_Advanced.Text = "Group Advanced"
        Me.Group_Advanced.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Group_Advanced)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Text = "Total"
        Me.lblTotal.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblTotal)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Text = "Search"
        Me.btnSearch.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnSearch)
        Me.chkCompletedOnly.Name = "chkCompletedOnly"
        Me.chkCompletedOnly.Text = "Completed Only"
        Me.chkCompletedOnly.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.chkCompletedOnly)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Text = "Group Box4"
        Me.GroupBox4.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox4)
        Me.tbPriority2.Name = "tbPriority2"
        Me.tbPriority2.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbPriority2)
        Me.tbPriority1.Name = "tbPriority1"
        Me.tbPriority1.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbPriority1)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Label1"
        Me.Label1.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label1)
        Me.chkPriority.Name = "chkPriority"
        Me.chkPriority.Text = "Priority"
        Me.chkPriority.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.chkPriority)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Text = "Group Box2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox2)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnSelectAll)
        Me.clbCallTypes.Name = "clbCallTypes"
        Me.clbCallTypes.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.clbCallTypes)
        Me.rbIncident_Specific.Name = "rbIncident_Specific"
        Me.rbIncident_Specific.Text = "Incident Specific"
        Me.rbIncident_Specific.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbIncident_Specific)
        Me.rbIncident_Any.Name = "rbIncident_Any"
        Me.rbIncident_Any.Text = "Incident Any"
        Me.rbIncident_Any.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbIncident_Any)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Group Box1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox1)
        Me.rbOfficer_Specific.Name = "rbOfficer_Specific"
        Me.rbOfficer_Specific.Text = "Officer Specific"
        Me.rbOfficer_Specific.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbOfficer_Specific)
        Me.rbOfficer_Any.Name = "rbOfficer_Any"
        Me.rbOfficer_Any.Text = "Officer Any"
        Me.rbOfficer_Any.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbOfficer_Any)
        Me.cbOfficer_List.Name = "cbOfficer_List"
        Me.cbOfficer_List.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbOfficer_List)
        Me.gbDispatcher.Name = "gbDispatcher"
        Me.gbDispatcher.Text = "Dispatcher"
        Me.gbDispatcher.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.gbDispatcher)
        Me.rbDispatcher_Specific.Name = "rbDispatcher_Specific"
        Me.rbDispatcher_Specific.Text = "Dispatcher Specific"
        Me.rbDispatcher_Specific.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbDispatcher_Specific)
        Me.rbDispatcher_Any.Name = "rbDispatcher_Any"
        Me.rbDispatcher_Any.Text = "Dispatcher Any"
        Me.rbDispatcher_Any.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbDispatcher_Any)
        Me.cbDispatcher_List.Name = "cbDispatcher_List"
        Me.cbDispatcher_List.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbDispatcher_List)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.dtpEndTime)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.dtpStartTime)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.dtpEndDate)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.dtpStartDate)
        Me.chkUseEndDate.Name = "chkUseEndDate"
        Me.chkUseEndDate.Text = "Use End Date"
        Me.chkUseEndDate.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.chkUseEndDate)
        Me.chkUseStartDate.Name = "chkUseStartDate"
        Me.chkUseStartDate.Text = "Use Start Date"
        Me.chkUseStartDate.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.chkUseStartDate)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Text = "Group Box3"
        Me.GroupBox3.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox3)
        Me.rbLocation_Specific.Name = "rbLocation_Specific"
        Me.rbLocation_Specific.Text = "Location Specific"
        Me.rbLocation_Specific.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbLocation_Specific)
        Me.rbLocation_Any.Name = "rbLocation_Any"
        Me.rbLocation_Any.Text = "Location Any"
        Me.rbLocation_Any.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbLocation_Any)
        Me.chkQuickSearch.Name = "chkQuickSearch"
        Me.chkQuickSearch.Text = "Quick Search"
        Me.chkQuickSearch.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.chkQuickSearch)
        Me.dgvCallSearch.Name = "dgvCallSearch"
        Me.dgvCallSearch.Size = New System.Drawing.Size(640, 220)
        Me.dgvCallSearch.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvCallSearch)
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Data Grid View Text Box Column1"
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "DataGridViewTextBoxColumn1"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn1)
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Data Grid View Text Box Column2"
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DataGridViewTextBoxColumn2"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn2)
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Data Grid View Text Box Column3"
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DataGridViewTextBoxColumn3"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn3)
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data Grid View Text Box Column4"
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DataGridViewTextBoxColumn4"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn4)
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Data Grid View Text Box Column5"
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "DataGridViewTextBoxColumn5"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn5)
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Data Grid View Text Box Column6"
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DataGridViewTextBoxColumn6"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn6)
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Data Grid View Text Box Column7"
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "DataGridViewTextBoxColumn7"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn7)
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Data Grid View Text Box Column8"
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "DataGridViewTextBoxColumn8"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn8)
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Data Grid View Text Box Column9"
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "DataGridViewTextBoxColumn9"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn9)
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Data Grid View Text Box Column10"
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "DataGridViewTextBoxColumn10"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn10)
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Data Grid View Text Box Column11"
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "DataGridViewTextBoxColumn11"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn11)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Text = "Group Box5"
        Me.GroupBox5.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox5)
        Me.tbDispatchNumber.Name = "tbDispatchNumber"
        Me.tbDispatchNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbDispatchNumber)
        Me.cbDispatchNumber.Name = "cbDispatchNumber"
        Me.cbDispatchNumber.Text = "Dispatch Number"
        Me.cbDispatchNumber.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbDispatchNumber)
        Me.btnCallAverageReport.Name = "btnCallAverageReport"
        Me.btnCallAverageReport.Text = "Call Average Report"
        Me.btnCallAverageReport.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnCallAverageReport)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Text = "Group Box6"
        Me.GroupBox6.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox6)
        Me.rbCallSource_Specific.Name = "rbCallSource_Specific"
        Me.rbCallSource_Specific.Text = "Call Source Specific"
        Me.rbCallSource_Specific.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbCallSource_Specific)
        Me.rbCallSource_Any.Name = "rbCallSource_Any"
        Me.rbCallSource_Any.Text = "Call Source Any"
        Me.rbCallSource_Any.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbCallSource_Any)
        Me.cbCallSource_List.Name = "cbCallSource_List"
        Me.cbCallSource_List.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbCallSource_List)
        Me.cbIssuesInError.Name = "cbIssuesInError"
        Me.cbIssuesInError.Text = "Issues In Error"
        Me.cbIssuesInError.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbIssuesInError)
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Data Grid View Text Box Column12"
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "DataGridViewTextBoxColumn12"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn12)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Text = "Export"
        Me.btnExport.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnExport)
        Me.cbBothIncident.Name = "cbBothIncident"
        Me.cbBothIncident.Text = "Both Incident"
        Me.cbBothIncident.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbBothIncident)
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.HeaderText = "Data Grid View Text Box Column13"
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "DataGridViewTextBoxColumn13"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn13)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.btnClose.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnClose)
        Me.rbQuickOnly.Name = "rbQuickOnly"
        Me.rbQuickOnly.Text = "Quick Only"
        Me.rbQuickOnly.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbQuickOnly)
        Me.rbIncludeQuick.Name = "rbIncludeQuick"
        Me.rbIncludeQuick.Text = "Include Quick"
        Me.rbIncludeQuick.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.rbIncludeQuick)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Text = "Group Box7"
        Me.GroupBox7.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox7)
        Me.cbQuickCalls.Name = "cbQuickCalls"
        Me.cbQuickCalls.Text = "Quick Calls"
        Me.cbQuickCalls.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbQuickCalls)
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Data Grid View Text Box Column14"
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "DataGridViewTextBoxColumn14"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn14)
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Data Grid View Text Box Column15"
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "DataGridViewTextBoxColumn15"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn15)
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Data Grid View Text Box Column16"
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "DataGridViewTextBoxColumn16"
        Me.dgvCallSearch.Columns.Add(Me.DataGridViewTextBoxColumn16)
        Me.Call_Key.Name = "Call_Key"
        Me.Call_Key.HeaderText = "Call Key"
        Me.Call_Key.DataPropertyName = "Call_Key"
        Me.dgvCallSearch.Columns.Add(Me.Call_Key)
        Me.Group_Key.Name = "Group_Key"
        Me.Group_Key.HeaderText = "Group Key"
        Me.Group_Key.DataPropertyName = "Group_Key"
        Me.dgvCallSearch.Columns.Add(Me.Group_Key)
        Me.Dispatcher.Name = "Dispatcher"
        Me.Dispatcher.HeaderText = "Dispatcher"
        Me.Dispatcher.DataPropertyName = "Dispatcher"
        Me.dgvCallSearch.Columns.Add(Me.Dispatcher)
        Me.RcvdTime.Name = "RcvdTime"
        Me.RcvdTime.HeaderText = "Rcvd Time"
        Me.RcvdTime.DataPropertyName = "RcvdTime"
        Me.dgvCallSearch.Columns.Add(Me.RcvdTime)
        Me.CallSource.Name = "CallSource"
        Me.CallSource.HeaderText = "Call Source"
        Me.CallSource.DataPropertyName = "CallSource"
        Me.dgvCallSearch.Columns.Add(Me.CallSource)
        Me.DispatchNumber.Name = "DispatchNumber"
        Me.DispatchNumber.HeaderText = "Dispatch Number"
        Me.DispatchNumber.DataPropertyName = "DispatchNumber"
        Me.dgvCallSearch.Columns.Add(Me.DispatchNumber)
        Me.CallType.Name = "CallType"
        Me.CallType.HeaderText = "Call Type"
        Me.CallType.DataPropertyName = "CallType"
        Me.dgvCallSearch.Columns.Add(Me.CallType)
        Me.FinalCallType.Name = "FinalCallType"
        Me.FinalCallType.HeaderText = "Final Call Type"
        Me.FinalCallType.DataPropertyName = "FinalCallType"
        Me.dgvCallSearch.Columns.Add(Me.FinalCallType)
        Me.Primary.Name = "Primary"
        Me.Primary.HeaderText = "Primary"
        Me.Primary.DataPropertyName = "Primary"
        Me.dgvCallSearch.Columns.Add(Me.Primary)
        Me.RptRef.Name = "RptRef"
        Me.RptRef.HeaderText = "Rpt Ref"
        Me.RptRef.DataPropertyName = "RptRef"
        Me.dgvCallSearch.Columns.Add(Me.RptRef)
        Me.Location.Name = "Location"
        Me.Location.HeaderText = "Location"
        Me.Location.DataPropertyName = "Location"
        Me.dgvCallSearch.Columns.Add(Me.Location)
        Me.Priority.Name = "Priority"
        Me.Priority.HeaderText = "Priority"
        Me.Priority.DataPropertyName = "Priority"
        Me.dgvCallSearch.Columns.Add(Me.Priority)
        Me.Group.Name = "Group"
        Me.Group.HeaderText = "Group"
        Me.Group.DataPropertyName = "Group"
        Me.dgvCallSearch.Columns.Add(Me.Group)
        Me.ReportingPerson.Name = "ReportingPerson"
        Me.ReportingPerson.HeaderText = "Reporting Person"
        Me.ReportingPerson.DataPropertyName = "ReportingPerson"
        Me.dgvCallSearch.Columns.Add(Me.ReportingPerson)
        Me.ReportingPersonPhone.Name = "ReportingPersonPhone"
        Me.ReportingPersonPhone.HeaderText = "Reporting Person Phone"
        Me.ReportingPersonPhone.DataPropertyName = "ReportingPersonPhone"
        Me.dgvCallSearch.Columns.Add(Me.ReportingPersonPhone)
        Me.ReportingPersonLocation.Name = "ReportingPersonLocation"
        Me.ReportingPersonLocation.HeaderText = "Reporting Person Location"
        Me.ReportingPersonLocation.DataPropertyName = "ReportingPersonLocation"
        Me.dgvCallSearch.Columns.Add(Me.ReportingPersonLocation)
        Me.Controls.Add(Me.pnlLayout)
        Me.Name = "ctlCallSearch"
        Me.Size = New System.Drawing.Size(800, 500)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel

End Class
