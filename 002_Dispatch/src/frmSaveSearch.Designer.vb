<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveSearch))
      Me.btnSave = New System.Windows.Forms.Button()
      Me.btnCancel = New System.Windows.Forms.Button()
      Me.tbTitle = New System.Windows.Forms.TextBox()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.tbNote = New System.Windows.Forms.TextBox()
      Me.SuspendLayout()
      '
      'btnSave
      '
      Me.btnSave.BackgroundImage = CType(resources.GetObject("btnSave.BackgroundImage"), System.Drawing.Image)
      Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnSave.Location = New System.Drawing.Point(160, 148)
      Me.btnSave.Name = "btnSave"
      Me.btnSave.Size = New System.Drawing.Size(75, 24)
      Me.btnSave.TabIndex = 0
      Me.btnSave.Text = "&Save"
      Me.btnSave.UseVisualStyleBackColor = True
      '
      'btnCancel
      '
      Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
      Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnCancel.Location = New System.Drawing.Point(241, 148)
      Me.btnCancel.Name = "btnCancel"
      Me.btnCancel.Size = New System.Drawing.Size(75, 24)
      Me.btnCancel.TabIndex = 1
      Me.btnCancel.Text = "&Cancel"
      Me.btnCancel.UseVisualStyleBackColor = True
      '
      'tbTitle
      '
      Me.tbTitle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.tbTitle.Font = New System.Drawing.Font("Tahoma", 8.25!)
      Me.tbTitle.Location = New System.Drawing.Point(13, 26)
      Me.tbTitle.Name = "tbTitle"
      Me.tbTitle.Size = New System.Drawing.Size(303, 21)
      Me.tbTitle.TabIndex = 2
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label1.Location = New System.Drawing.Point(13, 5)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(67, 13)
      Me.Label1.TabIndex = 3
      Me.Label1.Text = "Search Title:"
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(13, 54)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(75, 13)
      Me.Label2.TabIndex = 5
      Me.Label2.Text = "Search Notes:"
      '
      'tbNote
      '
      Me.tbNote.Font = New System.Drawing.Font("Tahoma", 8.25!)
      Me.tbNote.Location = New System.Drawing.Point(13, 76)
      Me.tbNote.Multiline = True
      Me.tbNote.Name = "tbNote"
      Me.tbNote.Size = New System.Drawing.Size(303, 64)
      Me.tbNote.TabIndex = 4
      '
      'frmSaveSearch
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.SystemColors.Control
      Me.ClientSize = New System.Drawing.Size(328, 180)
      Me.ControlBox = False
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.tbNote)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.tbTitle)
      Me.Controls.Add(Me.btnCancel)
      Me.Controls.Add(Me.btnSave)
      Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmSaveSearch"
      Me.ShowIcon = False
      Me.ShowInTaskbar = False
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Save Search"
      Me.TopMost = True
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents btnSave As System.Windows.Forms.Button
   Friend WithEvents btnCancel As System.Windows.Forms.Button
   Friend WithEvents tbTitle As System.Windows.Forms.TextBox
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents tbNote As System.Windows.Forms.TextBox
End Class
