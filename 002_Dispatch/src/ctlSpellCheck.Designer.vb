<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSpellCheck
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSpellCheck))
        Me.cbAutoCheck = New System.Windows.Forms.CheckBox()
        Me.cbIgnoreCap = New System.Windows.Forms.CheckBox()
        Me.cbIgnoreURL = New System.Windows.Forms.CheckBox()
        Me.cbDigits = New System.Windows.Forms.CheckBox()
        Me.cbDictionary = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbLocation = New System.Windows.Forms.TextBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'cbAutoCheck
        '
        Me.cbAutoCheck.AutoSize = True
        Me.cbAutoCheck.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoCheck.Location = New System.Drawing.Point(14, 13)
        Me.cbAutoCheck.Name = "cbAutoCheck"
        Me.cbAutoCheck.Size = New System.Drawing.Size(222, 17)
        Me.cbAutoCheck.TabIndex = 1
        Me.cbAutoCheck.Text = "Automatically check spelling as you type."
        Me.cbAutoCheck.UseVisualStyleBackColor = True
        '
        'cbIgnoreCap
        '
        Me.cbIgnoreCap.AutoSize = True
        Me.cbIgnoreCap.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIgnoreCap.Location = New System.Drawing.Point(14, 37)
        Me.cbIgnoreCap.Name = "cbIgnoreCap"
        Me.cbIgnoreCap.Size = New System.Drawing.Size(147, 17)
        Me.cbIgnoreCap.TabIndex = 2
        Me.cbIgnoreCap.Text = "Ignore capitalized words."
        Me.cbIgnoreCap.UseVisualStyleBackColor = True
        '
        'cbIgnoreURL
        '
        Me.cbIgnoreURL.AutoSize = True
        Me.cbIgnoreURL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIgnoreURL.Location = New System.Drawing.Point(14, 61)
        Me.cbIgnoreURL.Name = "cbIgnoreURL"
        Me.cbIgnoreURL.Size = New System.Drawing.Size(301, 17)
        Me.cbIgnoreURL.TabIndex = 3
        Me.cbIgnoreURL.Text = "Ignore URL's && email addresses (Ex: email@address.com)"
        Me.cbIgnoreURL.UseVisualStyleBackColor = True
        '
        'cbDigits
        '
        Me.cbDigits.AutoSize = True
        Me.cbDigits.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDigits.Location = New System.Drawing.Point(14, 85)
        Me.cbDigits.Name = "cbDigits"
        Me.cbDigits.Size = New System.Drawing.Size(189, 17)
        Me.cbDigits.TabIndex = 4
        Me.cbDigits.Text = "Ignore words with digits (Ex: P22)"
        Me.cbDigits.UseVisualStyleBackColor = True
        '
        'cbDictionary
        '
        Me.cbDictionary.AutoSize = True
        Me.cbDictionary.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDictionary.Location = New System.Drawing.Point(14, 109)
        Me.cbDictionary.Name = "cbDictionary"
        Me.cbDictionary.Size = New System.Drawing.Size(208, 17)
        Me.cbDictionary.TabIndex = 5
        Me.cbDictionary.Text = "Allow custom dictionary (User Setting)"
        Me.cbDictionary.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(35, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(207, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Specify location for custom dictionary file:"
        '
        'tbLocation
        '
        Me.tbLocation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbLocation.Location = New System.Drawing.Point(32, 150)
        Me.tbLocation.Name = "tbLocation"
        Me.tbLocation.Size = New System.Drawing.Size(288, 21)
        Me.tbLocation.TabIndex = 5
        '
        'btnOpen
        '
        Me.btnOpen.BackgroundImage = CType(resources.GetObject("btnOpen.BackgroundImage"), System.Drawing.Image)
        Me.btnOpen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOpen.Location = New System.Drawing.Point(327, 150)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(28, 20)
        Me.btnOpen.TabIndex = 6
        Me.btnOpen.Text = "..."
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.BackgroundImage = CType(resources.GetObject("btnSave.BackgroundImage"), System.Drawing.Image)
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(280, 185)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'ctlSpellCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.tbLocation)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbDictionary)
        Me.Controls.Add(Me.cbDigits)
        Me.Controls.Add(Me.cbIgnoreURL)
        Me.Controls.Add(Me.cbIgnoreCap)
        Me.Controls.Add(Me.cbAutoCheck)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlSpellCheck"
        Me.Size = New System.Drawing.Size(386, 218)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbAutoCheck As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreCap As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreURL As System.Windows.Forms.CheckBox
    Friend WithEvents cbDigits As System.Windows.Forms.CheckBox
    Friend WithEvents cbDictionary As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbLocation As System.Windows.Forms.TextBox
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog

End Class
