Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents tbSqlServer As System.Windows.Forms.TextBox
    Friend WithEvents tbDBPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents rdoIisState As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSqlState As System.Windows.Forms.RadioButton
    Friend WithEvents rdoInProc As System.Windows.Forms.RadioButton
    Friend WithEvents tbWebConfigLoc As System.Windows.Forms.TextBox
    Friend WithEvents btnWebConfigBrowse As System.Windows.Forms.Button
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents tbStateConnection As System.Windows.Forms.TextBox
    Friend WithEvents tbStateSqlConnection As System.Windows.Forms.TextBox
    Friend WithEvents tbSqlDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbSqlServer = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbSqlDatabase = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tbStateConnection = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rdoIisState = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rdoSqlState = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbStateSqlConnection = New System.Windows.Forms.TextBox()
        Me.rdoInProc = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbWebConfigLoc = New System.Windows.Forms.TextBox()
        Me.btnWebConfigBrowse = New System.Windows.Forms.Button()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbDBPassword = New System.Windows.Forms.TextBox()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.GroupBox3)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(659, 376)
        Me.Panel3.TabIndex = 20
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbDBPassword)
        Me.GroupBox1.Controls.Add(Me.btnTest)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.tbSqlServer)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.tbSqlDatabase)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(634, 64)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Program Database Information"
        '
        'tbSqlServer
        '
        Me.tbSqlServer.Location = New System.Drawing.Point(16, 31)
        Me.tbSqlServer.Name = "tbSqlServer"
        Me.tbSqlServer.Size = New System.Drawing.Size(290, 20)
        Me.tbSqlServer.TabIndex = 39
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(553, 29)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 2
        Me.btnTest.Text = "Test"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Server:"
        '
        'tbSqlDatabase
        '
        Me.tbSqlDatabase.Location = New System.Drawing.Point(312, 31)
        Me.tbSqlDatabase.Name = "tbSqlDatabase"
        Me.tbSqlDatabase.Size = New System.Drawing.Size(128, 20)
        Me.tbSqlDatabase.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(312, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Database (typically REX):"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tbStateConnection)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.rdoIisState)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.rdoSqlState)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.tbStateSqlConnection)
        Me.GroupBox2.Controls.Add(Me.rdoInProc)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(634, 232)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ASP.NET Session Settings"
        '
        'tbStateConnection
        '
        Me.tbStateConnection.Location = New System.Drawing.Point(56, 200)
        Me.tbStateConnection.Name = "tbStateConnection"
        Me.tbStateConnection.Size = New System.Drawing.Size(561, 20)
        Me.tbStateConnection.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(192, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(328, 23)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Store state information on a separate Microsoft IIS server."
        '
        'rdoIisState
        '
        Me.rdoIisState.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoIisState.Location = New System.Drawing.Point(24, 160)
        Me.rdoIisState.Name = "rdoIisState"
        Me.rdoIisState.Size = New System.Drawing.Size(168, 16)
        Me.rdoIisState.TabIndex = 3
        Me.rdoIisState.Text = "IIS State Server"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(56, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(304, 16)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Connection String (example: tcpip=dataserver:42424)"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(192, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(425, 33)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Store state information in a SQL database.  Login information must be specified b" & _
            "elow."
        '
        'rdoSqlState
        '
        Me.rdoSqlState.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoSqlState.Location = New System.Drawing.Point(24, 72)
        Me.rdoSqlState.Name = "rdoSqlState"
        Me.rdoSqlState.Size = New System.Drawing.Size(168, 16)
        Me.rdoSqlState.TabIndex = 1
        Me.rdoSqlState.Text = "SQL State Database"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(192, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(425, 40)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Store all temporary state information on the local machine.  Cannot be used if yo" & _
            "u have a multiple web server environment where load balancing is utilized."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(56, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(561, 32)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Connection String (example: data source=localhost;Integrated Security=SSPI;Initia" & _
            "l Catalog=ASPState)"
        '
        'tbStateSqlConnection
        '
        Me.tbStateSqlConnection.Location = New System.Drawing.Point(56, 136)
        Me.tbStateSqlConnection.Name = "tbStateSqlConnection"
        Me.tbStateSqlConnection.Size = New System.Drawing.Size(561, 20)
        Me.tbStateSqlConnection.TabIndex = 2
        '
        'rdoInProc
        '
        Me.rdoInProc.Checked = True
        Me.rdoInProc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoInProc.Location = New System.Drawing.Point(24, 24)
        Me.rdoInProc.Name = "rdoInProc"
        Me.rdoInProc.Size = New System.Drawing.Size(168, 16)
        Me.rdoInProc.TabIndex = 0
        Me.rdoInProc.TabStop = True
        Me.rdoInProc.Text = "In Process (Default)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbWebConfigLoc)
        Me.GroupBox3.Controls.Add(Me.btnWebConfigBrowse)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(634, 48)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Web.Config Location"
        '
        'tbWebConfigLoc
        '
        Me.tbWebConfigLoc.Location = New System.Drawing.Point(16, 16)
        Me.tbWebConfigLoc.Name = "tbWebConfigLoc"
        Me.tbWebConfigLoc.ReadOnly = True
        Me.tbWebConfigLoc.Size = New System.Drawing.Size(528, 20)
        Me.tbWebConfigLoc.TabIndex = 0
        '
        'btnWebConfigBrowse
        '
        Me.btnWebConfigBrowse.Location = New System.Drawing.Point(553, 13)
        Me.btnWebConfigBrowse.Name = "btnWebConfigBrowse"
        Me.btnWebConfigBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnWebConfigBrowse.TabIndex = 1
        Me.btnWebConfigBrowse.Text = "Browse..."
        '
        'btnFinish
        '
        Me.btnFinish.Location = New System.Drawing.Point(579, 382)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(80, 23)
        Me.btnFinish.TabIndex = 5
        Me.btnFinish.Text = "Finish"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(446, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Database Password"
        '
        'tbDBPassword
        '
        Me.tbDBPassword.Location = New System.Drawing.Point(449, 32)
        Me.tbDBPassword.Name = "tbDBPassword"
        Me.tbDBPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbDBPassword.Size = New System.Drawing.Size(98, 20)
        Me.tbDBPassword.TabIndex = 41
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(671, 413)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "ZENMEREL ReportExec Configuration App"
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
