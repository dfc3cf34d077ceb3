<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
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
        Me.wbReportViewer = New System.Windows.Forms.WebBrowser
        Me.lblOneMoment = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'wbReportViewer
        '
        Me.wbReportViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbReportViewer.Location = New System.Drawing.Point(0, 0)
        Me.wbReportViewer.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbReportViewer.Name = "wbReportViewer"
        Me.wbReportViewer.Size = New System.Drawing.Size(1122, 685)
        Me.wbReportViewer.TabIndex = 0
        '
        'lblOneMoment
        '
        Me.lblOneMoment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOneMoment.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOneMoment.Location = New System.Drawing.Point(0, 0)
        Me.lblOneMoment.Name = "lblOneMoment"
        Me.lblOneMoment.Size = New System.Drawing.Size(1122, 685)
        Me.lblOneMoment.TabIndex = 1
        Me.lblOneMoment.Text = "One moment please...."
        Me.lblOneMoment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1122, 685)
        Me.Controls.Add(Me.lblOneMoment)
        Me.Controls.Add(Me.wbReportViewer)
        Me.Name = "frmReport"
        Me.Text = "Dispatch Report"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbReportViewer As System.Windows.Forms.WebBrowser
    Friend WithEvents lblOneMoment As System.Windows.Forms.Label
End Class
