<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBusinessQuickSearch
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
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBusinessQuickSearch))
    Me.dgvSearchResults = New System.Windows.Forms.DataGridView()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.Business = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.pk_MasterName = New System.Windows.Forms.DataGridViewTextBoxColumn()
    CType(Me.dgvSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'dgvSearchResults
    '
    Me.dgvSearchResults.AllowUserToAddRows = False
    Me.dgvSearchResults.AllowUserToDeleteRows = False
    Me.dgvSearchResults.AllowUserToResizeRows = False
    DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.HotTrack
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
    Me.dgvSearchResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
    Me.dgvSearchResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.dgvSearchResults.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
    Me.dgvSearchResults.BackgroundColor = System.Drawing.Color.White
    Me.dgvSearchResults.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.dgvSearchResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvSearchResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Business, Me.pk_MasterName})
    Me.dgvSearchResults.Location = New System.Drawing.Point(12, 12)
    Me.dgvSearchResults.MultiSelect = False
    Me.dgvSearchResults.Name = "dgvSearchResults"
    Me.dgvSearchResults.ReadOnly = True
    Me.dgvSearchResults.RowHeadersVisible = False
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.dgvSearchResults.RowsDefaultCellStyle = DataGridViewCellStyle4
    Me.dgvSearchResults.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
    Me.dgvSearchResults.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.dgvSearchResults.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
    Me.dgvSearchResults.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.HotTrack
    Me.dgvSearchResults.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
    Me.dgvSearchResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvSearchResults.ShowCellErrors = False
    Me.dgvSearchResults.ShowCellToolTips = False
    Me.dgvSearchResults.ShowEditingIcon = False
    Me.dgvSearchResults.ShowRowErrors = False
    Me.dgvSearchResults.Size = New System.Drawing.Size(397, 190)
    Me.dgvSearchResults.TabIndex = 1
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.BackColor = System.Drawing.Color.Black
    Me.btnOK.BackgroundImage = CType(resources.GetObject("btnOK.BackgroundImage"), System.Drawing.Image)
    Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.btnOK.Location = New System.Drawing.Point(253, 208)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(75, 24)
    Me.btnOK.TabIndex = 4
    Me.btnOK.Text = "&OK"
    Me.btnOK.UseVisualStyleBackColor = False
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.BackColor = System.Drawing.Color.Black
    Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
    Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.btnCancel.Location = New System.Drawing.Point(334, 208)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(75, 24)
    Me.btnCancel.TabIndex = 3
    Me.btnCancel.Text = "&Cancel"
    Me.btnCancel.UseVisualStyleBackColor = False
    '
    'Business
    '
    Me.Business.DataPropertyName = "Business"
    Me.Business.HeaderText = "Business"
    Me.Business.Name = "Business"
    Me.Business.ReadOnly = True
    '
    'pk_MasterName
    '
    Me.pk_MasterName.DataPropertyName = "pk_MasterName"
    Me.pk_MasterName.HeaderText = "pk_MasterName"
    Me.pk_MasterName.Name = "pk_MasterName"
    Me.pk_MasterName.ReadOnly = True
    Me.pk_MasterName.Visible = False
    '
    'frmBusinessQuickSearch
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(421, 236)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.dgvSearchResults)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Name = "frmBusinessQuickSearch"
    Me.ShowIcon = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Business Quick Search"
    CType(Me.dgvSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

End Sub
Friend WithEvents dgvSearchResults As System.Windows.Forms.DataGridView
Friend WithEvents btnOK As System.Windows.Forms.Button
Friend WithEvents btnCancel As System.Windows.Forms.Button
Friend WithEvents Business As System.Windows.Forms.DataGridViewTextBoxColumn
Friend WithEvents pk_MasterName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
