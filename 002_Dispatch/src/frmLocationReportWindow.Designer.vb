<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocationReportWindow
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
        Me.Dispatch_V2_LocationReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsLocationInfo = New Dispatch.dsLocationInfo()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.Dispatch_V2_LocationReportTableAdapter = New Dispatch.dsLocationInfoTableAdapters.Dispatch_V2_LocationReportTableAdapter()
        CType(Me.Dispatch_V2_LocationReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsLocationInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Dispatch_V2_LocationReportBindingSource
        '
        Me.Dispatch_V2_LocationReportBindingSource.DataMember = "Dispatch_V2_LocationReport"
        Me.Dispatch_V2_LocationReportBindingSource.DataSource = Me.dsLocationInfo
        '
        'dsLocationInfo
        '
        Me.dsLocationInfo.DataSetName = "dsLocationInfo"
        Me.dsLocationInfo.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "dsLocations"
        ReportDataSource1.Value = Me.Dispatch_V2_LocationReportBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "Dispatch.rptLocationInfo.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(705, 706)
        Me.ReportViewer1.TabIndex = 0
        '
        'Dispatch_V2_LocationReportTableAdapter
        '
        Me.Dispatch_V2_LocationReportTableAdapter.ClearBeforeFill = True
        '
        'frmLocationReportWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 706)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Name = "frmLocationReportWindow"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Location Report"
        CType(Me.Dispatch_V2_LocationReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsLocationInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Dispatch_V2_LocationReportBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents dsLocationInfo As Dispatch.dsLocationInfo
    Friend WithEvents Dispatch_V2_LocationReportTableAdapter As Dispatch.dsLocationInfoTableAdapters.Dispatch_V2_LocationReportTableAdapter
End Class
