Partial Class frmAddEditContact
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbBusinessName As System.Windows.Forms.TextBox
    Friend WithEvents tpBusinessContact As System.Windows.Forms.TabPage
    Friend WithEvents btnBPhoneRemove As System.Windows.Forms.Button
    Friend WithEvents btnBPhoneAdd As System.Windows.Forms.Button
    Friend WithEvents ctlBPhoneType As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents tbBExt As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents tbBPhone As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CtlAbbreviatedDropDown1 As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CtlAbbreviatedDropDown2 As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents tbRepBadge As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents tbRepTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents tbRepMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents tbRepFirstName As System.Windows.Forms.TextBox
    Friend WithEvents tbRepLastName As System.Windows.Forms.TextBox
    Friend WithEvents PhoneNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneExtention As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneTypeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntityPhoneID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumberTypeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumberType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntityOtherID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBusinessPhoneNumbers As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ctlRepAgency As Dispatch.ctlTree
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BusinessPhoneID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ctlGender As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents lblCautionType As System.Windows.Forms.Label
    Friend WithEvents lblCautionNote As System.Windows.Forms.Label
    Friend WithEvents lblCautionNoteB As System.Windows.Forms.Label
    Friend WithEvents lblCautionTypeB As System.Windows.Forms.Label
    Friend WithEvents cbContactTypeB As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents tbDOB As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnPhoneEdit As System.Windows.Forms.Button
    Friend WithEvents btnBPhoneEdit As System.Windows.Forms.Button
    Friend WithEvents btnOtherEdit As System.Windows.Forms.Button
    Friend WithEvents TabControl_Entity As CustomTabControl
    Friend WithEvents TabControl1 As CustomTabControl
    Friend WithEvents TabControl2 As CustomTabControl
    Friend WithEvents lblNoRecords As System.Windows.Forms.Label
    Friend WithEvents tmrNoRecords As System.Windows.Forms.Timer
    Friend WithEvents labelContactZip As System.Windows.Forms.TextBox
    Friend WithEvents labelContactState As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    'The controls are laid out plainly: one flowing panel in field order, tab pages in the tab control,
    'the columns in the only grid.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tbBusinessName = New System.Windows.Forms.TextBox()
        Me.tpBusinessContact = New System.Windows.Forms.TabPage()
        Me.btnBPhoneRemove = New System.Windows.Forms.Button()
        Me.btnBPhoneAdd = New System.Windows.Forms.Button()
        Me.ctlBPhoneType = New Dispatch.ctlAbbreviatedDropDown()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.tbBExt = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.tbBPhone = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CtlAbbreviatedDropDown1 = New Dispatch.ctlAbbreviatedDropDown()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CtlAbbreviatedDropDown2 = New Dispatch.ctlAbbreviatedDropDown()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.tbRepBadge = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.tbRepTitle = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.tbRepMiddleName = New System.Windows.Forms.TextBox()
        Me.tbRepFirstName = New System.Windows.Forms.TextBox()
        Me.tbRepLastName = New System.Windows.Forms.TextBox()
        Me.PhoneNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneExtention = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneTypeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EntityPhoneID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumberTypeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumberType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EntityOtherID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBusinessPhoneNumbers = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ctlRepAgency = New Dispatch.ctlTree()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BusinessPhoneID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ctlGender = New Dispatch.ctlAbbreviatedDropDown()
        Me.lblCautionType = New System.Windows.Forms.Label()
        Me.lblCautionNote = New System.Windows.Forms.Label()
        Me.lblCautionNoteB = New System.Windows.Forms.Label()
        Me.lblCautionTypeB = New System.Windows.Forms.Label()
        Me.cbContactTypeB = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.tbDOB = New System.Windows.Forms.MaskedTextBox()
        Me.btnPhoneEdit = New System.Windows.Forms.Button()
        Me.btnBPhoneEdit = New System.Windows.Forms.Button()
        Me.btnOtherEdit = New System.Windows.Forms.Button()
        Me.TabControl_Entity = New CustomTabControl()
        Me.TabControl1 = New CustomTabControl()
        Me.TabControl2 = New CustomTabControl()
        Me.lblNoRecords = New System.Windows.Forms.Label()
        Me.tmrNoRecords = New System.Windows.Forms.Timer(Me.components)
        Me.labelContactZip = New System.Windows.Forms.TextBox()
        Me.labelContactState = New System.Windows.Forms.TextBox()
        Me.cbContactType = New System.Windows.Forms.ComboBox()
        Me.lblContactType = New System.Windows.Forms.Label()
        Me.TabPage_Person = New System.Windows.Forms.TabPage()
        Me.TabPage_Business = New System.Windows.Forms.TabPage()
        Me.TabPage_Agency = New System.Windows.Forms.TabPage()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbPersonalInformation = New System.Windows.Forms.GroupBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.tbMiddleName = New System.Windows.Forms.TextBox()
        Me.tbFirstName = New System.Windows.Forms.TextBox()
        Me.tbLastName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbWeight = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbLicState = New System.Windows.Forms.TextBox()
        Me.tbLicenseNumber = New System.Windows.Forms.TextBox()
        Me.tbHeight = New System.Windows.Forms.TextBox()
        Me.ctlRace = New Dispatch.ctlAbbreviatedDropDown()
        Me.ctlEyeColor = New Dispatch.ctlAbbreviatedDropDown()
        Me.ctlHairColor = New Dispatch.ctlAbbreviatedDropDown()
        Me.gbAddress = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbAptNumber = New System.Windows.Forms.TextBox()
        Me.tbStreet = New System.Windows.Forms.TextBox()
        Me.tbStreetNumber = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbStreetType = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbDirection = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbCity = New System.Windows.Forms.TextBox()
        Me.tbZip = New System.Windows.Forms.TextBox()
        Me.tbState = New System.Windows.Forms.TextBox()
        Me.tpPhoneNumbers = New System.Windows.Forms.TabPage()
        Me.tpOtherIDs = New System.Windows.Forms.TabPage()
        Me.ctlPhoneType = New Dispatch.ctlAbbreviatedDropDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tbPhoneExt = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tbPhone = New System.Windows.Forms.TextBox()
        Me.btnPhoneAdd = New System.Windows.Forms.Button()
        Me.btnRemovePhone = New System.Windows.Forms.Button()
        Me.dgvPhoneNumbers = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOtherRemove = New System.Windows.Forms.Button()
        Me.btnOtherAdd = New System.Windows.Forms.Button()
        Me.ctlOtherType = New Dispatch.ctlAbbreviatedDropDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tbOtherNumber = New System.Windows.Forms.TextBox()
        Me.dgvOther = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tbBusinessZip = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tbBusinessState = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tbBusinessCity = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cbBusinessStreetType = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cbBusinessStreetDirection = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tbBusinessApartment = New System.Windows.Forms.TextBox()
        Me.tbBusinessStreet = New System.Windows.Forms.TextBox()
        Me.tbBusinessStreetNumber = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.labelContactWeight = New Windows.Forms.TextBox()
        Me.labelContactHeight = New Windows.Forms.TextBox()
        Me.labelContactDLState = New Windows.Forms.TextBox()
        Me.pnlLayout = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.AutoScroll = True
        Me.pnlLayout.Name = "pnlLayout"
        Me.tbBusinessName.Name = "tbBusinessName"
        Me.tbBusinessName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBusinessName)
        Me.tpBusinessContact.Name = "tpBusinessContact"
        Me.tpBusinessContact.Text = "tp Business Contact"
        Me.TabControl_Entity.TabPages.Add(Me.tpBusinessContact)
        Me.btnBPhoneRemove.Name = "btnBPhoneRemove"
        Me.btnBPhoneRemove.Text = "BPhone Remove"
        Me.btnBPhoneRemove.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnBPhoneRemove)
        Me.btnBPhoneAdd.Name = "btnBPhoneAdd"
        Me.btnBPhoneAdd.Text = "BPhone Add"
        Me.btnBPhoneAdd.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnBPhoneAdd)
        Me.ctlBPhoneType.Name = "ctlBPhoneType"
        Me.pnlLayout.Controls.Add(Me.ctlBPhoneType)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "Label33"
        Me.Label33.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label33)
        Me.tbBExt.Name = "tbBExt"
        Me.tbBExt.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBExt)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Label34"
        Me.Label34.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label34)
        Me.tbBPhone.Name = "tbBPhone"
        Me.tbBPhone.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBPhone)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Tab Page1"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage1)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(640, 220)
        Me.DataGridView1.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.DataGridView1)
        Me.Button1.Name = "Button1"
        Me.Button1.Text = "Button1"
        Me.Button1.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Button1)
        Me.Button2.Name = "Button2"
        Me.Button2.Text = "Button2"
        Me.Button2.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Button2)
        Me.CtlAbbreviatedDropDown1.Name = "CtlAbbreviatedDropDown1"
        Me.pnlLayout.Controls.Add(Me.CtlAbbreviatedDropDown1)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "Label30"
        Me.Label30.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label30)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.TextBox7)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "Label31"
        Me.Label31.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label31)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.TextBox8)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "Tab Page2"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage2)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(640, 220)
        Me.DataGridView2.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.DataGridView2)
        Me.Button3.Name = "Button3"
        Me.Button3.Text = "Button3"
        Me.Button3.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Button3)
        Me.Button4.Name = "Button4"
        Me.Button4.Text = "Button4"
        Me.Button4.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Button4)
        Me.CtlAbbreviatedDropDown2.Name = "CtlAbbreviatedDropDown2"
        Me.pnlLayout.Controls.Add(Me.CtlAbbreviatedDropDown2)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "Label32"
        Me.Label32.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label32)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.TextBox9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Text = "Group Box2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox2)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "Label35"
        Me.Label35.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label35)
        Me.tbRepBadge.Name = "tbRepBadge"
        Me.tbRepBadge.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbRepBadge)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Label36"
        Me.Label36.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label36)
        Me.tbRepTitle.Name = "tbRepTitle"
        Me.tbRepTitle.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbRepTitle)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "Label37"
        Me.Label37.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label37)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "Label38"
        Me.Label38.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label38)
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "Label39"
        Me.Label39.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label39)
        Me.tbRepMiddleName.Name = "tbRepMiddleName"
        Me.tbRepMiddleName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbRepMiddleName)
        Me.tbRepFirstName.Name = "tbRepFirstName"
        Me.tbRepFirstName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbRepFirstName)
        Me.tbRepLastName.Name = "tbRepLastName"
        Me.tbRepLastName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbRepLastName)
        Me.dgvBusinessPhoneNumbers.Name = "dgvBusinessPhoneNumbers"
        Me.dgvBusinessPhoneNumbers.Size = New System.Drawing.Size(640, 220)
        Me.dgvBusinessPhoneNumbers.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvBusinessPhoneNumbers)
        Me.ctlRepAgency.Name = "ctlRepAgency"
        Me.ctlRepAgency.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.ctlRepAgency)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "Label40"
        Me.Label40.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label40)
        Me.ctlGender.Name = "ctlGender"
        Me.pnlLayout.Controls.Add(Me.ctlGender)
        Me.lblCautionType.Name = "lblCautionType"
        Me.lblCautionType.Text = "Caution Type"
        Me.lblCautionType.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCautionType)
        Me.lblCautionNote.Name = "lblCautionNote"
        Me.lblCautionNote.Text = "Caution Note"
        Me.lblCautionNote.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCautionNote)
        Me.lblCautionNoteB.Name = "lblCautionNoteB"
        Me.lblCautionNoteB.Text = "Caution Note B"
        Me.lblCautionNoteB.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCautionNoteB)
        Me.lblCautionTypeB.Name = "lblCautionTypeB"
        Me.lblCautionTypeB.Text = "Caution Type B"
        Me.lblCautionTypeB.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblCautionTypeB)
        Me.cbContactTypeB.Name = "cbContactTypeB"
        Me.cbContactTypeB.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbContactTypeB)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Label43"
        Me.Label43.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label43)
        Me.tbDOB.Name = "tbDOB"
        Me.tbDOB.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbDOB)
        Me.btnPhoneEdit.Name = "btnPhoneEdit"
        Me.btnPhoneEdit.Text = "Phone Edit"
        Me.btnPhoneEdit.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPhoneEdit)
        Me.btnBPhoneEdit.Name = "btnBPhoneEdit"
        Me.btnBPhoneEdit.Text = "BPhone Edit"
        Me.btnBPhoneEdit.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnBPhoneEdit)
        Me.btnOtherEdit.Name = "btnOtherEdit"
        Me.btnOtherEdit.Text = "Other Edit"
        Me.btnOtherEdit.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOtherEdit)
        Me.TabControl_Entity.Name = "TabControl_Entity"
        Me.TabControl_Entity.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.TabControl_Entity)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.TabControl1)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.TabControl2)
        Me.lblNoRecords.Name = "lblNoRecords"
        Me.lblNoRecords.Text = "No Records"
        Me.lblNoRecords.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblNoRecords)
        Me.labelContactZip.Name = "labelContactZip"
        Me.labelContactZip.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelContactZip)
        Me.labelContactState.Name = "labelContactState"
        Me.labelContactState.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelContactState)
        Me.cbContactType.Name = "cbContactType"
        Me.cbContactType.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbContactType)
        Me.lblContactType.Name = "lblContactType"
        Me.lblContactType.Text = "Contact Type"
        Me.lblContactType.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.lblContactType)
        Me.TabPage_Person.Name = "TabPage_Person"
        Me.TabPage_Person.Text = "Tab Page Person"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage_Person)
        Me.TabPage_Business.Name = "TabPage_Business"
        Me.TabPage_Business.Text = "Tab Page Business"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage_Business)
        Me.TabPage_Agency.Name = "TabPage_Agency"
        Me.TabPage_Agency.Text = "Tab Page Agency"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage_Agency)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        Me.btnOK.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOK)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnCancel)
        Me.gbPersonalInformation.Name = "gbPersonalInformation"
        Me.gbPersonalInformation.Text = "Personal Information"
        Me.gbPersonalInformation.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.gbPersonalInformation)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Text = "Search"
        Me.btnSearch.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnSearch)
        Me.tbMiddleName.Name = "tbMiddleName"
        Me.tbMiddleName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbMiddleName)
        Me.tbFirstName.Name = "tbFirstName"
        Me.tbFirstName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbFirstName)
        Me.tbLastName.Name = "tbLastName"
        Me.tbLastName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbLastName)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Label4"
        Me.Label4.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label4)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Label3"
        Me.Label3.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label3)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Label2"
        Me.Label2.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label2)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Label1"
        Me.Label1.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label1)
        Me.tbWeight.Name = "tbWeight"
        Me.tbWeight.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbWeight)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Label8"
        Me.Label8.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label8)
        Me.tbLicState.Name = "tbLicState"
        Me.tbLicState.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbLicState)
        Me.tbLicenseNumber.Name = "tbLicenseNumber"
        Me.tbLicenseNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbLicenseNumber)
        Me.tbHeight.Name = "tbHeight"
        Me.tbHeight.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbHeight)
        Me.ctlRace.Name = "ctlRace"
        Me.pnlLayout.Controls.Add(Me.ctlRace)
        Me.ctlEyeColor.Name = "ctlEyeColor"
        Me.pnlLayout.Controls.Add(Me.ctlEyeColor)
        Me.ctlHairColor.Name = "ctlHairColor"
        Me.pnlLayout.Controls.Add(Me.ctlHairColor)
        Me.gbAddress.Name = "gbAddress"
        Me.gbAddress.Text = "Address"
        Me.gbAddress.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.gbAddress)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Label10"
        Me.Label10.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label10)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Label11"
        Me.Label11.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label11)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Label12"
        Me.Label12.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label12)
        Me.tbAptNumber.Name = "tbAptNumber"
        Me.tbAptNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbAptNumber)
        Me.tbStreet.Name = "tbStreet"
        Me.tbStreet.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbStreet)
        Me.tbStreetNumber.Name = "tbStreetNumber"
        Me.tbStreetNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbStreetNumber)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Label14"
        Me.Label14.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label14)
        Me.cbStreetType.Name = "cbStreetType"
        Me.cbStreetType.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbStreetType)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Label13"
        Me.Label13.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label13)
        Me.cbDirection.Name = "cbDirection"
        Me.cbDirection.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbDirection)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Label15"
        Me.Label15.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label15)
        Me.tbCity.Name = "tbCity"
        Me.tbCity.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbCity)
        Me.tbZip.Name = "tbZip"
        Me.tbZip.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbZip)
        Me.tbState.Name = "tbState"
        Me.tbState.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbState)
        Me.tpPhoneNumbers.Name = "tpPhoneNumbers"
        Me.tpPhoneNumbers.Text = "tp Phone Numbers"
        Me.TabControl_Entity.TabPages.Add(Me.tpPhoneNumbers)
        Me.tpOtherIDs.Name = "tpOtherIDs"
        Me.tpOtherIDs.Text = "tp Other IDs"
        Me.TabControl_Entity.TabPages.Add(Me.tpOtherIDs)
        Me.ctlPhoneType.Name = "ctlPhoneType"
        Me.pnlLayout.Controls.Add(Me.ctlPhoneType)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Label19"
        Me.Label19.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label19)
        Me.tbPhoneExt.Name = "tbPhoneExt"
        Me.tbPhoneExt.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbPhoneExt)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Label18"
        Me.Label18.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label18)
        Me.tbPhone.Name = "tbPhone"
        Me.tbPhone.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbPhone)
        Me.btnPhoneAdd.Name = "btnPhoneAdd"
        Me.btnPhoneAdd.Text = "Phone Add"
        Me.btnPhoneAdd.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPhoneAdd)
        Me.btnRemovePhone.Name = "btnRemovePhone"
        Me.btnRemovePhone.Text = "Remove Phone"
        Me.btnRemovePhone.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnRemovePhone)
        Me.dgvPhoneNumbers.Name = "dgvPhoneNumbers"
        Me.dgvPhoneNumbers.Size = New System.Drawing.Size(640, 220)
        Me.dgvPhoneNumbers.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvPhoneNumbers)
        Me.btnOtherRemove.Name = "btnOtherRemove"
        Me.btnOtherRemove.Text = "Other Remove"
        Me.btnOtherRemove.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOtherRemove)
        Me.btnOtherAdd.Name = "btnOtherAdd"
        Me.btnOtherAdd.Text = "Other Add"
        Me.btnOtherAdd.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOtherAdd)
        Me.ctlOtherType.Name = "ctlOtherType"
        Me.pnlLayout.Controls.Add(Me.ctlOtherType)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Label20"
        Me.Label20.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label20)
        Me.tbOtherNumber.Name = "tbOtherNumber"
        Me.tbOtherNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbOtherNumber)
        Me.dgvOther.Name = "dgvOther"
        Me.dgvOther.Size = New System.Drawing.Size(640, 220)
        Me.dgvOther.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvOther)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Group Box1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.GroupBox1)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Label22"
        Me.Label22.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label22)
        Me.tbBusinessZip.Name = "tbBusinessZip"
        Me.tbBusinessZip.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBusinessZip)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Label23"
        Me.Label23.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label23)
        Me.tbBusinessState.Name = "tbBusinessState"
        Me.tbBusinessState.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBusinessState)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Label24"
        Me.Label24.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label24)
        Me.tbBusinessCity.Name = "tbBusinessCity"
        Me.tbBusinessCity.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBusinessCity)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Label25"
        Me.Label25.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label25)
        Me.cbBusinessStreetType.Name = "cbBusinessStreetType"
        Me.cbBusinessStreetType.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbBusinessStreetType)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Label26"
        Me.Label26.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label26)
        Me.cbBusinessStreetDirection.Name = "cbBusinessStreetDirection"
        Me.cbBusinessStreetDirection.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.cbBusinessStreetDirection)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Label27"
        Me.Label27.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label27)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Label28"
        Me.Label28.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label28)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Label29"
        Me.Label29.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label29)
        Me.tbBusinessApartment.Name = "tbBusinessApartment"
        Me.tbBusinessApartment.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBusinessApartment)
        Me.tbBusinessStreet.Name = "tbBusinessStreet"
        Me.tbBusinessStreet.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBusinessStreet)
        Me.tbBusinessStreetNumber.Name = "tbBusinessStreetNumber"
        Me.tbBusinessStreetNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbBusinessStreetNumber)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Label21"
        Me.Label21.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label21)
        Me.labelContactWeight.Name = "labelContactWeight"
        Me.labelContactWeight.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelContactWeight)
        Me.labelContactHeight.Name = "labelContactHeight"
        Me.labelContactHeight.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelContactHeight)
        Me.labelContactDLState.Name = "labelContactDLState"
        Me.labelContactDLState.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelContactDLState)
        Me.Controls.Add(Me.pnlLayout)
        Me.Name = "frmAddEditContact"
        Me.Size = New System.Drawing.Size(900, 640)
        Me.Text = "Add Edit Contact"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel

End Class
