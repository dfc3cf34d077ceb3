<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlQuickKeys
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvQuickKeys = New System.Windows.Forms.DataGridView()
        Me.DispatchShortcut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DispatchShortcutAction = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.pk_DispatchShortcut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fk_DispatchShortcutAction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsEditable = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvQuickKeys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvQuickKeys
        '
        Me.dgvQuickKeys.AllowUserToAddRows = False
        Me.dgvQuickKeys.AllowUserToDeleteRows = False
        Me.dgvQuickKeys.AllowUserToResizeColumns = False
        Me.dgvQuickKeys.AllowUserToResizeRows = False
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvQuickKeys.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvQuickKeys.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvQuickKeys.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvQuickKeys.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvQuickKeys.BackgroundColor = System.Drawing.Color.White
        Me.dgvQuickKeys.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvQuickKeys.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvQuickKeys.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvQuickKeys.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DispatchShortcut, Me.DispatchShortcutAction, Me.pk_DispatchShortcut, Me.fk_DispatchShortcutAction, Me.IsEditable})
        Me.dgvQuickKeys.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvQuickKeys.Location = New System.Drawing.Point(-1, -2)
        Me.dgvQuickKeys.MultiSelect = False
        Me.dgvQuickKeys.Name = "dgvQuickKeys"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvQuickKeys.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvQuickKeys.RowHeadersVisible = False
        Me.dgvQuickKeys.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dgvQuickKeys.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvQuickKeys.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dgvQuickKeys.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvQuickKeys.ShowCellErrors = False
        Me.dgvQuickKeys.ShowCellToolTips = False
        Me.dgvQuickKeys.ShowEditingIcon = False
        Me.dgvQuickKeys.ShowRowErrors = False
        Me.dgvQuickKeys.Size = New System.Drawing.Size(578, 296)
        Me.dgvQuickKeys.TabIndex = 0
        '
        'DispatchShortcut
        '
        Me.DispatchShortcut.DataPropertyName = "DispatchShortcut"
        Me.DispatchShortcut.FillWeight = 25.38071!
        Me.DispatchShortcut.HeaderText = "Shortcut"
        Me.DispatchShortcut.Name = "DispatchShortcut"
        Me.DispatchShortcut.ReadOnly = True
        '
        'DispatchShortcutAction
        '
        Me.DispatchShortcutAction.DataPropertyName = "fk_DispatchShortcutAction"
        Me.DispatchShortcutAction.FillWeight = 174.6193!
        Me.DispatchShortcutAction.HeaderText = "Action Description"
        Me.DispatchShortcutAction.Name = "DispatchShortcutAction"
        '
        'pk_DispatchShortcut
        '
        Me.pk_DispatchShortcut.DataPropertyName = "pk_DispatchShortcut"
        Me.pk_DispatchShortcut.HeaderText = "pk_DispatchShortcut"
        Me.pk_DispatchShortcut.Name = "pk_DispatchShortcut"
        Me.pk_DispatchShortcut.ReadOnly = True
        Me.pk_DispatchShortcut.Visible = False
        '
        'fk_DispatchShortcutAction
        '
        Me.fk_DispatchShortcutAction.DataPropertyName = "fk_DispatchShortcutAction"
        Me.fk_DispatchShortcutAction.HeaderText = "fk_DispatchShortcutAction"
        Me.fk_DispatchShortcutAction.Name = "fk_DispatchShortcutAction"
        Me.fk_DispatchShortcutAction.ReadOnly = True
        Me.fk_DispatchShortcutAction.Visible = False
        '
        'IsEditable
        '
        Me.IsEditable.DataPropertyName = "IsEditable"
        Me.IsEditable.HeaderText = "IsEditable"
        Me.IsEditable.Name = "IsEditable"
        Me.IsEditable.ReadOnly = True
        Me.IsEditable.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "pk_DispatchShortcut"
        Me.DataGridViewTextBoxColumn1.FillWeight = 25.38071!
        Me.DataGridViewTextBoxColumn1.HeaderText = "pk_DispatchShortcut"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 83
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "fk_DispatchShortcutAction"
        Me.DataGridViewTextBoxColumn2.HeaderText = "fk_DispatchShortcutAction"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 146
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DispatchShortcut"
        Me.DataGridViewTextBoxColumn3.FillWeight = 25.38071!
        Me.DataGridViewTextBoxColumn3.HeaderText = "Shortcut"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        Me.DataGridViewTextBoxColumn3.Width = 83
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "IsEditable"
        Me.DataGridViewTextBoxColumn4.HeaderText = "IsEditable"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 85
        '
        'ctlQuickKeys
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.dgvQuickKeys)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlQuickKeys"
        Me.Size = New System.Drawing.Size(575, 293)
        CType(Me.dgvQuickKeys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvQuickKeys As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DispatchShortcut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DispatchShortcutAction As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents pk_DispatchShortcut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fk_DispatchShortcutAction As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsEditable As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
