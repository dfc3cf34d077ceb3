<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCallDispositions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCallDispositions))
        Me.dgvCallDispositions = New System.Windows.Forms.DataGridView
        Me.Key = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Disposition = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Abbreviation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblOA = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.tbAbbr = New System.Windows.Forms.TextBox
        Me.btnEdit = New System.Windows.Forms.Button
        Me.tbCallDisposition = New System.Windows.Forms.TextBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.lblAbbreviation = New System.Windows.Forms.Label
        Me.cbGroup = New System.Windows.Forms.ComboBox
        Me.btnCopy = New System.Windows.Forms.Button
        CType(Me.dgvCallDispositions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvCallDispositions
        '
        Me.dgvCallDispositions.AllowUserToAddRows = False
        Me.dgvCallDispositions.AllowUserToDeleteRows = False
        Me.dgvCallDispositions.AllowUserToOrderColumns = True
        Me.dgvCallDispositions.AllowUserToResizeRows = False
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCallDispositions.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvCallDispositions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvCallDispositions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCallDispositions.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvCallDispositions.BackgroundColor = System.Drawing.Color.White
        Me.dgvCallDispositions.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCallDispositions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvCallDispositions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCallDispositions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Key, Me.Disposition, Me.Abbreviation})
        Me.dgvCallDispositions.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvCallDispositions.Location = New System.Drawing.Point(-1, 56)
        Me.dgvCallDispositions.Name = "dgvCallDispositions"
        Me.dgvCallDispositions.ReadOnly = True
        Me.dgvCallDispositions.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCallDispositions.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvCallDispositions.RowHeadersVisible = False
        Me.dgvCallDispositions.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dgvCallDispositions.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvCallDispositions.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dgvCallDispositions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCallDispositions.ShowCellErrors = False
        Me.dgvCallDispositions.ShowCellToolTips = False
        Me.dgvCallDispositions.ShowEditingIcon = False
        Me.dgvCallDispositions.ShowRowErrors = False
        Me.dgvCallDispositions.Size = New System.Drawing.Size(571, 307)
        Me.dgvCallDispositions.TabIndex = 6
        '
        'Key
        '
        Me.Key.DataPropertyName = "pk_DispatchDisposition"
        Me.Key.HeaderText = "Key"
        Me.Key.Name = "Key"
        Me.Key.ReadOnly = True
        Me.Key.Visible = False
        '
        'Disposition
        '
        Me.Disposition.DataPropertyName = "DispatchDisposition"
        Me.Disposition.HeaderText = "Disposition"
        Me.Disposition.Name = "Disposition"
        Me.Disposition.ReadOnly = True
        '
        'Abbreviation
        '
        Me.Abbreviation.DataPropertyName = "Abbreviation"
        Me.Abbreviation.HeaderText = "Quick Code"
        Me.Abbreviation.Name = "Abbreviation"
        Me.Abbreviation.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblOA)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.tbAbbr)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.tbCallDisposition)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.lblAbbreviation)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(569, 50)
        Me.Panel1.TabIndex = 11
        '
        'lblOA
        '
        Me.lblOA.AutoSize = True
        Me.lblOA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOA.Location = New System.Drawing.Point(12, 6)
        Me.lblOA.Name = "lblOA"
        Me.lblOA.Size = New System.Drawing.Size(78, 13)
        Me.lblOA.TabIndex = 4
        Me.lblOA.Text = "Call Disposition"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackgroundImage = CType(resources.GetObject("btnDelete.BackgroundImage"), System.Drawing.Image)
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.Location = New System.Drawing.Point(504, 19)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(54, 24)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'tbAbbr
        '
        Me.tbAbbr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbAbbr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbAbbr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbAbbr.Location = New System.Drawing.Point(306, 21)
        Me.tbAbbr.MaxLength = 10
        Me.tbAbbr.Name = "tbAbbr"
        Me.tbAbbr.Size = New System.Drawing.Size(65, 21)
        Me.tbAbbr.TabIndex = 2
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.BackgroundImage = CType(resources.GetObject("btnEdit.BackgroundImage"), System.Drawing.Image)
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.Location = New System.Drawing.Point(445, 19)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(54, 24)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'tbCallDisposition
        '
        Me.tbCallDisposition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbCallDisposition.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbCallDisposition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCallDisposition.Location = New System.Drawing.Point(9, 21)
        Me.tbCallDisposition.MaxLength = 50
        Me.tbCallDisposition.Name = "tbCallDisposition"
        Me.tbCallDisposition.Size = New System.Drawing.Size(291, 21)
        Me.tbCallDisposition.TabIndex = 1
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.BackgroundImage = CType(resources.GetObject("btnAdd.BackgroundImage"), System.Drawing.Image)
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.Location = New System.Drawing.Point(381, 19)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(58, 24)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lblAbbreviation
        '
        Me.lblAbbreviation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAbbreviation.AutoSize = True
        Me.lblAbbreviation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbbreviation.Location = New System.Drawing.Point(309, 6)
        Me.lblAbbreviation.Name = "lblAbbreviation"
        Me.lblAbbreviation.Size = New System.Drawing.Size(61, 13)
        Me.lblAbbreviation.TabIndex = 5
        Me.lblAbbreviation.Text = "Quick Code"
        '
        'cbGroup
        '
        Me.cbGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbGroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbGroup.FormattingEnabled = True
        Me.cbGroup.Location = New System.Drawing.Point(286, 382)
        Me.cbGroup.Name = "cbGroup"
        Me.cbGroup.Size = New System.Drawing.Size(165, 21)
        Me.cbGroup.TabIndex = 19
        Me.cbGroup.TabStop = False
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.BackgroundImage = CType(resources.GetObject("btnCopy.BackgroundImage"), System.Drawing.Image)
        Me.btnCopy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCopy.Location = New System.Drawing.Point(457, 381)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(92, 23)
        Me.btnCopy.TabIndex = 18
        Me.btnCopy.TabStop = False
        Me.btnCopy.Text = "Copy Codes:"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'ctlCallDispositions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.cbGroup)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgvCallDispositions)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlCallDispositions"
        Me.Size = New System.Drawing.Size(569, 422)
        CType(Me.dgvCallDispositions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvCallDispositions As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblOA As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents tbAbbr As System.Windows.Forms.TextBox
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents tbCallDisposition As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lblAbbreviation As System.Windows.Forms.Label
    Friend WithEvents Key As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Disposition As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Abbreviation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button

End Class
