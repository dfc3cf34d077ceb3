<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCallReportWindow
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
        Dim ReportDataSource10 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Me.Dispatch_V2_CallReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsCallInfo = New Dispatch.dsCallInfo()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.Dispatch_V2_CallReportTableAdapter = New Dispatch.dsCallInfoTableAdapters.Dispatch_V2_CallReportTableAdapter()
        CType(Me.Dispatch_V2_CallReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsCallInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Dispatch_V2_CallReportBindingSource
        '
        Me.Dispatch_V2_CallReportBindingSource.DataMember = "Dispatch_V2_CallReport"
        Me.Dispatch_V2_CallReportBindingSource.DataSource = Me.dsCallInfo
        '
        'dsCallInfo
        '
        Me.dsCallInfo.DataSetName = "dsCallInfo"
        Me.dsCallInfo.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource10.Name = "dsCallReportData"
        ReportDataSource10.Value = Me.Dispatch_V2_CallReportBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource10)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "Dispatch.rptCallReport.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(756, 696)
        Me.ReportViewer1.TabIndex = 0
        '
        'Dispatch_V2_CallReportTableAdapter
        '
        Me.Dispatch_V2_CallReportTableAdapter.ClearBeforeFill = True
        '
        'frmCallReportWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(756, 696)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Name = "frmCallReportWindow"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Call Report"
        CType(Me.Dispatch_V2_CallReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsCallInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Dispatch_V2_CallReportBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents dsCallInfo As Dispatch.dsCallInfo
    Friend WithEvents Dispatch_V2_CallReportTableAdapter As Dispatch.dsCallInfoTableAdapters.Dispatch_V2_CallReportTableAdapter
End Class
