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
        Layout_Helper.Place(Me.pnlLayout, Me.tbBusinessName, "tbBusinessName", New System.Drawing.Size(160, 21))
        Layout_Helper.Add_Page(Me.TabControl2, Me.tpBusinessContact, "tpBusinessContact", "tp Business Contact")
        Layout_Helper.Place(Me.pnlLayout, Me.btnBPhoneRemove, "btnBPhoneRemove", "BPhone Remove")
        Layout_Helper.Place(Me.pnlLayout, Me.btnBPhoneAdd, "btnBPhoneAdd", "BPhone Add")
        Layout_Helper.Place(Me.pnlLayout, Me.ctlBPhoneType, "ctlBPhoneType")
        Layout_Helper.Place(Me.pnlLayout, Me.Label33, "Label33", "Label33")
        Layout_Helper.Place(Me.pnlLayout, Me.tbBExt, "tbBExt", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label34, "Label34", "Label34")
        Layout_Helper.Place(Me.pnlLayout, Me.tbBPhone, "tbBPhone", New System.Drawing.Size(160, 21))
        Layout_Helper.Add_Page(Me.TabControl2, Me.TabPage1, "TabPage1", "Tab Page1")
        Me.DataGridView1.AllowUserToAddRows = False
        Layout_Helper.Place(Me.pnlLayout, Me.DataGridView1, "DataGridView1", New System.Drawing.Size(640, 220))
        Layout_Helper.Place(Me.pnlLayout, Me.Button1, "Button1", "Button1")
        Layout_Helper.Place(Me.pnlLayout, Me.Button2, "Button2", "Button2")
        Layout_Helper.Place(Me.pnlLayout, Me.CtlAbbreviatedDropDown1, "CtlAbbreviatedDropDown1")
        Layout_Helper.Place(Me.pnlLayout, Me.Label30, "Label30", "Label30")
        Layout_Helper.Place(Me.pnlLayout, Me.TextBox7, "TextBox7", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label31, "Label31", "Label31")
        Layout_Helper.Place(Me.pnlLayout, Me.TextBox8, "TextBox8", New System.Drawing.Size(160, 21))
        Layout_Helper.Add_Page(Me.TabControl2, Me.TabPage2, "TabPage2", "Tab Page2")
        Me.DataGridView2.AllowUserToAddRows = False
        Layout_Helper.Place(Me.pnlLayout, Me.DataGridView2, "DataGridView2", New System.Drawing.Size(640, 220))
        Layout_Helper.Place(Me.pnlLayout, Me.Button3, "Button3", "Button3")
        Layout_Helper.Place(Me.pnlLayout, Me.Button4, "Button4", "Button4")
        Layout_Helper.Place(Me.pnlLayout, Me.CtlAbbreviatedDropDown2, "CtlAbbreviatedDropDown2")
        Layout_Helper.Place(Me.pnlLayout, Me.Label32, "Label32", "Label32")
        Layout_Helper.Place(Me.pnlLayout, Me.TextBox9, "TextBox9", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox2, "GroupBox2", "Group Box2", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Label35, "Label35", "Label35")
        Layout_Helper.Place(Me.pnlLayout, Me.tbRepBadge, "tbRepBadge", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label36, "Label36", "Label36")
        Layout_Helper.Place(Me.pnlLayout, Me.tbRepTitle, "tbRepTitle", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label37, "Label37", "Label37")
        Layout_Helper.Place(Me.pnlLayout, Me.Label38, "Label38", "Label38")
        Layout_Helper.Place(Me.pnlLayout, Me.Label39, "Label39", "Label39")
        Layout_Helper.Place(Me.pnlLayout, Me.tbRepMiddleName, "tbRepMiddleName", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbRepFirstName, "tbRepFirstName", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbRepLastName, "tbRepLastName", New System.Drawing.Size(160, 21))
        Me.dgvBusinessPhoneNumbers.AllowUserToAddRows = False
        Layout_Helper.Place(Me.pnlLayout, Me.dgvBusinessPhoneNumbers, "dgvBusinessPhoneNumbers", New System.Drawing.Size(640, 220))
        Me.dgvBusinessPhoneNumbers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.BusinessPhoneID})
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "PhoneNumber"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Phone Number"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "Extension"
        Me.DataGridViewTextBoxColumn17.HeaderText = "Extension"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "PhoneType"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "fk_PhoneType"
        Me.DataGridViewTextBoxColumn19.Visible = False
        Me.BusinessPhoneID.Name = "BusinessPhoneID"
        Me.BusinessPhoneID.DataPropertyName = "pk_EntityPhone"
        Me.BusinessPhoneID.Visible = False
        Layout_Helper.Place(Me.pnlLayout, Me.ctlRepAgency, "ctlRepAgency", New System.Drawing.Size(220, 120))
        Me.ctlRepAgency.Tree_Type = "External Agency"
        Layout_Helper.Place(Me.pnlLayout, Me.Label40, "Label40", "Label40")
        Layout_Helper.Place(Me.pnlLayout, Me.ctlGender, "ctlGender")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCautionType, "lblCautionType", "Caution Type")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCautionNote, "lblCautionNote", "Caution Note")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCautionNoteB, "lblCautionNoteB", "Caution Note B")
        Layout_Helper.Place(Me.pnlLayout, Me.lblCautionTypeB, "lblCautionTypeB", "Caution Type B")
        Layout_Helper.Place(Me.pnlLayout, Me.cbContactTypeB, "cbContactTypeB", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label43, "Label43", "Label43")
        Layout_Helper.Place(Me.pnlLayout, Me.tbDOB, "tbDOB", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.btnPhoneEdit, "btnPhoneEdit", "Phone Edit")
        Layout_Helper.Place(Me.pnlLayout, Me.btnBPhoneEdit, "btnBPhoneEdit", "BPhone Edit")
        Layout_Helper.Place(Me.pnlLayout, Me.btnOtherEdit, "btnOtherEdit", "Other Edit")
        Layout_Helper.Place(Me.pnlLayout, Me.TabControl_Entity, "TabControl_Entity", New System.Drawing.Size(640, 260))
        Layout_Helper.Place(Me.pnlLayout, Me.TabControl1, "TabControl1", New System.Drawing.Size(640, 260))
        Layout_Helper.Place(Me.pnlLayout, Me.TabControl2, "TabControl2", New System.Drawing.Size(640, 260))
        Layout_Helper.Place(Me.pnlLayout, Me.lblNoRecords, "lblNoRecords", "No Records")
        Layout_Helper.Place(Me.pnlLayout, Me.labelContactZip, "labelContactZip", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.labelContactState, "labelContactState", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.cbContactType, "cbContactType", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.lblContactType, "lblContactType", "Contact Type")
        Layout_Helper.Add_Page(Me.TabControl_Entity, Me.TabPage_Person, "TabPage_Person", "Tab Page Person")
        Layout_Helper.Add_Page(Me.TabControl_Entity, Me.TabPage_Business, "TabPage_Business", "Tab Page Business")
        Layout_Helper.Add_Page(Me.TabControl_Entity, Me.TabPage_Agency, "TabPage_Agency", "Tab Page Agency")
        Layout_Helper.Place(Me.pnlLayout, Me.btnOK, "btnOK", "OK")
        Layout_Helper.Place(Me.pnlLayout, Me.btnCancel, "btnCancel", "Cancel")
        Layout_Helper.Place(Me.pnlLayout, Me.gbPersonalInformation, "gbPersonalInformation", "Personal Information", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.btnSearch, "btnSearch", "Search")
        Layout_Helper.Place(Me.pnlLayout, Me.tbMiddleName, "tbMiddleName", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbFirstName, "tbFirstName", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbLastName, "tbLastName", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label4, "Label4", "Label4")
        Layout_Helper.Place(Me.pnlLayout, Me.Label3, "Label3", "Label3")
        Layout_Helper.Place(Me.pnlLayout, Me.Label2, "Label2", "Label2")
        Layout_Helper.Place(Me.pnlLayout, Me.Label1, "Label1", "Label1")
        Layout_Helper.Place(Me.pnlLayout, Me.tbWeight, "tbWeight", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label8, "Label8", "Label8")
        Layout_Helper.Place(Me.pnlLayout, Me.tbLicState, "tbLicState", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbLicenseNumber, "tbLicenseNumber", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbHeight, "tbHeight", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.ctlRace, "ctlRace")
        Layout_Helper.Place(Me.pnlLayout, Me.ctlEyeColor, "ctlEyeColor")
        Layout_Helper.Place(Me.pnlLayout, Me.ctlHairColor, "ctlHairColor")
        Layout_Helper.Place(Me.pnlLayout, Me.gbAddress, "gbAddress", "Address", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Label10, "Label10", "Label10")
        Layout_Helper.Place(Me.pnlLayout, Me.Label11, "Label11", "Label11")
        Layout_Helper.Place(Me.pnlLayout, Me.Label12, "Label12", "Label12")
        Layout_Helper.Place(Me.pnlLayout, Me.tbAptNumber, "tbAptNumber", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbStreet, "tbStreet", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbStreetNumber, "tbStreetNumber", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label14, "Label14", "Label14")
        Layout_Helper.Place(Me.pnlLayout, Me.cbStreetType, "cbStreetType", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label13, "Label13", "Label13")
        Layout_Helper.Place(Me.pnlLayout, Me.cbDirection, "cbDirection", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label15, "Label15", "Label15")
        Layout_Helper.Place(Me.pnlLayout, Me.tbCity, "tbCity", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbZip, "tbZip", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbState, "tbState", New System.Drawing.Size(160, 21))
        Layout_Helper.Add_Page(Me.TabControl1, Me.tpPhoneNumbers, "tpPhoneNumbers", "tp Phone Numbers")
        Layout_Helper.Add_Page(Me.TabControl1, Me.tpOtherIDs, "tpOtherIDs", "tp Other IDs")
        Layout_Helper.Place(Me.pnlLayout, Me.ctlPhoneType, "ctlPhoneType")
        Layout_Helper.Place(Me.pnlLayout, Me.Label19, "Label19", "Label19")
        Layout_Helper.Place(Me.pnlLayout, Me.tbPhoneExt, "tbPhoneExt", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label18, "Label18", "Label18")
        Layout_Helper.Place(Me.pnlLayout, Me.tbPhone, "tbPhone", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.btnPhoneAdd, "btnPhoneAdd", "Phone Add")
        Layout_Helper.Place(Me.pnlLayout, Me.btnRemovePhone, "btnRemovePhone", "Remove Phone")
        Me.dgvPhoneNumbers.AllowUserToAddRows = False
        Layout_Helper.Place(Me.pnlLayout, Me.dgvPhoneNumbers, "dgvPhoneNumbers", New System.Drawing.Size(640, 220))
        Me.dgvPhoneNumbers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PhoneNumber, Me.PhoneExtention, Me.PhoneType, Me.PhoneTypeID, Me.EntityPhoneID})
        Me.PhoneNumber.Name = "PhoneNumber"
        Me.PhoneNumber.DataPropertyName = "PhoneNumber"
        Me.PhoneNumber.HeaderText = "Phone Number"
        Me.PhoneExtention.Name = "PhoneExtention"
        Me.PhoneExtention.DataPropertyName = "Extension"
        Me.PhoneExtention.HeaderText = "Extension"
        Me.PhoneType.Name = "PhoneType"
        Me.PhoneType.DataPropertyName = "PhoneType"
        Me.PhoneType.HeaderText = "Type"
        Me.PhoneTypeID.Name = "PhoneTypeID"
        Me.PhoneTypeID.DataPropertyName = "fk_PhoneType"
        Me.PhoneTypeID.Visible = False
        Me.EntityPhoneID.Name = "EntityPhoneID"
        Me.EntityPhoneID.DataPropertyName = "pk_EntityPhone"
        Me.EntityPhoneID.Visible = False
        Layout_Helper.Place(Me.pnlLayout, Me.btnOtherRemove, "btnOtherRemove", "Other Remove")
        Layout_Helper.Place(Me.pnlLayout, Me.btnOtherAdd, "btnOtherAdd", "Other Add")
        Layout_Helper.Place(Me.pnlLayout, Me.ctlOtherType, "ctlOtherType")
        Layout_Helper.Place(Me.pnlLayout, Me.Label20, "Label20", "Label20")
        Layout_Helper.Place(Me.pnlLayout, Me.tbOtherNumber, "tbOtherNumber", New System.Drawing.Size(160, 21))
        Me.dgvOther.AllowUserToAddRows = False
        Layout_Helper.Place(Me.pnlLayout, Me.dgvOther, "dgvOther", New System.Drawing.Size(640, 220))
        Me.dgvOther.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NumberType, Me.Number, Me.NumberTypeID, Me.EntityOtherID})
        Me.NumberType.Name = "NumberType"
        Me.NumberType.DataPropertyName = "IDNumberType"
        Me.NumberType.HeaderText = "Type"
        Me.Number.Name = "Number"
        Me.Number.DataPropertyName = "Number"
        Me.Number.HeaderText = "Number"
        Me.NumberTypeID.Name = "NumberTypeID"
        Me.NumberTypeID.DataPropertyName = "fk_IDNumberType"
        Me.NumberTypeID.Visible = False
        Me.EntityOtherID.Name = "EntityOtherID"
        Me.EntityOtherID.DataPropertyName = "pk_EntityOtherID"
        Me.EntityOtherID.Visible = False
        Layout_Helper.Place(Me.pnlLayout, Me.GroupBox1, "GroupBox1", "Group Box1", New System.Drawing.Size(220, 120))
        Layout_Helper.Place(Me.pnlLayout, Me.Label22, "Label22", "Label22")
        Layout_Helper.Place(Me.pnlLayout, Me.tbBusinessZip, "tbBusinessZip", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label23, "Label23", "Label23")
        Layout_Helper.Place(Me.pnlLayout, Me.tbBusinessState, "tbBusinessState", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label24, "Label24", "Label24")
        Layout_Helper.Place(Me.pnlLayout, Me.tbBusinessCity, "tbBusinessCity", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label25, "Label25", "Label25")
        Layout_Helper.Place(Me.pnlLayout, Me.cbBusinessStreetType, "cbBusinessStreetType", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label26, "Label26", "Label26")
        Layout_Helper.Place(Me.pnlLayout, Me.cbBusinessStreetDirection, "cbBusinessStreetDirection", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label27, "Label27", "Label27")
        Layout_Helper.Place(Me.pnlLayout, Me.Label28, "Label28", "Label28")
        Layout_Helper.Place(Me.pnlLayout, Me.Label29, "Label29", "Label29")
        Layout_Helper.Place(Me.pnlLayout, Me.tbBusinessApartment, "tbBusinessApartment", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbBusinessStreet, "tbBusinessStreet", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.tbBusinessStreetNumber, "tbBusinessStreetNumber", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.Label21, "Label21", "Label21")
        Layout_Helper.Place(Me.pnlLayout, Me.labelContactWeight, "labelContactWeight", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.labelContactHeight, "labelContactHeight", New System.Drawing.Size(160, 21))
        Layout_Helper.Place(Me.pnlLayout, Me.labelContactDLState, "labelContactDLState", New System.Drawing.Size(160, 21))
        Me.Controls.Add(Me.pnlLayout)
        Me.Name = "frmAddEditContact"
        Me.Size = New System.Drawing.Size(900, 640)
        Me.Text = "Add Edit Contact"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel

End Class
