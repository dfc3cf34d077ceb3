<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditAgencyContact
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditAgencyContact))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbSpecificInformation = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbAgentBadge = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbAgentName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbExternalReport = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbNotes = New Keyoti.RapidSpell.AYTRichTextBox()
        Me.RapidSpellAsYouType_Notes = New Keyoti.RapidSpell.RapidSpellAsYouType(Me.components)
        Me.chkContacted = New System.Windows.Forms.CheckBox()
        Me.chkArrived = New System.Windows.Forms.CheckBox()
        Me.chkCleared = New System.Windows.Forms.CheckBox()
        Me.dtpContacted_Date = New Dispatch.CustomDateTimePicker()
        Me.dtpArrived_Date = New Dispatch.CustomDateTimePicker()
        Me.dtpCleared_Date = New Dispatch.CustomDateTimePicker()
        Me.dtpContacted_Time = New Dispatch.CustomDateTimePicker()
        Me.dtpArrived_Time = New Dispatch.CustomDateTimePicker()
        Me.dtpCleared_Time = New Dispatch.CustomDateTimePicker()
        Me.CtlTreeExternalAgency = New Dispatch.ctlTree()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackgroundImage = CType(resources.GetObject("btnOK.BackgroundImage"), System.Drawing.Image)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(507, 441)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(588, 441)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(15, 309)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Notes"
        '
        'tbSpecificInformation
        '
        Me.tbSpecificInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSpecificInformation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSpecificInformation.Location = New System.Drawing.Point(12, 283)
        Me.tbSpecificInformation.MaxLength = 100
        Me.tbSpecificInformation.Name = "tbSpecificInformation"
        Me.tbSpecificInformation.Size = New System.Drawing.Size(651, 21)
        Me.tbSpecificInformation.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 268)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Specific Information"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 14)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "External Agency"
        '
        'tbAgentBadge
        '
        Me.tbAgentBadge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAgentBadge.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbAgentBadge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbAgentBadge.Location = New System.Drawing.Point(12, 243)
        Me.tbAgentBadge.MaxLength = 20
        Me.tbAgentBadge.Name = "tbAgentBadge"
        Me.tbAgentBadge.Size = New System.Drawing.Size(142, 21)
        Me.tbAgentBadge.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 228)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Agent Contacted (Badge/ID)"
        '
        'tbAgentName
        '
        Me.tbAgentName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAgentName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbAgentName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbAgentName.Location = New System.Drawing.Point(160, 243)
        Me.tbAgentName.MaxLength = 50
        Me.tbAgentName.Name = "tbAgentName"
        Me.tbAgentName.Size = New System.Drawing.Size(283, 21)
        Me.tbAgentName.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(163, 228)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Contact Name"
        '
        'tbExternalReport
        '
        Me.tbExternalReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbExternalReport.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbExternalReport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbExternalReport.Location = New System.Drawing.Point(449, 243)
        Me.tbExternalReport.MaxLength = 50
        Me.tbExternalReport.Name = "tbExternalReport"
        Me.tbExternalReport.Size = New System.Drawing.Size(214, 21)
        Me.tbExternalReport.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(452, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "External Report Reference Number"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Contacted"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 115)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Arrived"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 165)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Cleared"
        '
        'tbNotes
        '
        Me.tbNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbNotes.ContextMenuDefault = Nothing
        Me.tbNotes.ContextMenuStripDefault = Nothing
        Me.tbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbNotes.Location = New System.Drawing.Point(12, 324)
        Me.tbNotes.MaxLength = 500
        Me.tbNotes.Name = "tbNotes"
        Me.tbNotes.ShowCutCopyPasteContextMenu = False
        Me.tbNotes.Size = New System.Drawing.Size(651, 111)
        Me.tbNotes.TabIndex = 15
        Me.tbNotes.Text = ""
        Me.tbNotes.UnderlineYOffset = 0
        Me.tbNotes.UseUndoCompatibleTextAccess = False
        '
        'RapidSpellAsYouType_Notes
        '
        Me.RapidSpellAsYouType_Notes.AddMenuText = "Add"
        Me.RapidSpellAsYouType_Notes.AllowAnyCase = False
        Me.RapidSpellAsYouType_Notes.AllowMixedCase = False
        Me.RapidSpellAsYouType_Notes.CheckAsYouType = True
        Me.RapidSpellAsYouType_Notes.CheckCompoundWords = False
        Me.RapidSpellAsYouType_Notes.ConsiderationRange = 500
        Me.RapidSpellAsYouType_Notes.ContextMenuStripEnabled = True
        Me.RapidSpellAsYouType_Notes.DictFilePath = Nothing
        Me.RapidSpellAsYouType_Notes.FindCapitalizedSuggestions = False
        Me.RapidSpellAsYouType_Notes.GUILanguage = Keyoti.RapidSpell.LanguageType.English
        Me.RapidSpellAsYouType_Notes.IgnoreAllMenuText = "Ignore All"
        Me.RapidSpellAsYouType_Notes.IgnoreCapitalizedWords = False
        Me.RapidSpellAsYouType_Notes.IgnoreURLsAndEmailAddresses = True
        Me.RapidSpellAsYouType_Notes.IgnoreWordsWithDigits = True
        Me.RapidSpellAsYouType_Notes.IgnoreXML = False
        Me.RapidSpellAsYouType_Notes.IncludeUserDictionaryInSuggestions = False
        Me.RapidSpellAsYouType_Notes.LanguageParser = Keyoti.RapidSpell.LanguageType.English
        Me.RapidSpellAsYouType_Notes.LookIntoHyphenatedText = True
        Me.RapidSpellAsYouType_Notes.SeparateHyphenWords = False
        Me.RapidSpellAsYouType_Notes.ShowAddMenuOption = True
        Me.RapidSpellAsYouType_Notes.ShowSuggestionsContextMenu = True
        Me.RapidSpellAsYouType_Notes.ShowSuggestionsWhenTextIsSelected = False
        Me.RapidSpellAsYouType_Notes.SuggestionsMethod = Keyoti.RapidSpell.SuggestionsMethodType.HashingSuggestions
        Me.RapidSpellAsYouType_Notes.SuggestSplitWords = True
        Me.RapidSpellAsYouType_Notes.TextComponent = Me.tbNotes
        Me.RapidSpellAsYouType_Notes.UnderlineColor = System.Drawing.Color.Red
        Me.RapidSpellAsYouType_Notes.UnderlineStyle = Keyoti.RapidSpell.UnderlineStyle.Squiggle
        Me.RapidSpellAsYouType_Notes.UpdateAllTextBoxes = True
        Me.RapidSpellAsYouType_Notes.UserDictionaryFile = Nothing
        Me.RapidSpellAsYouType_Notes.V2Parser = True
        '
        'chkContacted
        '
        Me.chkContacted.AutoSize = True
        Me.chkContacted.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkContacted.Location = New System.Drawing.Point(21, 84)
        Me.chkContacted.Name = "chkContacted"
        Me.chkContacted.Size = New System.Drawing.Size(13, 12)
        Me.chkContacted.TabIndex = 2
        Me.chkContacted.UseVisualStyleBackColor = True
        '
        'chkArrived
        '
        Me.chkArrived.AutoSize = True
        Me.chkArrived.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkArrived.Location = New System.Drawing.Point(21, 134)
        Me.chkArrived.Name = "chkArrived"
        Me.chkArrived.Size = New System.Drawing.Size(13, 12)
        Me.chkArrived.TabIndex = 5
        Me.chkArrived.UseVisualStyleBackColor = True
        '
        'chkCleared
        '
        Me.chkCleared.AutoSize = True
        Me.chkCleared.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkCleared.Location = New System.Drawing.Point(21, 184)
        Me.chkCleared.Name = "chkCleared"
        Me.chkCleared.Size = New System.Drawing.Size(13, 12)
        Me.chkCleared.TabIndex = 8
        Me.chkCleared.UseVisualStyleBackColor = True
        '
        'dtpContacted_Date
        '
        Me.dtpContacted_Date.Enabled = False
        Me.dtpContacted_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpContacted_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpContacted_Date.Location = New System.Drawing.Point(40, 80)
        Me.dtpContacted_Date.Name = "dtpContacted_Date"
        Me.dtpContacted_Date.Size = New System.Drawing.Size(120, 21)
        Me.dtpContacted_Date.TabIndex = 3
        '
        'dtpArrived_Date
        '
        Me.dtpArrived_Date.Enabled = False
        Me.dtpArrived_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpArrived_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpArrived_Date.Location = New System.Drawing.Point(40, 130)
        Me.dtpArrived_Date.Name = "dtpArrived_Date"
        Me.dtpArrived_Date.Size = New System.Drawing.Size(120, 21)
        Me.dtpArrived_Date.TabIndex = 6
        '
        'dtpCleared_Date
        '
        Me.dtpCleared_Date.Enabled = False
        Me.dtpCleared_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCleared_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCleared_Date.Location = New System.Drawing.Point(40, 180)
        Me.dtpCleared_Date.Name = "dtpCleared_Date"
        Me.dtpCleared_Date.Size = New System.Drawing.Size(120, 21)
        Me.dtpCleared_Date.TabIndex = 9
        '
        'dtpContacted_Time
        '
        Me.dtpContacted_Time.Enabled = False
        Me.dtpContacted_Time.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpContacted_Time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpContacted_Time.Location = New System.Drawing.Point(166, 80)
        Me.dtpContacted_Time.Name = "dtpContacted_Time"
        Me.dtpContacted_Time.ShowUpDown = True
        Me.dtpContacted_Time.Size = New System.Drawing.Size(117, 21)
        Me.dtpContacted_Time.TabIndex = 4
        '
        'dtpArrived_Time
        '
        Me.dtpArrived_Time.Enabled = False
        Me.dtpArrived_Time.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpArrived_Time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpArrived_Time.Location = New System.Drawing.Point(166, 130)
        Me.dtpArrived_Time.Name = "dtpArrived_Time"
        Me.dtpArrived_Time.ShowUpDown = True
        Me.dtpArrived_Time.Size = New System.Drawing.Size(117, 21)
        Me.dtpArrived_Time.TabIndex = 7
        '
        'dtpCleared_Time
        '
        Me.dtpCleared_Time.Enabled = False
        Me.dtpCleared_Time.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCleared_Time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpCleared_Time.Location = New System.Drawing.Point(166, 180)
        Me.dtpCleared_Time.Name = "dtpCleared_Time"
        Me.dtpCleared_Time.ShowUpDown = True
        Me.dtpCleared_Time.Size = New System.Drawing.Size(117, 21)
        Me.dtpCleared_Time.TabIndex = 10
        '
        'CtlTreeExternalAgency
        '
        Me.CtlTreeExternalAgency.BackColor = System.Drawing.Color.Transparent
        Me.CtlTreeExternalAgency.Control_Background_Color = System.Drawing.Color.Empty
        Me.CtlTreeExternalAgency.Control_Font_Color = System.Drawing.Color.Empty
        Me.CtlTreeExternalAgency.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlTreeExternalAgency.Location = New System.Drawing.Point(12, 26)
        Me.CtlTreeExternalAgency.Name = "CtlTreeExternalAgency"
        Me.CtlTreeExternalAgency.Selected_Agency_ID = 0
        Me.CtlTreeExternalAgency.Selected_Location_ID = 0
        Me.CtlTreeExternalAgency.Show_Check_Boxes = False
        Me.CtlTreeExternalAgency.Size = New System.Drawing.Size(651, 36)
        Me.CtlTreeExternalAgency.TabIndex = 1
        Me.CtlTreeExternalAgency.Tree_Type = "External Agency"
        '
        'frmAddEditAgencyContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(675, 471)
        Me.ControlBox = False
        Me.Controls.Add(Me.CtlTreeExternalAgency)
        Me.Controls.Add(Me.tbNotes)
        Me.Controls.Add(Me.tbExternalReport)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbAgentName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbAgentBadge)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbSpecificInformation)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.dtpCleared_Time)
        Me.Controls.Add(Me.dtpArrived_Time)
        Me.Controls.Add(Me.dtpContacted_Time)
        Me.Controls.Add(Me.dtpCleared_Date)
        Me.Controls.Add(Me.dtpArrived_Date)
        Me.Controls.Add(Me.dtpContacted_Date)
        Me.Controls.Add(Me.chkCleared)
        Me.Controls.Add(Me.chkArrived)
        Me.Controls.Add(Me.chkContacted)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAddEditAgencyContact"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Agency Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CtlTreeExternalAgency As ctlTree
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbSpecificInformation As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbAgentBadge As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbAgentName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbExternalReport As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbNotes As Keyoti.RapidSpell.AYTRichTextBox
    Friend WithEvents RapidSpellAsYouType_Notes As Keyoti.RapidSpell.RapidSpellAsYouType
    Friend WithEvents chkContacted As System.Windows.Forms.CheckBox
    Friend WithEvents chkArrived As System.Windows.Forms.CheckBox
    Friend WithEvents chkCleared As System.Windows.Forms.CheckBox
    Friend WithEvents dtpContacted_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpArrived_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCleared_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpContacted_Time As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpArrived_Time As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCleared_Time As System.Windows.Forms.DateTimePicker
End Class
