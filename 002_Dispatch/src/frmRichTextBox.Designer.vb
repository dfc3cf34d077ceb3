<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRichTextBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRichTextBox))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.rtbNotes = New Keyoti.RapidSpell.AYTRichTextBox()
        Me.RapidSpellAsYouType_Notes = New Keyoti.RapidSpell.RapidSpellAsYouType(Me.components)
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(448, 249)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 26)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackgroundImage = CType(resources.GetObject("btnOK.BackgroundImage"), System.Drawing.Image)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(367, 249)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 26)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'rtbNotes
        '
        Me.rtbNotes.ContextMenuDefault = Nothing
        Me.rtbNotes.ContextMenuStripDefault = Nothing
        Me.rtbNotes.Location = New System.Drawing.Point(13, 13)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.ShowCutCopyPasteContextMenu = False
        Me.rtbNotes.Size = New System.Drawing.Size(510, 230)
        Me.rtbNotes.TabIndex = 2
        Me.rtbNotes.Text = ""
        Me.rtbNotes.UnderlineYOffset = 0
        Me.rtbNotes.UseUndoCompatibleTextAccess = False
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
        Me.RapidSpellAsYouType_Notes.TextComponent = Me.rtbNotes
        Me.RapidSpellAsYouType_Notes.UnderlineColor = System.Drawing.Color.Red
        Me.RapidSpellAsYouType_Notes.UnderlineStyle = Keyoti.RapidSpell.UnderlineStyle.Squiggle
        Me.RapidSpellAsYouType_Notes.UpdateAllTextBoxes = True
        Me.RapidSpellAsYouType_Notes.UserDictionaryFile = Nothing
        Me.RapidSpellAsYouType_Notes.V2Parser = True
        '
        'frmRichTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(535, 278)
        Me.ControlBox = False
        Me.Controls.Add(Me.rtbNotes)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmRichTextBox"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rtbNotes As Keyoti.RapidSpell.AYTRichTextBox
    Friend WithEvents RapidSpellAsYouType_Notes As Keyoti.RapidSpell.RapidSpellAsYouType
End Class
