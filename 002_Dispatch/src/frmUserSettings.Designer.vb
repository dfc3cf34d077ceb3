<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserSettings
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblClock As System.Windows.Forms.Label
    Friend WithEvents lblClockFore As System.Windows.Forms.Label
    Friend WithEvents lblClockBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClockFore As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClockBack As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnToolbarBack As System.Windows.Forms.Button
    Friend WithEvents lblToolbarBack As System.Windows.Forms.Label
    Friend WithEvents btnToolbarFore As System.Windows.Forms.Button
    Friend WithEvents lblToolbarFore As System.Windows.Forms.Label
    Friend WithEvents lblToolbar As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCallBack As System.Windows.Forms.Button
    Friend WithEvents lblCallBack As System.Windows.Forms.Label
    Friend WithEvents btnCallFore As System.Windows.Forms.Button
    Friend WithEvents lblCallFore As System.Windows.Forms.Label
    Friend WithEvents lblCall As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnActiveTabBack As System.Windows.Forms.Button
    Friend WithEvents lblActiveTabBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPendingTabBack As System.Windows.Forms.Button
    Friend WithEvents lblPendingTabBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnHistoricalTabBack As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalTabBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOfficersAvailable As System.Windows.Forms.Button
    Friend WithEvents lblOfficersAvailable As System.Windows.Forms.Label
    Friend WithEvents btnOfficersDefault As System.Windows.Forms.Button
    Friend WithEvents lblOfficersDefault As System.Windows.Forms.Label
    Friend WithEvents btnOfficersBack As System.Windows.Forms.Button
    Friend WithEvents lblOfficersBack As System.Windows.Forms.Label
    Friend WithEvents btnOfficersDispatched As System.Windows.Forms.Button
    Friend WithEvents lblOfficersDispatched As System.Windows.Forms.Label
    Friend WithEvents tvActiveOfficers As System.Windows.Forms.TreeView
    Friend WithEvents lblActiveTab As System.Windows.Forms.Label
    Friend WithEvents btnActiveTabFore As System.Windows.Forms.Button
    Friend WithEvents lblActiveTabFore As System.Windows.Forms.Label
    Friend WithEvents lblPendingTab As System.Windows.Forms.Label
    Friend WithEvents btnPendingTabFore As System.Windows.Forms.Button
    Friend WithEvents lblPendingTabFore As System.Windows.Forms.Label
    Friend WithEvents lblHistoricalTab As System.Windows.Forms.Label
    Friend WithEvents btnHistoricalTabFore As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalTabFore As System.Windows.Forms.Label
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnHeaderBack As System.Windows.Forms.Button
    Friend WithEvents lblHeaderBack As System.Windows.Forms.Label
    Friend WithEvents btnHeaderFore As System.Windows.Forms.Button
    Friend WithEvents lblHeaderFore As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btnListActiveBack As System.Windows.Forms.Button
    Friend WithEvents lblListActiveBack As System.Windows.Forms.Label
    Friend WithEvents btnListActiveFore As System.Windows.Forms.Button
    Friend WithEvents lblListActiveFore As System.Windows.Forms.Label
    Friend WithEvents lblListActive As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents lblListSelection As System.Windows.Forms.Label
    Friend WithEvents btnListSelectionFore As System.Windows.Forms.Button
    Friend WithEvents lblListSelectionFore As System.Windows.Forms.Label
    Friend WithEvents btnListSelectionBack As System.Windows.Forms.Button
    Friend WithEvents lblListSelectionBack As System.Windows.Forms.Label
    Friend WithEvents lblActiveList As System.Windows.Forms.Label
    Friend WithEvents btnActiveListFore As System.Windows.Forms.Button
    Friend WithEvents lblActiveListFore As System.Windows.Forms.Label
    Friend WithEvents btnActiveListBack As System.Windows.Forms.Button
    Friend WithEvents lblActiveListBack As System.Windows.Forms.Label
    Friend WithEvents btnNotesBack As System.Windows.Forms.Button
    Friend WithEvents lblNotesBack As System.Windows.Forms.Label
    Friend WithEvents btnNotesFore As System.Windows.Forms.Button
    Friend WithEvents lblNotesFore As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents lblPendingList As System.Windows.Forms.Label
    Friend WithEvents btnPendingListFore As System.Windows.Forms.Button
    Friend WithEvents lblPendingListFore As System.Windows.Forms.Label
    Friend WithEvents btnPendingListBack As System.Windows.Forms.Button
    Friend WithEvents lblPendingListBack As System.Windows.Forms.Label
    Friend WithEvents lblHistoricalList As System.Windows.Forms.Label
    Friend WithEvents btnHistoricalListFore As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalListFore As System.Windows.Forms.Label
    Friend WithEvents btnHistoricalListBack As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalListBack As System.Windows.Forms.Label
    Friend WithEvents lblAActiveList As System.Windows.Forms.Label
    Friend WithEvents btnAActiveListFore As System.Windows.Forms.Button
    Friend WithEvents lblAActiveListFore As System.Windows.Forms.Label
    Friend WithEvents btnAActiveListBack As System.Windows.Forms.Button
    Friend WithEvents lblAActiveListBack As System.Windows.Forms.Label
    Friend WithEvents lblAPendingList As System.Windows.Forms.Label
    Friend WithEvents btnAPendingListFore As System.Windows.Forms.Button
    Friend WithEvents lblAPendingListFore As System.Windows.Forms.Label
    Friend WithEvents btnAPendingListBack As System.Windows.Forms.Button
    Friend WithEvents lblAPendingListBack As System.Windows.Forms.Label
    Friend WithEvents lblAHistoricalList As System.Windows.Forms.Label
    Friend WithEvents btnAHistoricalListFore As System.Windows.Forms.Button
    Friend WithEvents lblAHistoricalListFore As System.Windows.Forms.Label
    Friend WithEvents btnAHistoricalListBack As System.Windows.Forms.Button
    Friend WithEvents lblAHistoricalListBack As System.Windows.Forms.Label
    Friend WithEvents btnCallControlBack As System.Windows.Forms.Button
    Friend WithEvents lblCallControlBack As System.Windows.Forms.Label
    Friend WithEvents btnCallControlFore As System.Windows.Forms.Button
    Friend WithEvents lblCallControlFore As System.Windows.Forms.Label
    Friend WithEvents lblCallControl As System.Windows.Forms.Label
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_Active_Call_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Pending_Call_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Historical_Call_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Active_Officer_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Active_Call_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabControl_List_Selection_Colors As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_Clock_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Toolbar_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_List_Header_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Active_Call_Marker_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents TabPage_SpellCheck_Settings As System.Windows.Forms.TabPage
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents tbLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbDictionary As System.Windows.Forms.CheckBox
    Friend WithEvents cbDigits As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreURL As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreCap As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    'Required by the Windows Form Designer
    'The controls are laid out plainly: one flowing panel in field order, tab pages in the tab control,
    'the columns in the only grid.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblClock = New System.Windows.Forms.Label()
        Me.lblClockFore = New System.Windows.Forms.Label()
        Me.lblClockBack = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnClockFore = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClockBack = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnToolbarBack = New System.Windows.Forms.Button()
        Me.lblToolbarBack = New System.Windows.Forms.Label()
        Me.btnToolbarFore = New System.Windows.Forms.Button()
        Me.lblToolbarFore = New System.Windows.Forms.Label()
        Me.lblToolbar = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnCallBack = New System.Windows.Forms.Button()
        Me.lblCallBack = New System.Windows.Forms.Label()
        Me.btnCallFore = New System.Windows.Forms.Button()
        Me.lblCallFore = New System.Windows.Forms.Label()
        Me.lblCall = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnActiveTabBack = New System.Windows.Forms.Button()
        Me.lblActiveTabBack = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnPendingTabBack = New System.Windows.Forms.Button()
        Me.lblPendingTabBack = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnHistoricalTabBack = New System.Windows.Forms.Button()
        Me.lblHistoricalTabBack = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnOfficersAvailable = New System.Windows.Forms.Button()
        Me.lblOfficersAvailable = New System.Windows.Forms.Label()
        Me.btnOfficersDefault = New System.Windows.Forms.Button()
        Me.lblOfficersDefault = New System.Windows.Forms.Label()
        Me.btnOfficersBack = New System.Windows.Forms.Button()
        Me.lblOfficersBack = New System.Windows.Forms.Label()
        Me.btnOfficersDispatched = New System.Windows.Forms.Button()
        Me.lblOfficersDispatched = New System.Windows.Forms.Label()
        Me.tvActiveOfficers = New System.Windows.Forms.TreeView()
        Me.lblActiveTab = New System.Windows.Forms.Label()
        Me.btnActiveTabFore = New System.Windows.Forms.Button()
        Me.lblActiveTabFore = New System.Windows.Forms.Label()
        Me.lblPendingTab = New System.Windows.Forms.Label()
        Me.btnPendingTabFore = New System.Windows.Forms.Button()
        Me.lblPendingTabFore = New System.Windows.Forms.Label()
        Me.lblHistoricalTab = New System.Windows.Forms.Label()
        Me.btnHistoricalTabFore = New System.Windows.Forms.Button()
        Me.lblHistoricalTabFore = New System.Windows.Forms.Label()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbFontSize = New System.Windows.Forms.ComboBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnHeaderBack = New System.Windows.Forms.Button()
        Me.lblHeaderBack = New System.Windows.Forms.Label()
        Me.btnHeaderFore = New System.Windows.Forms.Button()
        Me.lblHeaderFore = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.btnListActiveBack = New System.Windows.Forms.Button()
        Me.lblListActiveBack = New System.Windows.Forms.Label()
        Me.btnListActiveFore = New System.Windows.Forms.Button()
        Me.lblListActiveFore = New System.Windows.Forms.Label()
        Me.lblListActive = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.lblListSelection = New System.Windows.Forms.Label()
        Me.btnListSelectionFore = New System.Windows.Forms.Button()
        Me.lblListSelectionFore = New System.Windows.Forms.Label()
        Me.btnListSelectionBack = New System.Windows.Forms.Button()
        Me.lblListSelectionBack = New System.Windows.Forms.Label()
        Me.lblActiveList = New System.Windows.Forms.Label()
        Me.btnActiveListFore = New System.Windows.Forms.Button()
        Me.lblActiveListFore = New System.Windows.Forms.Label()
        Me.btnActiveListBack = New System.Windows.Forms.Button()
        Me.lblActiveListBack = New System.Windows.Forms.Label()
        Me.btnNotesBack = New System.Windows.Forms.Button()
        Me.lblNotesBack = New System.Windows.Forms.Label()
        Me.btnNotesFore = New System.Windows.Forms.Button()
        Me.lblNotesFore = New System.Windows.Forms.Label()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.lblPendingList = New System.Windows.Forms.Label()
        Me.btnPendingListFore = New System.Windows.Forms.Button()
        Me.lblPendingListFore = New System.Windows.Forms.Label()
        Me.btnPendingListBack = New System.Windows.Forms.Button()
        Me.lblPendingListBack = New System.Windows.Forms.Label()
        Me.lblHistoricalList = New System.Windows.Forms.Label()
        Me.btnHistoricalListFore = New System.Windows.Forms.Button()
        Me.lblHistoricalListFore = New System.Windows.Forms.Label()
        Me.btnHistoricalListBack = New System.Windows.Forms.Button()
        Me.lblHistoricalListBack = New System.Windows.Forms.Label()
        Me.lblAActiveList = New System.Windows.Forms.Label()
        Me.btnAActiveListFore = New System.Windows.Forms.Button()
        Me.lblAActiveListFore = New System.Windows.Forms.Label()
        Me.btnAActiveListBack = New System.Windows.Forms.Button()
        Me.lblAActiveListBack = New System.Windows.Forms.Label()
        Me.lblAPendingList = New System.Windows.Forms.Label()
        Me.btnAPendingListFore = New System.Windows.Forms.Button()
        Me.lblAPendingListFore = New System.Windows.Forms.Label()
        Me.btnAPendingListBack = New System.Windows.Forms.Button()
        Me.lblAPendingListBack = New System.Windows.Forms.Label()
        Me.lblAHistoricalList = New System.Windows.Forms.Label()
        Me.btnAHistoricalListFore = New System.Windows.Forms.Button()
        Me.lblAHistoricalListFore = New System.Windows.Forms.Label()
        Me.btnAHistoricalListBack = New System.Windows.Forms.Button()
        Me.lblAHistoricalListBack = New System.Windows.Forms.Label()
        Me.btnCallControlBack = New System.Windows.Forms.Button()
        Me.lblCallControlBack = New System.Windows.Forms.Label()
        Me.btnCallControlFore = New System.Windows.Forms.Button()
        Me.lblCallControlFore = New System.Windows.Forms.Label()
        Me.lblCallControl = New System.Windows.Forms.Label()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage_Active_Call_List_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage_Pending_Call_List_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage_Historical_Call_List_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage_Active_Officer_List_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage_Active_Call_Colors = New System.Windows.Forms.TabPage()
        Me.TabControl_List_Selection_Colors = New System.Windows.Forms.TabControl()
        Me.TabPage_Clock_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage_Toolbar_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage_List_Header_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage_Active_Call_Marker_Colors = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TabPage_SpellCheck_Settings = New System.Windows.Forms.TabPage()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.tbLocation = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbDictionary = New System.Windows.Forms.CheckBox()
        Me.cbDigits = New System.Windows.Forms.CheckBox()
        Me.cbIgnoreURL = New System.Windows.Forms.CheckBox()
        Me.cbIgnoreCap = New System.Windows.Forms.CheckBox()
        Me.cbAutoCheck = New System.Windows.Forms.CheckBox()
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.pnlLayout = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.AutoScroll = True
        Me.pnlLayout.Name = "pnlLayout"
        Layout_Helper.Place(Me.pnlLayout, Me.btnOK, "btnOK", "OK")
        Layout_Helper.Place(Me.pnlLayout, Me.btnCancel, "btnCancel", "Cancel")
        Layout_Helper.Place(Me.pnlLayout, Me.lblClock, "lblClock", "Clock")
        Layout_Helper.Place(Me.pnlLayout, Me.lblClockFore, "lblClockFore", "Clock Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblClockBack, "lblClockBack", "Clock Back")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox1, "GroupBox1", "Group Box1", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnClockFore, "btnClockFore", "Clock Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.Label1, "Label1", "Label1")
        Layout_Helper.Place(Me.pnlLayout, Me.btnClockBack, "btnClockBack", "Clock Back")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox2, "GroupBox2", "Group Box2", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnToolbarBack, "btnToolbarBack", "Toolbar Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblToolbarBack, "lblToolbarBack", "Toolbar Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnToolbarFore, "btnToolbarFore", "Toolbar Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblToolbarFore, "lblToolbarFore", "Toolbar Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblToolbar, "lblToolbar", "Toolbar")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox3, "GroupBox3", "Group Box3", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnCallBack, "btnCallBack", "Call Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCallBack, "lblCallBack", "Call Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnCallFore, "btnCallFore", "Call Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCallFore, "lblCallFore", "Call Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCall, "lblCall", "Call")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox4, "GroupBox4", "Group Box4", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnActiveTabBack, "btnActiveTabBack", "Active Tab Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblActiveTabBack, "lblActiveTabBack", "Active Tab Back")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox5, "GroupBox5", "Group Box5", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnPendingTabBack, "btnPendingTabBack", "Pending Tab Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblPendingTabBack, "lblPendingTabBack", "Pending Tab Back")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox6, "GroupBox6", "Group Box6", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnHistoricalTabBack, "btnHistoricalTabBack", "Historical Tab Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHistoricalTabBack, "lblHistoricalTabBack", "Historical Tab Back")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox7, "GroupBox7", "Group Box7", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnOfficersAvailable, "btnOfficersAvailable", "Officers Available")
        Layout_Helper.Place(Me.pnlLayout, Me.lblOfficersAvailable, "lblOfficersAvailable", "Officers Available")
        Layout_Helper.Place(Me.pnlLayout, Me.btnOfficersDefault, "btnOfficersDefault", "Officers Default")
        Layout_Helper.Place(Me.pnlLayout, Me.lblOfficersDefault, "lblOfficersDefault", "Officers Default")
        Layout_Helper.Place(Me.pnlLayout, Me.btnOfficersBack, "btnOfficersBack", "Officers Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblOfficersBack, "lblOfficersBack", "Officers Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnOfficersDispatched, "btnOfficersDispatched", "Officers Dispatched")
        Layout_Helper.Place(Me.pnlLayout, Me.lblOfficersDispatched, "lblOfficersDispatched", "Officers Dispatched")
        Me.tvActiveOfficers.Name = "tvActiveOfficers"
        Me.tvActiveOfficers.Nodes.Add(New System.Windows.Forms.TreeNode("Group", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Available Officer"), New System.Windows.Forms.TreeNode("Dispatched Officer")}))
        Me.tvActiveOfficers.ExpandAll()
        Me.tvActiveOfficers.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.tvActiveOfficers)
        Layout_Helper.Place(Me.pnlLayout, Me.lblActiveTab, "lblActiveTab", "Active Tab")
        Layout_Helper.Place(Me.pnlLayout, Me.btnActiveTabFore, "btnActiveTabFore", "Active Tab Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblActiveTabFore, "lblActiveTabFore", "Active Tab Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblPendingTab, "lblPendingTab", "Pending Tab")
        Layout_Helper.Place(Me.pnlLayout, Me.btnPendingTabFore, "btnPendingTabFore", "Pending Tab Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblPendingTabFore, "lblPendingTabFore", "Pending Tab Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHistoricalTab, "lblHistoricalTab", "Historical Tab")
        Layout_Helper.Place(Me.pnlLayout, Me.btnHistoricalTabFore, "btnHistoricalTabFore", "Historical Tab Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHistoricalTabFore, "lblHistoricalTabFore", "Historical Tab Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.Label2, "Label2", "Label2")
        Me.cbFontSize.Name = "cbFontSize"
        Me.cbFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16"})
        Me.cbFontSize.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbFontSize)
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox8, "GroupBox8", "Group Box8", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnHeaderBack, "btnHeaderBack", "Header Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHeaderBack, "lblHeaderBack", "Header Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnHeaderFore, "btnHeaderFore", "Header Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHeaderFore, "lblHeaderFore", "Header Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHeader, "lblHeader", "Header")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox9, "GroupBox9", "Group Box9", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnListActiveBack, "btnListActiveBack", "List Active Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblListActiveBack, "lblListActiveBack", "List Active Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnListActiveFore, "btnListActiveFore", "List Active Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblListActiveFore, "lblListActiveFore", "List Active Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblListActive, "lblListActive", "List Active")
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox10, "GroupBox10", "Group Box10", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.lblListSelection, "lblListSelection", "List Selection")
        Layout_Helper.Place(Me.pnlLayout, Me.btnListSelectionFore, "btnListSelectionFore", "List Selection Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblListSelectionFore, "lblListSelectionFore", "List Selection Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.btnListSelectionBack, "btnListSelectionBack", "List Selection Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblListSelectionBack, "lblListSelectionBack", "List Selection Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblActiveList, "lblActiveList", "Active List")
        Layout_Helper.Place(Me.pnlLayout, Me.btnActiveListFore, "btnActiveListFore", "Active List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblActiveListFore, "lblActiveListFore", "Active List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.btnActiveListBack, "btnActiveListBack", "Active List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblActiveListBack, "lblActiveListBack", "Active List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnNotesBack, "btnNotesBack", "Notes Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblNotesBack, "lblNotesBack", "Notes Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnNotesFore, "btnNotesFore", "Notes Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblNotesFore, "lblNotesFore", "Notes Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblNotes, "lblNotes", "Notes")
        Layout_Helper.Place(Me.pnlLayout, Me.lblPendingList, "lblPendingList", "Pending List")
        Layout_Helper.Place(Me.pnlLayout, Me.btnPendingListFore, "btnPendingListFore", "Pending List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblPendingListFore, "lblPendingListFore", "Pending List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.btnPendingListBack, "btnPendingListBack", "Pending List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblPendingListBack, "lblPendingListBack", "Pending List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHistoricalList, "lblHistoricalList", "Historical List")
        Layout_Helper.Place(Me.pnlLayout, Me.btnHistoricalListFore, "btnHistoricalListFore", "Historical List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHistoricalListFore, "lblHistoricalListFore", "Historical List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.btnHistoricalListBack, "btnHistoricalListBack", "Historical List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblHistoricalListBack, "lblHistoricalListBack", "Historical List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAActiveList, "lblAActiveList", "AActive List")
        Layout_Helper.Place(Me.pnlLayout, Me.btnAActiveListFore, "btnAActiveListFore", "AActive List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAActiveListFore, "lblAActiveListFore", "AActive List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.btnAActiveListBack, "btnAActiveListBack", "AActive List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAActiveListBack, "lblAActiveListBack", "AActive List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAPendingList, "lblAPendingList", "APending List")
        Layout_Helper.Place(Me.pnlLayout, Me.btnAPendingListFore, "btnAPendingListFore", "APending List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAPendingListFore, "lblAPendingListFore", "APending List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.btnAPendingListBack, "btnAPendingListBack", "APending List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAPendingListBack, "lblAPendingListBack", "APending List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAHistoricalList, "lblAHistoricalList", "AHistorical List")
        Layout_Helper.Place(Me.pnlLayout, Me.btnAHistoricalListFore, "btnAHistoricalListFore", "AHistorical List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAHistoricalListFore, "lblAHistoricalListFore", "AHistorical List Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.btnAHistoricalListBack, "btnAHistoricalListBack", "AHistorical List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblAHistoricalListBack, "lblAHistoricalListBack", "AHistorical List Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnCallControlBack, "btnCallControlBack", "Call Control Back")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCallControlBack, "lblCallControlBack", "Call Control Back")
        Layout_Helper.Place(Me.pnlLayout, Me.btnCallControlFore, "btnCallControlFore", "Call Control Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCallControlFore, "lblCallControlFore", "Call Control Fore")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCallControl, "lblCallControl", "Call Control")
        Layout_Helper.Place(Me.pnlLayout, Me.TabControl, "TabControl", New System.Drawing.Size(640, 260))
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Active_Call_List_Colors, "TabPage_Active_Call_List_Colors", "Tab Page Active Call List Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Pending_Call_List_Colors, "TabPage_Pending_Call_List_Colors", "Tab Page Pending Call List Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Historical_Call_List_Colors, "TabPage_Historical_Call_List_Colors", "Tab Page Historical Call List Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Active_Officer_List_Colors, "TabPage_Active_Officer_List_Colors", "Tab Page Active Officer List Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Active_Call_Colors, "TabPage_Active_Call_Colors", "Tab Page Active Call Colors")
        Layout_Helper.Place(Me.pnlLayout, Me.TabControl_List_Selection_Colors, "TabControl_List_Selection_Colors", New System.Drawing.Size(640, 260))
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Clock_Colors, "TabPage_Clock_Colors", "Tab Page Clock Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Toolbar_Colors, "TabPage_Toolbar_Colors", "Tab Page Toolbar Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_List_Header_Colors, "TabPage_List_Header_Colors", "Tab Page List Header Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_Active_Call_Marker_Colors, "TabPage_Active_Call_Marker_Colors", "Tab Page Active Call Marker Colors")
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage5, "TabPage5", "Tab Page5")
        Layout_Helper.Place(Me.pnlLayout, Me.Panel3, "Panel3", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel2, "Panel2", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel1, "Panel1", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel4, "Panel4", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel11, "Panel11", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel12, "Panel12", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel10, "Panel10", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel6, "Panel6", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel5, "Panel5", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel8, "Panel8", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel9, "Panel9", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Panel7, "Panel7", New System.Drawing.Size(220, 120))
        Layout_Helper.Add_Page(Me.TabControl, Me.TabPage_SpellCheck_Settings, "TabPage_SpellCheck_Settings", "Tab Page Spell Check Settings")
        Layout_Helper.Place(Me.pnlLayout, Me.btnSave, "btnSave", "Save")
        Layout_Helper.Place(Me.pnlLayout, Me.btnOpen, "btnOpen", "Open")
        Layout_Helper.Place(Me.pnlLayout, Me.tbLocation, "tbLocation", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label3, "Label3", "Label3")
        Layout_Helper.Place(Me.pnlLayout, Me.cbDictionary, "cbDictionary", "Dictionary")
        Layout_Helper.Place(Me.pnlLayout, Me.cbDigits, "cbDigits", "Digits")
        Layout_Helper.Place(Me.pnlLayout, Me.cbIgnoreURL, "cbIgnoreURL", "Ignore URL")
        Layout_Helper.Place(Me.pnlLayout, Me.cbIgnoreCap, "cbIgnoreCap", "Ignore Cap")
        Layout_Helper.Place(Me.pnlLayout, Me.cbAutoCheck, "cbAutoCheck", "Auto Check")
        Me.Controls.Add(Me.pnlLayout)
        Me.Name = "frmUserSettings"
        Me.Size = New System.Drawing.Size(900, 640)
        Me.Text = "User Settings"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel



End Class
