Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlODBCMain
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tab_Control_ODBC = New Dispatch.CustomTabControl()
        Me.Tab_Page_Contacts = New System.Windows.Forms.TabPage()
        Me.Tab_Control_ODBC.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab_Control_ODBC
        '
        Me.Tab_Control_ODBC.BackColor = System.Drawing.Color.Transparent
        Me.Tab_Control_ODBC.Controls.Add(Me.Tab_Page_Contacts)
        Me.Tab_Control_ODBC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tab_Control_ODBC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab_Control_ODBC.ItemSize = New System.Drawing.Size(120, 20)
        Me.Tab_Control_ODBC.Location = New System.Drawing.Point(0, 0)
        Me.Tab_Control_ODBC.Margin = New System.Windows.Forms.Padding(0)
        Me.Tab_Control_ODBC.MinimumSize = New System.Drawing.Size(0, 149)
        Me.Tab_Control_ODBC.Name = "Tab_Control_ODBC"
        Me.Tab_Control_ODBC.SelectedIndex = 0
        Me.Tab_Control_ODBC.Size = New System.Drawing.Size(412, 360)
        Me.Tab_Control_ODBC.TabIndex = 1
        Me.Tab_Control_ODBC.TabStop = False
        '
        'Tab_Page_Contacts
        '
        Me.Tab_Page_Contacts.Location = New System.Drawing.Point(4, 24)
        Me.Tab_Page_Contacts.Name = "Tab_Page_Contacts"
        Me.Tab_Page_Contacts.Size = New System.Drawing.Size(404, 332)
        Me.Tab_Page_Contacts.TabIndex = 0
        Me.Tab_Page_Contacts.Text = "Contacts"
        Me.Tab_Page_Contacts.UseVisualStyleBackColor = True
        '
        'ctlODBCMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Tab_Control_ODBC)
        Me.Name = "ctlODBCMain"
        Me.Size = New System.Drawing.Size(412, 360)
        Me.Tab_Control_ODBC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tab_Control_ODBC As Dispatch.CustomTabControl
    Friend WithEvents Tab_Page_Contacts As System.Windows.Forms.TabPage

End Class
