<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMiscCallLogReportWindow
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
        Me.components = New System.ComponentModel.Container
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource
        Me.dtMiscCallLogBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsMiscCallLog = New Dispatch.dsMiscCallLog
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer
        CType(Me.dtMiscCallLogBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsMiscCallLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtMiscCallLogBindingSource
        '
        Me.dtMiscCallLogBindingSource.DataMember = "dtMiscCallLog"
        Me.dtMiscCallLogBindingSource.DataSource = Me.dsMiscCallLog
        '
        'dsMiscCallLog
        '
        Me.dsMiscCallLog.DataSetName = "dsMiscCallLog"
        Me.dsMiscCallLog.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "dsMisc"
        ReportDataSource1.Value = Me.dtMiscCallLogBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "Dispatch.rptMiscCallLog.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(677, 617)
        Me.ReportViewer1.TabIndex = 0
        '
        'frmMiscCallLogReportWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 617)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Name = "frmMiscCallLogReportWindow"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Misc Call Log"
        CType(Me.dtMiscCallLogBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsMiscCallLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents dtMiscCallLogBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents dsMiscCallLog As Dispatch.dsMiscCallLog
End Class
