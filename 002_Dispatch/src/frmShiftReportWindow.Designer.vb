<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShiftReportWindow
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
        Me.Dispatch_V2_ShiftReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsShiftInfo = New Dispatch.dsShiftInfo()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer
        Me.Dispatch_V2_ShiftReportTableAdapter = New Dispatch.dsShiftInfoTableAdapters.Dispatch_V2_ShiftReportTableAdapter()
        CType(Me.Dispatch_V2_ShiftReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsShiftInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Dispatch_V2_ShiftReportBindingSource
        '
        Me.Dispatch_V2_ShiftReportBindingSource.DataMember = "Dispatch_V2_ShiftReport"
        Me.Dispatch_V2_ShiftReportBindingSource.DataSource = Me.dsShiftInfo
        '
        'dsShiftInfo
        '
        Me.dsShiftInfo.DataSetName = "dsShiftInfo"
        Me.dsShiftInfo.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "dsShift"
        ReportDataSource1.Value = Me.Dispatch_V2_ShiftReportBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "Dispatch.rptShiftInfo.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(706, 647)
        Me.ReportViewer1.TabIndex = 0
        '
        'Dispatch_V2_ShiftReportTableAdapter
        '
        Me.Dispatch_V2_ShiftReportTableAdapter.ClearBeforeFill = True
        '
        'frmShiftReportWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(706, 647)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Name = "frmShiftReportWindow"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shift Report"
        CType(Me.Dispatch_V2_ShiftReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsShiftInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Dispatch_V2_ShiftReportBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents dsShiftInfo As Dispatch.dsShiftInfo
    Friend WithEvents Dispatch_V2_ShiftReportTableAdapter As Dispatch.dsShiftInfoTableAdapters.Dispatch_V2_ShiftReportTableAdapter
End Class
