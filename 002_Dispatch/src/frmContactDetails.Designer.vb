Partial Public Class frmContactDetails

    'Required by the Windows Form Designer
    'The controls are laid out plainly: one flowing panel in field order, tab pages in the tab control,
    'the columns in the only grid.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TabPage_General = New System.Windows.Forms.TabPage()
        Me.tpPhoneNumbers = New System.Windows.Forms.TabPage()
        Me.dgvPhoneNumbers = New System.Windows.Forms.DataGridView()
        Me.PhoneNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneExtention = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneTypeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EntityPhoneID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnRemovePhone = New System.Windows.Forms.Button()
        Me.btnPhoneAdd = New System.Windows.Forms.Button()
        Me.ctlPhoneType = New Dispatch.ctlAbbreviatedDropDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tbPhoneExt = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tbPhone = New System.Windows.Forms.TextBox()
        Me.tpOtherIDs = New System.Windows.Forms.TabPage()
        Me.dgvOther = New System.Windows.Forms.DataGridView()
        Me.NumberTypeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumberType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EntityOtherID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOtherRemove = New System.Windows.Forms.Button()
        Me.btnOtherAdd = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tbOtherNumber = New System.Windows.Forms.TextBox()
        Me.ctlOtherType = New Dispatch.ctlAbbreviatedDropDown()
        Me.gbAddress = New System.Windows.Forms.GroupBox()
        Me.tbZip = New System.Windows.Forms.TextBox()
        Me.tbState = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbCity = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbStreetType = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbDirection = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbAptNumber = New System.Windows.Forms.TextBox()
        Me.tbStreet = New System.Windows.Forms.TextBox()
        Me.tbStreetNumber = New System.Windows.Forms.TextBox()
        Me.gbPersonalInformation = New System.Windows.Forms.GroupBox()
        Me.ctlEyeColor = New Dispatch.ctlAbbreviatedDropDown()
        Me.ctlHairColor = New Dispatch.ctlAbbreviatedDropDown()
        Me.ctlRace = New Dispatch.ctlAbbreviatedDropDown()
        Me.ctlGender = New Dispatch.ctlAbbreviatedDropDown()
        Me.tbHeight = New System.Windows.Forms.TextBox()
        Me.tbWeight = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbLicState = New System.Windows.Forms.TextBox()
        Me.tbLicenseNumber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbDOB = New System.Windows.Forms.TextBox()
        Me.tbMiddleName = New System.Windows.Forms.TextBox()
        Me.tbFirstName = New System.Windows.Forms.TextBox()
        Me.tbLastName = New System.Windows.Forms.TextBox()
        Me.TabPage_Additional = New System.Windows.Forms.TabPage()
        Me.TabPage_History = New System.Windows.Forms.TabPage()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvFeatures = New System.Windows.Forms.DataGridView()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.dgvAlias = New System.Windows.Forms.DataGridView()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.dgvCautions = New System.Windows.Forms.DataGridView()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.dgvAssociates = New System.Windows.Forms.DataGridView()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CautionType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KnownAssociateType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Associate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DistinguishingFeature = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OtherNameType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvReports = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabControl_Entity = New Dispatch.CustomTabControl()
        Me.TabControl1 = New Dispatch.CustomTabControl()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.labelContactZip = New System.Windows.Forms.TextBox()
        Me.labelContactState = New System.Windows.Forms.TextBox()
        Me.labelContactWeight = New System.Windows.Forms.TextBox()
        Me.labelContactHeight = New System.Windows.Forms.TextBox()
        Me.labelContactDLState = New System.Windows.Forms.TextBox()
        Me.pk_Report = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReportDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReportType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Location = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContactType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pk_DispatchCall = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pk_Group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsCompleted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlLayout = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.AutoScroll = True
        Me.pnlLayout.Name = "pnlLayout"
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        Me.btnOK.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOK)
        Me.TabPage_General.Name = "TabPage_General"
        Me.TabPage_General.Text = "Tab Page General"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage_General)
        Me.tpPhoneNumbers.Name = "tpPhoneNumbers"
        Me.tpPhoneNumbers.Text = "tp Phone Numbers"
        Me.TabControl_Entity.TabPages.Add(Me.tpPhoneNumbers)
        Me.dgvPhoneNumbers.Name = "dgvPhoneNumbers"
        Me.dgvPhoneNumbers.Size = New System.Drawing.Size(640, 220)
        Me.dgvPhoneNumbers.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvPhoneNumbers)
        Me.btnRemovePhone.Name = "btnRemovePhone"
        Me.btnRemovePhone.Text = "Remove Phone"
        Me.btnRemovePhone.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnRemovePhone)
        Me.btnPhoneAdd.Name = "btnPhoneAdd"
        Me.btnPhoneAdd.Text = "Phone Add"
        Me.btnPhoneAdd.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnPhoneAdd)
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
        Me.tpOtherIDs.Name = "tpOtherIDs"
        Me.tpOtherIDs.Text = "tp Other IDs"
        Me.TabControl_Entity.TabPages.Add(Me.tpOtherIDs)
        Me.dgvOther.Name = "dgvOther"
        Me.dgvOther.Size = New System.Drawing.Size(640, 220)
        Me.dgvOther.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvOther)
        Me.btnOtherRemove.Name = "btnOtherRemove"
        Me.btnOtherRemove.Text = "Other Remove"
        Me.btnOtherRemove.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOtherRemove)
        Me.btnOtherAdd.Name = "btnOtherAdd"
        Me.btnOtherAdd.Text = "Other Add"
        Me.btnOtherAdd.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.btnOtherAdd)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Label20"
        Me.Label20.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label20)
        Me.tbOtherNumber.Name = "tbOtherNumber"
        Me.tbOtherNumber.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbOtherNumber)
        Me.ctlOtherType.Name = "ctlOtherType"
        Me.pnlLayout.Controls.Add(Me.ctlOtherType)
        Me.gbAddress.Name = "gbAddress"
        Me.gbAddress.Text = "Address"
        Me.gbAddress.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.gbAddress)
        Me.tbZip.Name = "tbZip"
        Me.tbZip.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbZip)
        Me.tbState.Name = "tbState"
        Me.tbState.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbState)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Label15"
        Me.Label15.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label15)
        Me.tbCity.Name = "tbCity"
        Me.tbCity.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbCity)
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
        Me.gbPersonalInformation.Name = "gbPersonalInformation"
        Me.gbPersonalInformation.Text = "Personal Information"
        Me.gbPersonalInformation.Size = New System.Drawing.Size(220, 120)
        Me.pnlLayout.Controls.Add(Me.gbPersonalInformation)
        Me.ctlEyeColor.Name = "ctlEyeColor"
        Me.pnlLayout.Controls.Add(Me.ctlEyeColor)
        Me.ctlHairColor.Name = "ctlHairColor"
        Me.pnlLayout.Controls.Add(Me.ctlHairColor)
        Me.ctlRace.Name = "ctlRace"
        Me.pnlLayout.Controls.Add(Me.ctlRace)
        Me.ctlGender.Name = "ctlGender"
        Me.pnlLayout.Controls.Add(Me.ctlGender)
        Me.tbHeight.Name = "tbHeight"
        Me.tbHeight.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbHeight)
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
        Me.tbDOB.Name = "tbDOB"
        Me.tbDOB.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbDOB)
        Me.tbMiddleName.Name = "tbMiddleName"
        Me.tbMiddleName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbMiddleName)
        Me.tbFirstName.Name = "tbFirstName"
        Me.tbFirstName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbFirstName)
        Me.tbLastName.Name = "tbLastName"
        Me.tbLastName.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.tbLastName)
        Me.TabPage_Additional.Name = "TabPage_Additional"
        Me.TabPage_Additional.Text = "Tab Page Additional"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage_Additional)
        Me.TabPage_History.Name = "TabPage_History"
        Me.TabPage_History.Text = "Tab Page History"
        Me.TabControl_Entity.TabPages.Add(Me.TabPage_History)
        Me.dgvFeatures.Name = "dgvFeatures"
        Me.dgvFeatures.Size = New System.Drawing.Size(640, 220)
        Me.dgvFeatures.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvFeatures)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Label21"
        Me.Label21.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label21)
        Me.dgvAlias.Name = "dgvAlias"
        Me.dgvAlias.Size = New System.Drawing.Size(640, 220)
        Me.dgvAlias.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvAlias)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Label24"
        Me.Label24.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label24)
        Me.dgvCautions.Name = "dgvCautions"
        Me.dgvCautions.Size = New System.Drawing.Size(640, 220)
        Me.dgvCautions.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvCautions)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Label23"
        Me.Label23.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label23)
        Me.dgvAssociates.Name = "dgvAssociates"
        Me.dgvAssociates.Size = New System.Drawing.Size(640, 220)
        Me.dgvAssociates.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvAssociates)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Label22"
        Me.Label22.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Label22)
        Me.dgvReports.Name = "dgvReports"
        Me.dgvReports.Size = New System.Drawing.Size(640, 220)
        Me.dgvReports.AllowUserToAddRows = False
        Me.pnlLayout.Controls.Add(Me.dgvReports)
        Me.TabControl_Entity.Name = "TabControl_Entity"
        Me.TabControl_Entity.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.TabControl_Entity)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(640, 260)
        Me.pnlLayout.Controls.Add(Me.TabControl1)
        Me.Button1.Name = "Button1"
        Me.Button1.Text = "Button1"
        Me.Button1.AutoSize = True
        Me.pnlLayout.Controls.Add(Me.Button1)
        Me.labelContactZip.Name = "labelContactZip"
        Me.labelContactZip.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelContactZip)
        Me.labelContactState.Name = "labelContactState"
        Me.labelContactState.Size = New System.Drawing.Size(160, 21)
        Me.pnlLayout.Controls.Add(Me.labelContactState)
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
        MyBase.Name = "frmContactDetails"
        Me.Size = New System.Drawing.Size(900, 640)
        MyBase.Text = "Contact Details"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlLayout As System.Windows.Forms.FlowLayoutPanel

End Class
