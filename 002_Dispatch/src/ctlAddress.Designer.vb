<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAddress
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbDirection = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbApt = New System.Windows.Forms.TextBox
        Me.tbStreet = New System.Windows.Forms.TextBox
        Me.tbNumber = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(303, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Street Type"
        '
        'cbType
        '
        Me.cbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbType.DropDownWidth = 100
        Me.cbType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbType.Location = New System.Drawing.Point(301, 15)
        Me.cbType.Name = "cbType"
        Me.cbType.Size = New System.Drawing.Size(101, 21)
        Me.cbType.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(53, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Direction"
        '
        'cbDirection
        '
        Me.cbDirection.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbDirection.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDirection.DropDownWidth = 125
        Me.cbDirection.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbDirection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDirection.Location = New System.Drawing.Point(51, 15)
        Me.cbDirection.Name = "cbDirection"
        Me.cbDirection.Size = New System.Drawing.Size(84, 21)
        Me.cbDirection.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(410, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Apt./Suite"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(144, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Street"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Number"
        '
        'tbApt
        '
        Me.tbApt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbApt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbApt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbApt.Location = New System.Drawing.Point(407, 15)
        Me.tbApt.MaxLength = 50
        Me.tbApt.Name = "tbApt"
        Me.tbApt.Size = New System.Drawing.Size(59, 21)
        Me.tbApt.TabIndex = 5
        '
        'tbStreet
        '
        Me.tbStreet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbStreet.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbStreet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbStreet.Location = New System.Drawing.Point(140, 15)
        Me.tbStreet.MaxLength = 50
        Me.tbStreet.Name = "tbStreet"
        Me.tbStreet.Size = New System.Drawing.Size(155, 21)
        Me.tbStreet.TabIndex = 3
        '
        'tbNumber
        '
        Me.tbNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbNumber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbNumber.Location = New System.Drawing.Point(0, 15)
        Me.tbNumber.MaxLength = 50
        Me.tbNumber.Name = "tbNumber"
        Me.tbNumber.Size = New System.Drawing.Size(47, 21)
        Me.tbNumber.TabIndex = 1
        '
        'ctlAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbApt)
        Me.Controls.Add(Me.tbStreet)
        Me.Controls.Add(Me.tbNumber)
        Me.Name = "ctlAddress"
        Me.Size = New System.Drawing.Size(468, 37)
        _First_Load = True
        Load_Dropdowns()
        _First_Load = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbDirection As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbApt As System.Windows.Forms.TextBox
    Friend WithEvents tbStreet As System.Windows.Forms.TextBox
    Friend WithEvents tbNumber As System.Windows.Forms.TextBox

End Class
