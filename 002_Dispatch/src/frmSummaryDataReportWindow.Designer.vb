<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSummaryDataReportWindow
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
        Me.components = New System.ComponentModel.Container()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Me.dtMainReportInfoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsMainReportInfo = New Dispatch.dsMainReportInfo()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        CType(Me.dtMainReportInfoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsMainReportInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtMainReportInfoBindingSource
        '
        Me.dtMainReportInfoBindingSource.DataMember = "dtMainReportInfo"
        Me.dtMainReportInfoBindingSource.DataSource = Me.dsMainReportInfo
        '
        'dsMainReportInfo
        '
        Me.dsMainReportInfo.DataSetName = "dsMainReportInfo"
        Me.dsMainReportInfo.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "dsSummaryDataReport"
        ReportDataSource1.Value = Me.dtMainReportInfoBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "Dispatch.rptSummaryDataReport.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(700, 649)
        Me.ReportViewer1.TabIndex = 0
        '
        'frmSummaryDataReportWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 649)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Name = "frmSummaryDataReportWindow"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Summary Report"
        CType(Me.dtMainReportInfoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsMainReportInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents dtMainReportInfoBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents dsMainReportInfo As Dispatch.dsMainReportInfo
End Class
