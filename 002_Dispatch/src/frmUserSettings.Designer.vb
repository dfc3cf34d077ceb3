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
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        Me.btnOK.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOK)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnCancel)
        Me.lblClock.Name = "lblClock"
        Me.lblClock.Text = "Clock"
        Me.lblClock.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblClock)
        Me.lblClockFore.Name = "lblClockFore"
        Me.lblClockFore.Text = "Clock Fore"
        Me.lblClockFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblClockFore)
        Me.lblClockBack.Name = "lblClockBack"
        Me.lblClockBack.Text = "Clock Back"
        Me.lblClockBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblClockBack)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Group Box1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox1)
        Me.btnClockFore.Name = "btnClockFore"
        Me.btnClockFore.Text = "Clock Fore"
        Me.btnClockFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnClockFore)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Label1"
        Me.Label1.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label1)
        Me.btnClockBack.Name = "btnClockBack"
        Me.btnClockBack.Text = "Clock Back"
        Me.btnClockBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnClockBack)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Text = "Group Box2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox2)
        Me.btnToolbarBack.Name = "btnToolbarBack"
        Me.btnToolbarBack.Text = "Toolbar Back"
        Me.btnToolbarBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnToolbarBack)
        Me.lblToolbarBack.Name = "lblToolbarBack"
        Me.lblToolbarBack.Text = "Toolbar Back"
        Me.lblToolbarBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblToolbarBack)
        Me.btnToolbarFore.Name = "btnToolbarFore"
        Me.btnToolbarFore.Text = "Toolbar Fore"
        Me.btnToolbarFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnToolbarFore)
        Me.lblToolbarFore.Name = "lblToolbarFore"
        Me.lblToolbarFore.Text = "Toolbar Fore"
        Me.lblToolbarFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblToolbarFore)
        Me.lblToolbar.Name = "lblToolbar"
        Me.lblToolbar.Text = "Toolbar"
        Me.lblToolbar.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblToolbar)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Text = "Group Box3"
        Me.GroupBox3.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox3)
        Me.btnCallBack.Name = "btnCallBack"
        Me.btnCallBack.Text = "Call Back"
        Me.btnCallBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnCallBack)
        Me.lblCallBack.Name = "lblCallBack"
        Me.lblCallBack.Text = "Call Back"
        Me.lblCallBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCallBack)
        Me.btnCallFore.Name = "btnCallFore"
        Me.btnCallFore.Text = "Call Fore"
        Me.btnCallFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnCallFore)
        Me.lblCallFore.Name = "lblCallFore"
        Me.lblCallFore.Text = "Call Fore"
        Me.lblCallFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCallFore)
        Me.lblCall.Name = "lblCall"
        Me.lblCall.Text = "Call"
        Me.lblCall.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCall)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Text = "Group Box4"
        Me.GroupBox4.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox4)
        Me.btnActiveTabBack.Name = "btnActiveTabBack"
        Me.btnActiveTabBack.Text = "Active Tab Back"
        Me.btnActiveTabBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnActiveTabBack)
        Me.lblActiveTabBack.Name = "lblActiveTabBack"
        Me.lblActiveTabBack.Text = "Active Tab Back"
        Me.lblActiveTabBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblActiveTabBack)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Text = "Group Box5"
        Me.GroupBox5.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox5)
        Me.btnPendingTabBack.Name = "btnPendingTabBack"
        Me.btnPendingTabBack.Text = "Pending Tab Back"
        Me.btnPendingTabBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPendingTabBack)
        Me.lblPendingTabBack.Name = "lblPendingTabBack"
        Me.lblPendingTabBack.Text = "Pending Tab Back"
        Me.lblPendingTabBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblPendingTabBack)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Text = "Group Box6"
        Me.GroupBox6.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox6)
        Me.btnHistoricalTabBack.Name = "btnHistoricalTabBack"
        Me.btnHistoricalTabBack.Text = "Historical Tab Back"
        Me.btnHistoricalTabBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnHistoricalTabBack)
        Me.lblHistoricalTabBack.Name = "lblHistoricalTabBack"
        Me.lblHistoricalTabBack.Text = "Historical Tab Back"
        Me.lblHistoricalTabBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHistoricalTabBack)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Text = "Group Box7"
        Me.GroupBox7.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox7)
        Me.btnOfficersAvailable.Name = "btnOfficersAvailable"
        Me.btnOfficersAvailable.Text = "Officers Available"
        Me.btnOfficersAvailable.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOfficersAvailable)
        Me.lblOfficersAvailable.Name = "lblOfficersAvailable"
        Me.lblOfficersAvailable.Text = "Officers Available"
        Me.lblOfficersAvailable.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblOfficersAvailable)
        Me.btnOfficersDefault.Name = "btnOfficersDefault"
        Me.btnOfficersDefault.Text = "Officers Default"
        Me.btnOfficersDefault.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOfficersDefault)
        Me.lblOfficersDefault.Name = "lblOfficersDefault"
        Me.lblOfficersDefault.Text = "Officers Default"
        Me.lblOfficersDefault.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblOfficersDefault)
        Me.btnOfficersBack.Name = "btnOfficersBack"
        Me.btnOfficersBack.Text = "Officers Back"
        Me.btnOfficersBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOfficersBack)
        Me.lblOfficersBack.Name = "lblOfficersBack"
        Me.lblOfficersBack.Text = "Officers Back"
        Me.lblOfficersBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblOfficersBack)
        Me.btnOfficersDispatched.Name = "btnOfficersDispatched"
        Me.btnOfficersDispatched.Text = "Officers Dispatched"
        Me.btnOfficersDispatched.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOfficersDispatched)
        Me.lblOfficersDispatched.Name = "lblOfficersDispatched"
        Me.lblOfficersDispatched.Text = "Officers Dispatched"
        Me.lblOfficersDispatched.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblOfficersDispatched)
        Me.tvActiveOfficers.Name = "tvActiveOfficers"
        Me.tvActiveOfficers.Nodes.Add(New System.Windows.Forms.TreeNode("Group", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Available Officer"), New System.Windows.Forms.TreeNode("Dispatched Officer")}))
        Me.tvActiveOfficers.ExpandAll()
        Me.tvActiveOfficers.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.tvActiveOfficers)
        Me.lblActiveTab.Name = "lblActiveTab"
        Me.lblActiveTab.Text = "Active Tab"
        Me.lblActiveTab.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblActiveTab)
        Me.btnActiveTabFore.Name = "btnActiveTabFore"
        Me.btnActiveTabFore.Text = "Active Tab Fore"
        Me.btnActiveTabFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnActiveTabFore)
        Me.lblActiveTabFore.Name = "lblActiveTabFore"
        Me.lblActiveTabFore.Text = "Active Tab Fore"
        Me.lblActiveTabFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblActiveTabFore)
        Me.lblPendingTab.Name = "lblPendingTab"
        Me.lblPendingTab.Text = "Pending Tab"
        Me.lblPendingTab.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblPendingTab)
        Me.btnPendingTabFore.Name = "btnPendingTabFore"
        Me.btnPendingTabFore.Text = "Pending Tab Fore"
        Me.btnPendingTabFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPendingTabFore)
        Me.lblPendingTabFore.Name = "lblPendingTabFore"
        Me.lblPendingTabFore.Text = "Pending Tab Fore"
        Me.lblPendingTabFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblPendingTabFore)
        Me.lblHistoricalTab.Name = "lblHistoricalTab"
        Me.lblHistoricalTab.Text = "Historical Tab"
        Me.lblHistoricalTab.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHistoricalTab)
        Me.btnHistoricalTabFore.Name = "btnHistoricalTabFore"
        Me.btnHistoricalTabFore.Text = "Historical Tab Fore"
        Me.btnHistoricalTabFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnHistoricalTabFore)
        Me.lblHistoricalTabFore.Name = "lblHistoricalTabFore"
        Me.lblHistoricalTabFore.Text = "Historical Tab Fore"
        Me.lblHistoricalTabFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHistoricalTabFore)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Label2"
        Me.Label2.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label2)
        Me.cbFontSize.Name = "cbFontSize"
        Me.cbFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16"})
        Me.cbFontSize.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbFontSize)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Text = "Group Box8"
        Me.GroupBox8.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox8)
        Me.btnHeaderBack.Name = "btnHeaderBack"
        Me.btnHeaderBack.Text = "Header Back"
        Me.btnHeaderBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnHeaderBack)
        Me.lblHeaderBack.Name = "lblHeaderBack"
        Me.lblHeaderBack.Text = "Header Back"
        Me.lblHeaderBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHeaderBack)
        Me.btnHeaderFore.Name = "btnHeaderFore"
        Me.btnHeaderFore.Text = "Header Fore"
        Me.btnHeaderFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnHeaderFore)
        Me.lblHeaderFore.Name = "lblHeaderFore"
        Me.lblHeaderFore.Text = "Header Fore"
        Me.lblHeaderFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHeaderFore)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Text = "Header"
        Me.lblHeader.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHeader)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Text = "Group Box9"
        Me.GroupBox9.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox9)
        Me.btnListActiveBack.Name = "btnListActiveBack"
        Me.btnListActiveBack.Text = "List Active Back"
        Me.btnListActiveBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnListActiveBack)
        Me.lblListActiveBack.Name = "lblListActiveBack"
        Me.lblListActiveBack.Text = "List Active Back"
        Me.lblListActiveBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblListActiveBack)
        Me.btnListActiveFore.Name = "btnListActiveFore"
        Me.btnListActiveFore.Text = "List Active Fore"
        Me.btnListActiveFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnListActiveFore)
        Me.lblListActiveFore.Name = "lblListActiveFore"
        Me.lblListActiveFore.Text = "List Active Fore"
        Me.lblListActiveFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblListActiveFore)
        Me.lblListActive.Name = "lblListActive"
        Me.lblListActive.Text = "List Active"
        Me.lblListActive.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblListActive)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Text = "Group Box10"
        Me.GroupBox10.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox10)
        Me.lblListSelection.Name = "lblListSelection"
        Me.lblListSelection.Text = "List Selection"
        Me.lblListSelection.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblListSelection)
        Me.btnListSelectionFore.Name = "btnListSelectionFore"
        Me.btnListSelectionFore.Text = "List Selection Fore"
        Me.btnListSelectionFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnListSelectionFore)
        Me.lblListSelectionFore.Name = "lblListSelectionFore"
        Me.lblListSelectionFore.Text = "List Selection Fore"
        Me.lblListSelectionFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblListSelectionFore)
        Me.btnListSelectionBack.Name = "btnListSelectionBack"
        Me.btnListSelectionBack.Text = "List Selection Back"
        Me.btnListSelectionBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnListSelectionBack)
        Me.lblListSelectionBack.Name = "lblListSelectionBack"
        Me.lblListSelectionBack.Text = "List Selection Back"
        Me.lblListSelectionBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblListSelectionBack)
        Me.lblActiveList.Name = "lblActiveList"
        Me.lblActiveList.Text = "Active List"
        Me.lblActiveList.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblActiveList)
        Me.btnActiveListFore.Name = "btnActiveListFore"
        Me.btnActiveListFore.Text = "Active List Fore"
        Me.btnActiveListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnActiveListFore)
        Me.lblActiveListFore.Name = "lblActiveListFore"
        Me.lblActiveListFore.Text = "Active List Fore"
        Me.lblActiveListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblActiveListFore)
        Me.btnActiveListBack.Name = "btnActiveListBack"
        Me.btnActiveListBack.Text = "Active List Back"
        Me.btnActiveListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnActiveListBack)
        Me.lblActiveListBack.Name = "lblActiveListBack"
        Me.lblActiveListBack.Text = "Active List Back"
        Me.lblActiveListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblActiveListBack)
        Me.btnNotesBack.Name = "btnNotesBack"
        Me.btnNotesBack.Text = "Notes Back"
        Me.btnNotesBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnNotesBack)
        Me.lblNotesBack.Name = "lblNotesBack"
        Me.lblNotesBack.Text = "Notes Back"
        Me.lblNotesBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblNotesBack)
        Me.btnNotesFore.Name = "btnNotesFore"
        Me.btnNotesFore.Text = "Notes Fore"
        Me.btnNotesFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnNotesFore)
        Me.lblNotesFore.Name = "lblNotesFore"
        Me.lblNotesFore.Text = "Notes Fore"
        Me.lblNotesFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblNotesFore)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Text = "Notes"
        Me.lblNotes.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblNotes)
        Me.lblPendingList.Name = "lblPendingList"
        Me.lblPendingList.Text = "Pending List"
        Me.lblPendingList.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblPendingList)
        Me.btnPendingListFore.Name = "btnPendingListFore"
        Me.btnPendingListFore.Text = "Pending List Fore"
        Me.btnPendingListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPendingListFore)
        Me.lblPendingListFore.Name = "lblPendingListFore"
        Me.lblPendingListFore.Text = "Pending List Fore"
        Me.lblPendingListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblPendingListFore)
        Me.btnPendingListBack.Name = "btnPendingListBack"
        Me.btnPendingListBack.Text = "Pending List Back"
        Me.btnPendingListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPendingListBack)
        Me.lblPendingListBack.Name = "lblPendingListBack"
        Me.lblPendingListBack.Text = "Pending List Back"
        Me.lblPendingListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblPendingListBack)
        Me.lblHistoricalList.Name = "lblHistoricalList"
        Me.lblHistoricalList.Text = "Historical List"
        Me.lblHistoricalList.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHistoricalList)
        Me.btnHistoricalListFore.Name = "btnHistoricalListFore"
        Me.btnHistoricalListFore.Text = "Historical List Fore"
        Me.btnHistoricalListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnHistoricalListFore)
        Me.lblHistoricalListFore.Name = "lblHistoricalListFore"
        Me.lblHistoricalListFore.Text = "Historical List Fore"
        Me.lblHistoricalListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHistoricalListFore)
        Me.btnHistoricalListBack.Name = "btnHistoricalListBack"
        Me.btnHistoricalListBack.Text = "Historical List Back"
        Me.btnHistoricalListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnHistoricalListBack)
        Me.lblHistoricalListBack.Name = "lblHistoricalListBack"
        Me.lblHistoricalListBack.Text = "Historical List Back"
        Me.lblHistoricalListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblHistoricalListBack)
        Me.lblAActiveList.Name = "lblAActiveList"
        Me.lblAActiveList.Text = "AActive List"
        Me.lblAActiveList.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAActiveList)
        Me.btnAActiveListFore.Name = "btnAActiveListFore"
        Me.btnAActiveListFore.Text = "AActive List Fore"
        Me.btnAActiveListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnAActiveListFore)
        Me.lblAActiveListFore.Name = "lblAActiveListFore"
        Me.lblAActiveListFore.Text = "AActive List Fore"
        Me.lblAActiveListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAActiveListFore)
        Me.btnAActiveListBack.Name = "btnAActiveListBack"
        Me.btnAActiveListBack.Text = "AActive List Back"
        Me.btnAActiveListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnAActiveListBack)
        Me.lblAActiveListBack.Name = "lblAActiveListBack"
        Me.lblAActiveListBack.Text = "AActive List Back"
        Me.lblAActiveListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAActiveListBack)
        Me.lblAPendingList.Name = "lblAPendingList"
        Me.lblAPendingList.Text = "APending List"
        Me.lblAPendingList.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAPendingList)
        Me.btnAPendingListFore.Name = "btnAPendingListFore"
        Me.btnAPendingListFore.Text = "APending List Fore"
        Me.btnAPendingListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnAPendingListFore)
        Me.lblAPendingListFore.Name = "lblAPendingListFore"
        Me.lblAPendingListFore.Text = "APending List Fore"
        Me.lblAPendingListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAPendingListFore)
        Me.btnAPendingListBack.Name = "btnAPendingListBack"
        Me.btnAPendingListBack.Text = "APending List Back"
        Me.btnAPendingListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnAPendingListBack)
        Me.lblAPendingListBack.Name = "lblAPendingListBack"
        Me.lblAPendingListBack.Text = "APending List Back"
        Me.lblAPendingListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAPendingListBack)
        Me.lblAHistoricalList.Name = "lblAHistoricalList"
        Me.lblAHistoricalList.Text = "AHistorical List"
        Me.lblAHistoricalList.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAHistoricalList)
        Me.btnAHistoricalListFore.Name = "btnAHistoricalListFore"
        Me.btnAHistoricalListFore.Text = "AHistorical List Fore"
        Me.btnAHistoricalListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnAHistoricalListFore)
        Me.lblAHistoricalListFore.Name = "lblAHistoricalListFore"
        Me.lblAHistoricalListFore.Text = "AHistorical List Fore"
        Me.lblAHistoricalListFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAHistoricalListFore)
        Me.btnAHistoricalListBack.Name = "btnAHistoricalListBack"
        Me.btnAHistoricalListBack.Text = "AHistorical List Back"
        Me.btnAHistoricalListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnAHistoricalListBack)
        Me.lblAHistoricalListBack.Name = "lblAHistoricalListBack"
        Me.lblAHistoricalListBack.Text = "AHistorical List Back"
        Me.lblAHistoricalListBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblAHistoricalListBack)
        Me.btnCallControlBack.Name = "btnCallControlBack"
        Me.btnCallControlBack.Text = "Call Control Back"
        Me.btnCallControlBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnCallControlBack)
        Me.lblCallControlBack.Name = "lblCallControlBack"
        Me.lblCallControlBack.Text = "Call Control Back"
        Me.lblCallControlBack.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCallControlBack)
        Me.btnCallControlFore.Name = "btnCallControlFore"
        Me.btnCallControlFore.Text = "Call Control Fore"
        Me.btnCallControlFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnCallControlFore)
        Me.lblCallControlFore.Name = "lblCallControlFore"
        Me.lblCallControlFore.Text = "Call Control Fore"
        Me.lblCallControlFore.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCallControlFore)
        Me.lblCallControl.Name = "lblCallControl"
        Me.lblCallControl.Text = "Call Control"
        Me.lblCallControl.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCallControl)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.TabControl)
        Me.TabPage_Active_Call_List_Colors.Name = "TabPage_Active_Call_List_Colors"
        Me.TabPage_Active_Call_List_Colors.Text = "Tab Page Active Call List Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Active_Call_List_Colors)
        Me.TabPage_Pending_Call_List_Colors.Name = "TabPage_Pending_Call_List_Colors"
        Me.TabPage_Pending_Call_List_Colors.Text = "Tab Page Pending Call List Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Pending_Call_List_Colors)
        Me.TabPage_Historical_Call_List_Colors.Name = "TabPage_Historical_Call_List_Colors"
        Me.TabPage_Historical_Call_List_Colors.Text = "Tab Page Historical Call List Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Historical_Call_List_Colors)
        Me.TabPage_Active_Officer_List_Colors.Name = "TabPage_Active_Officer_List_Colors"
        Me.TabPage_Active_Officer_List_Colors.Text = "Tab Page Active Officer List Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Active_Officer_List_Colors)
        Me.TabPage_Active_Call_Colors.Name = "TabPage_Active_Call_Colors"
        Me.TabPage_Active_Call_Colors.Text = "Tab Page Active Call Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Active_Call_Colors)
        Me.TabControl_List_Selection_Colors.Name = "TabControl_List_Selection_Colors"
        Me.TabControl_List_Selection_Colors.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.TabControl_List_Selection_Colors)
        Me.TabPage_Clock_Colors.Name = "TabPage_Clock_Colors"
        Me.TabPage_Clock_Colors.Text = "Tab Page Clock Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Clock_Colors)
        Me.TabPage_Toolbar_Colors.Name = "TabPage_Toolbar_Colors"
        Me.TabPage_Toolbar_Colors.Text = "Tab Page Toolbar Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Toolbar_Colors)
        Me.TabPage_List_Header_Colors.Name = "TabPage_List_Header_Colors"
        Me.TabPage_List_Header_Colors.Text = "Tab Page List Header Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_List_Header_Colors)
        Me.TabPage_Active_Call_Marker_Colors.Name = "TabPage_Active_Call_Marker_Colors"
        Me.TabPage_Active_Call_Marker_Colors.Text = "Tab Page Active Call Marker Colors"
        Me.TabControl.TabPages.Add(Me.TabPage_Active_Call_Marker_Colors)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "Tab Page5"
        Me.TabControl.TabPages.Add(Me.TabPage5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel4)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel11)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel12)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel10)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel6)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel5)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel8)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel9)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.Panel7)
        Me.TabPage_SpellCheck_Settings.Name = "TabPage_SpellCheck_Settings"
        Me.TabPage_SpellCheck_Settings.Text = "Tab Page Spell Check Settings"
        Me.TabControl.TabPages.Add(Me.TabPage_SpellCheck_Settings)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Text = "Save"
        Me.btnSave.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnSave)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Text = "Open"
        Me.btnOpen.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOpen)
        Me.tbLocation.Name = "tbLocation"
        Me.tbLocation.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbLocation)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Label3"
        Me.Label3.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label3)
        Me.cbDictionary.Name = "cbDictionary"
        Me.cbDictionary.Text = "Dictionary"
        Me.cbDictionary.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbDictionary)
        Me.cbDigits.Name = "cbDigits"
        Me.cbDigits.Text = "Digits"
        Me.cbDigits.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbDigits)
        Me.cbIgnoreURL.Name = "cbIgnoreURL"
        Me.cbIgnoreURL.Text = "Ignore URL"
        Me.cbIgnoreURL.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbIgnoreURL)
        Me.cbIgnoreCap.Name = "cbIgnoreCap"
        Me.cbIgnoreCap.Text = "Ignore Cap"
        Me.cbIgnoreCap.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbIgnoreCap)
        Me.cbAutoCheck.Name = "cbAutoCheck"
        Me.cbAutoCheck.Text = "Auto Check"
        Me.cbAutoCheck.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.cbAutoCheck)
        Me.Controls.Add(Me.pnlLayout)
        Me.Name = "frmUserSettings"
        Me.Size = New System.Drawing.Size(900, 640)
        Me.Text = "User Settings"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel



End Class
