<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCallMenu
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
        Me.lblDispatched = New System.Windows.Forms.Label()
        Me.lblArrived = New System.Windows.Forms.Label()
        Me.lblEnRoute = New System.Windows.Forms.Label()
        Me.lblCompleted = New System.Windows.Forms.Label()
        Me.lblCall = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblDispatched
        '
        Me.lblDispatched.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDispatched.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispatched.Location = New System.Drawing.Point(3, 38)
        Me.lblDispatched.Name = "lblDispatched"
        Me.lblDispatched.Size = New System.Drawing.Size(75, 17)
        Me.lblDispatched.TabIndex = 2
        '
        'lblArrived
        '
        Me.lblArrived.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblArrived.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArrived.Location = New System.Drawing.Point(165, 38)
        Me.lblArrived.Name = "lblArrived"
        Me.lblArrived.Size = New System.Drawing.Size(75, 17)
        Me.lblArrived.TabIndex = 3
        '
        'lblEnRoute
        '
        Me.lblEnRoute.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEnRoute.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnRoute.Location = New System.Drawing.Point(84, 38)
        Me.lblEnRoute.Name = "lblEnRoute"
        Me.lblEnRoute.Size = New System.Drawing.Size(75, 17)
        Me.lblEnRoute.TabIndex = 4
        '
        'lblCompleted
        '
        Me.lblCompleted.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCompleted.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompleted.Location = New System.Drawing.Point(246, 38)
        Me.lblCompleted.Name = "lblCompleted"
        Me.lblCompleted.Size = New System.Drawing.Size(75, 17)
        Me.lblCompleted.TabIndex = 5
        '
        'lblCall
        '
        Me.lblCall.AutoSize = True
        Me.lblCall.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall.Location = New System.Drawing.Point(4, 4)
        Me.lblCall.Name = "lblCall"
        Me.lblCall.Size = New System.Drawing.Size(64, 14)
        Me.lblCall.TabIndex = 6
        Me.lblCall.TabStop = True
        Me.lblCall.Text = "Call Number"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 14)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Dispatched"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(87, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 14)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "En Route"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(168, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 14)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Arrived"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(249, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 14)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Cleared"
        '
        'ctlCallMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCall)
        Me.Controls.Add(Me.lblCompleted)
        Me.Controls.Add(Me.lblEnRoute)
        Me.Controls.Add(Me.lblArrived)
        Me.Controls.Add(Me.lblDispatched)
        Me.Name = "ctlCallMenu"
        Me.Size = New System.Drawing.Size(324, 61)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDispatched As System.Windows.Forms.Label
    Friend WithEvents lblArrived As System.Windows.Forms.Label
    Friend WithEvents lblEnRoute As System.Windows.Forms.Label
    Friend WithEvents lblCompleted As System.Windows.Forms.Label
    Friend WithEvents lblCall As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
