Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Security.Principal
Imports System.Xml
Imports System.IO

''' <summary>
''' Edits the session-state and database settings of an ASP.NET web.config through a Windows form.
''' The caller sets ConfigPath, and optionally AutoRun, before the form loads. Load checks that the
''' Windows user is an administrator, then LoadWebConfigData reads web.config from that folder into
''' the text boxes and radio buttons. Finish tests a SQL connection built from the boxes, then
''' SaveWebConfigData reads install-web.config as a template and writes the result over web.config.
''' The conString appSetting is stored as es output and read back with ds, so the two must stay
''' symmetric.
''' </summary>
Public Class frmMain
    Private _webconfiglocale As String
    Private _autoRun As Boolean
    ''' <summary>
    ''' Folder prefix that file names are appended to with no separator, so it must end with one:
    ''' "C:\site\" gives "C:\site\web.config".
    ''' </summary>
    Private _targetDir As String
    ''' <summary>
    ''' Set only when a loaded connection string has a "password" pair. A later file without one
    ''' leaves the earlier value, which is still copied into the box.
    ''' </summary>
    Private DBPassword As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores a folder, not a file path. Load reads it, so it must be set before the form is shown.
    ''' </summary>
    Friend WriteOnly Property ConfigPath() As String
        Set(ByVal Value As String)
            _targetDir = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, Load skips the interactive defaults and runs the finish step straight away.
    ''' </summary>
    Friend WriteOnly Property AutoRun() As Boolean
        Set(ByVal Value As Boolean)
            _autoRun = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True whenever the registry call doesn't throw. The new key is neither returned nor
    ''' closed, and any exception, such as access denied, becomes False.
    ''' </summary>
    Function CreateSubKey(ByVal ParentKey As RegistryKey, ByVal SubKey As String) As Boolean
        Try
            ParentKey.CreateSubKey(SubKey)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'sets the default location of the webconfig
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The policy must be set before Thread.CurrentPrincipal is read. Under the default policy
        ' the principal is not a WindowsPrincipal and the cast would throw.
        AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal)
        Dim myprincipal As WindowsPrincipal = CType(Threading.Thread.CurrentPrincipal, WindowsPrincipal)

        If Not myprincipal.IsInRole(WindowsBuiltInRole.Administrator) Then
            MessageBox.Show("You must be logged in as Administrator to run this application", "Admin privledges required", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' Exit Sub follows so that no config is read or saved after the form starts closing.
            Me.Close()
            Exit Sub
        End If

        tbWebConfigLoc.Text = _targetDir & "web.config"
        LoadWebConfigData(tbWebConfigLoc.Text)

        ' Defaults fill empty boxes only in interactive runs. In auto-run the finish step supplies
        ' the password default itself, but the database name stays as loaded.
        If Me._autoRun = False Then
            If tbDBPassword.Text = "" Then
                tbDBPassword.Text = "<default-db-password>"
            End If

            If tbSqlDatabase.Text = "" Then
                tbSqlDatabase.Text = "REX"
            End If

        End If

        ' Even in auto-run, a failed connection test still shows the Yes/No/Cancel prompt.
        If _autoRun = True Then
            btnFinish_Click(Me, New System.EventArgs())
        End If
    End Sub

    'loads the xml web.config into the web.config object
    Private Sub LoadWebConfigData(ByVal configFile As String)
        Dim appSettingelem As System.Xml.XmlElement

        ' With no file, the boxes are cleared and InProc is chosen. EnableDisable is then reached
        ' only through the radio button's CheckedChanged event, if the value changes.
        If Not IO.File.Exists(configFile) Then
            rdoInProc.Checked = True
            tbSqlDatabase.Text = ""
            tbStateConnection.Text = ""
            tbStateSqlConnection.Text = ""
            tbSqlServer.Text = ""
            tbDBPassword.Text = ""

            Exit Sub
        End If

        Dim xmltr As System.Xml.XmlTextReader = Nothing
        Try
            xmltr = New System.Xml.XmlTextReader(configFile)
            xmltr.WhitespaceHandling = WhitespaceHandling.None
            ' A Nothing resolver keeps the reader from fetching external DTDs or entities.
            xmltr.XmlResolver = Nothing
            Dim myxmldoc As Xml.XmlDocument
            myxmldoc = New System.Xml.XmlDocument()
            myxmldoc.Load(xmltr)
            ' Closed early to release the file. The Finally block closes it again.
            xmltr.Close()
            Dim configRoot As System.Xml.XmlElement
            Dim stateMngtNode As System.Xml.XmlNode
            Dim tblsXmlNode As System.Xml.XmlNode

            configRoot = myxmldoc.DocumentElement
            ' The descendant axis finds the first sessionState anywhere under the root. If there
            ' is none, the next line throws, the message is shown, and EnableDisable still runs
            ' after the Try.
            stateMngtNode = configRoot.SelectSingleNode("descendant::sessionState")

            ''Get the selected state type
            Select Case stateMngtNode.Attributes("mode").Value.ToLower
                ' The mode is matched case-insensitively. An unknown mode leaves the radios
                ' unchanged, and a missing mode attribute throws.
                Case "inproc"
                    rdoInProc.Checked = True
                Case "stateserver"
                    rdoIisState.Checked = True
                    tbStateConnection.Text = stateMngtNode.Attributes("stateConnectionString").Value
                Case "sqlserver"
                    rdoSqlState.Checked = True
                    tbStateSqlConnection.Text = stateMngtNode.Attributes("sqlConnectionString").Value
            End Select


            'Get APPSETTINGS nodes
            stateMngtNode = configRoot.SelectSingleNode("descendant::appSettings")

            ' Stops at the first element whose key is exactly "conString", matched
            ' case-sensitively. An element without a key attribute throws.
            For Each tblsXmlNode In stateMngtNode.ChildNodes

                If tblsXmlNode.NodeType = XmlNodeType.Element Then
                    'CONSTRING
                    If tblsXmlNode.Attributes("key").Value = "conString" Then
                        appSettingelem = CType(tblsXmlNode, XmlElement)
                        Exit For
                    End If
                End If

            Next

            'PARSE CONSTRING INTO SQL VALUE
            If Not appSettingelem Is Nothing Then
                ' The stored value must be Base64 of es output; otherwise ds throws and the catch
                ' shows it. Example: "data source=SRV;initial catalog=REX;password=pw" gives SRV,
                ' REX and pw.
                Dim constring As String = ds(appSettingelem.Attributes("value").Value)
                Dim constringsearch() As String = constring.Split(";"c)
                Dim nameValue() As String

                Dim sourceValue As String
                Dim pwdValue As String
                Dim dbName As String

                For Each Line As String In constringsearch
                    ' A pair whose value contains "=" splits into more than two parts and is
                    ' skipped. A password "a=b" is therefore not read.
                    nameValue = Line.Split("="c)
                    If nameValue.Length = 2 Then
                        If nameValue(0).ToLower = "initial catalog" Then
                            dbName = nameValue(1)
                        ElseIf nameValue(0).ToLower = "data source" Then
                            sourceValue = nameValue(1)

                        ElseIf nameValue(0) = "password" Then
                            DBPassword = nameValue(1)
                        End If
                    End If
                Next

                ' A name missing from the string leaves its variable Nothing, and the box shows
                ' empty.
                tbSqlServer.Text = sourceValue
                tbSqlDatabase.Text = dbName
                tbDBPassword.Text = DBPassword
            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If Not xmltr Is Nothing Then
                xmltr.Close()
            End If
        End Try

        EnableDisable()
    End Sub

    'saves the configurations
    Private Sub SaveWebConfigData(ByVal baseConfigFile As String, ByVal destConfigFile As String)
        ' Opened outside the Try, so a missing template throws to the caller instead of being
        ' shown here.
        Dim xmltr As New System.Xml.XmlTextReader(baseConfigFile)
        Dim appSettingAdd As XmlElement
        Dim appSettingSession As XmlElement
        Dim conSrcAdd As XmlElement
        xmltr.WhitespaceHandling = WhitespaceHandling.None
        xmltr.XmlResolver = Nothing

        Try
            Dim myxmldoc As New System.Xml.XmlDocument
            Dim attrib As XmlAttribute
            myxmldoc.Load(xmltr)
            xmltr.Close()

            Dim configRoot As System.Xml.XmlElement
            Dim xmlNode As System.Xml.XmlNode

            'Get the session state node
            configRoot = myxmldoc.DocumentElement
            xmlNode = configRoot.SelectSingleNode("descendant::sessionState")
            ' All existing sessionState attributes are dropped, so only the ones written below
            ' remain.
            xmlNode.Attributes.RemoveAll()


            'Get the selected state type
            If rdoInProc.Checked = True Then
                attrib = myxmldoc.CreateAttribute("mode")
                attrib.Value = "InProc"
                xmlNode.Attributes.Append(attrib)

            ElseIf rdoIisState.Checked = True Then
                attrib = myxmldoc.CreateAttribute("mode")
                attrib.Value = "StateServer"
                xmlNode.Attributes.Append(attrib)

                attrib = myxmldoc.CreateAttribute("stateConnectionString")
                attrib.Value = tbStateConnection.Text
                xmlNode.Attributes.Append(attrib)

            ElseIf rdoSqlState.Checked = True Then
                attrib = myxmldoc.CreateAttribute("mode")
                attrib.Value = "SQLServer"
                xmlNode.Attributes.Append(attrib)

                attrib = myxmldoc.CreateAttribute("sqlConnectionString")
                attrib.Value = tbStateSqlConnection.Text
                xmlNode.Attributes.Append(attrib)
            End If
            ' Timeout and cookieless are added whatever the mode.
            attrib = myxmldoc.CreateAttribute("timeout")
            attrib.Value = "60"
            xmlNode.Attributes.Append(attrib)

            attrib = myxmldoc.CreateAttribute("cookieless")
            attrib.Value = "false"
            xmlNode.Attributes.Append(attrib)


            'Change http Run Time Value
            xmlNode = configRoot.SelectSingleNode("descendant::httpRuntime")
            ' Append replaces an attribute of the same name, so existing httpRuntime values are
            ' overwritten. A template without httpRuntime throws before anything is saved.
            attrib = myxmldoc.CreateAttribute("executionTimeout")
            attrib.Value = "1800"
            xmlNode.Attributes.Append(attrib)

            attrib = myxmldoc.CreateAttribute("maxRequestLength")
            attrib.Value = "1550000"
            xmlNode.Attributes.Append(attrib)

            'Get APPSETTINGS nodes
            xmlNode = configRoot.SelectSingleNode("descendant::appSettings")
            Dim tblsXmlNode As System.Xml.XmlNode

            ' Unlike the loader there is no Exit For, so with duplicate keys the last match is the
            ' one updated.
            For Each tblsXmlNode In xmlNode.ChildNodes
                If tblsXmlNode.NodeType = XmlNodeType.Element Then
                    'CONSTRING
                    If tblsXmlNode.Attributes("key").Value = "conString" Then
                        appSettingAdd = CType(tblsXmlNode, XmlElement)
                    ElseIf tblsXmlNode.Attributes("key").Value = "conSource" Then
                        conSrcAdd = CType(tblsXmlNode, XmlElement)
                    End If
                End If
            Next

            ' Missing add elements are created, so both conString and conSource always end up in
            ' appSettings.
            If appSettingAdd Is Nothing Then
                appSettingAdd = myxmldoc.CreateElement("add")
                attrib = myxmldoc.CreateAttribute("key")
                attrib.Value = "conString"
                appSettingAdd.Attributes.Append(attrib)
                xmlNode.AppendChild(appSettingAdd)
            End If

            If conSrcAdd Is Nothing Then
                conSrcAdd = myxmldoc.CreateElement("add")
                attrib = myxmldoc.CreateAttribute("key")
                attrib.Value = "conSource"
                conSrcAdd.Attributes.Append(attrib)
                xmlNode.AppendChild(conSrcAdd)
            End If

            If conSrcAdd.Attributes("value") Is Nothing Then
                attrib = myxmldoc.CreateAttribute("value")
                conSrcAdd.Attributes.Append(attrib)
            End If
            ' conSource is always set to "config", whatever the template held.
            conSrcAdd.Attributes("value").Value = "config"

            If appSettingAdd.Attributes("value") Is Nothing Then
                attrib = myxmldoc.CreateAttribute("value")
                appSettingAdd.Attributes.Append(attrib)
            End If

            ' Encrypted with es so that LoadWebConfigData can read it back with ds on the next
            ' load.
            appSettingAdd.Attributes("value").Value = es(GetSQLValue())

            'save as web.config
            myxmldoc.Save(destConfigFile)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs even when Load threw, so the template file is released in every case.
            xmltr.Close()
        End Try

    End Sub

    ' Encrypt string
    Private Function es(ByVal s As String) As String
        ' The UTF-16 bytes of the literal serve as both key and IV, so their length must be a
        ' valid Rijndael key size. It must also equal the 16-byte default block size.
        Dim transform As System.Text.UnicodeEncoding = New UnicodeEncoding
        Dim crypto As RijndaelManaged = New RijndaelManaged
        Dim keybyte() As Byte = transform.GetBytes("CHANGEME") ' key
        ' ds builds a decryptor from the same bytes, so changing the literal here without changing
        ' it there makes stored values unreadable.
        Dim encryptor As ICryptoTransform = crypto.CreateEncryptor(keybyte, keybyte) ' create object
        Dim cryptostring() As Byte = transform.GetBytes(s) ' encrypt string
        Dim newstream As New MemoryStream
        Dim cryptoStream As New CryptoStream(newstream, encryptor, CryptoStreamMode.Write)

        cryptoStream.Write(cryptostring, 0, UBound(cryptostring) + 1)
        ' Closing the CryptoStream writes the final padded block. Reading the stream before this
        ' would lose it.
        cryptoStream.Close()

        Dim ascii() As Byte = newstream.ToArray
        Dim temp As String

        ' Base64 turns the cipher bytes into text that can sit in an XML attribute.
        temp = Convert.ToBase64String(ascii)

        newstream.Close()

        Return temp

    End Function

    ' decrypt string
    Private Function ds(ByVal s As String) As String

        ' Reverses es step by step: Base64, then Rijndael with the same key and IV, then UTF-16
        ' text.
        Dim ascii() As Byte = Convert.FromBase64String(s)

        Dim transform As System.Text.UnicodeEncoding = New UnicodeEncoding
        Dim crypto As RijndaelManaged = New RijndaelManaged
        Dim keybyte() As Byte = transform.GetBytes("CHANGEME") ' key
        Dim ms As New MemoryStream(ascii)
        Dim decryptor As ICryptoTransform = crypto.CreateDecryptor(keybyte, keybyte) ' instance
        Dim cs As New CryptoStream(ms, decryptor, CryptoStreamMode.Read)
        ' The VB bound gives ms.Length + 1 bytes. That is enough because removing the padding
        ' makes the plaintext shorter than the ciphertext.
        Dim temp(CType(ms.Length, Integer)) As Byte

        Dim total As Integer = 0
        Dim n As Integer = cs.Read(temp, 0, temp.Length)
        ' Read may return fewer bytes than asked, so the loop keeps reading at offset total until
        ' it returns 0.
        Do While n > 0
            total += n
            n = cs.Read(temp, total, temp.Length - total)
        Loop
        cs.Close()
        ms.Close()

        ' Only the first total bytes are decoded, which drops the spare bytes left at the end of
        ' the buffer.
        Return transform.GetString(temp, 0, total)

    End Function

    'build sql connection string
    Private Function GetSQLValue() As String
        Dim server As String = tbSqlServer.Text
        Dim db As String = tbSqlDatabase.Text

        ' The user id and packet size are fixed. Box values are joined raw: server SRV and
        ' database REX give "...data source=SRV;...initial catalog=REX;password=...". A ";" in any
        ' box would start a new pair.
        Return "packet size=4096;user id=zenmerel_user;data source=" & server & ";persist security info=True;initial catalog=" & db & ";password=" & tbDBPassword.Text & ""

    End Function

    'reads value from registry
    Public Function ReadValue(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Boolean
        Dim newKey As RegistryKey

        Try
            ' Opened read-only. A missing subkey is turned into an exception so that it reaches
            ' the False branch.
            newKey = ParentKey.OpenSubKey(SubKey, False)
            If newKey Is Nothing Then
                Throw New Exception("the subkey doens't exist")
            End If
            Value = newKey.GetValue(ValueName)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' newKey is still Nothing when OpenSubKey failed or returned Nothing, so there is
            ' nothing to close then.
            If Not newKey Is Nothing Then
                newKey.Close()
            End If
        End Try

    End Function

    'test out the connectionstring
    Private Function TestSQLConnection() As Boolean
        Dim cnn As New SqlClient.SqlConnection

        ' Both server and database are required before any network attempt is made.
        If tbSqlServer.Text.Length = 0 OrElse tbSqlDatabase.Text.Length = 0 Then
            MessageBox.Show("Unable to validate your program database.  Please enter both a SQL server and database for the Report Exec Enterprise database.")
            Return False
        End If

        Try
            cnn.ConnectionString = GetSQLValue()
            cnn.Open()
            ' True means only that Open did not throw. The Finally block closes the connection
            ' again if it is still open.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show("Unable to validate your program database, please verify the server and database name.  It is also possible that the Rex database has not been properly installed.  Here are the error details: " & Environment.NewLine & ex.ToString, "Cannot Validate Database")
            Return False

        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    'save settings
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        ' The default is applied before testing, so the test and the saved string use the same
        ' password.
        If tbDBPassword.Text = "" Then
            tbDBPassword.Text = "<default-db-password>"
        End If
        If TestSQLConnection() = False Then
            Dim result1 As DialogResult = MessageBox.Show(Me, _
                            "There was an error verifying the database information entered.  Do you wish to continue with the install?  The program may not function properly with incorrect database settings.", _
                            "Invalid Database", MessageBoxButtons.YesNoCancel)

            ' Only Yes saves and closes. No and Cancel leave the form open with nothing written.
            If result1 = Windows.Forms.DialogResult.Yes Then
                ' The template is read and web.config is written, so install-web.config itself is
                ' never changed.
                SaveWebConfigData(_targetDir & "install-web.config", _targetDir & "web.config")
                Me.Close()
            End If
        Else
            SaveWebConfigData(_targetDir & "install-web.config", _targetDir & "web.config")
            Me.Close()
        End If


    End Sub

    'browse for the newly modified webconfig
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebConfigBrowse.Click
        ' Forces an existing file, because LoadWebConfigData treats a missing file as empty
        ' settings.
        OpenFileDialog1.CheckFileExists = True


        OpenFileDialog1.Filter = "web.config |*.config"
        OpenFileDialog1.FileName = "Web.config"
        OpenFileDialog1.AddExtension = True

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tbWebConfigLoc.Text = OpenFileDialog1.FileName
            ' Only loading uses the chosen path. Saving still targets _targetDir, not this file.
            LoadWebConfigData(tbWebConfigLoc.Text)
        End If

    End Sub

    'enabeling and disabeling 
    Private Sub EnableDisable()

        ' Each connection box is editable only while its matching mode is selected.
        tbStateSqlConnection.Enabled = rdoSqlState.Checked
        tbStateConnection.Enabled = rdoIisState.Checked

    End Sub

    'test connection sting
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        ' Same default as btnFinish_Click, so a test and a later save use the same credentials.
        If tbDBPassword.Text = "" Then
            tbDBPassword.Text = "<default-db-password>"
        End If
        If TestSQLConnection() Then
            MessageBox.Show("Successfully validated database.  Login with account 'zenmerel_user' successful.")

        End If
    End Sub

    ''' <summary>
    ''' One handler for all three radios keeps the enabled boxes in step with whichever mode is
    ''' checked.
    ''' </summary>
    Private Sub StateType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSqlState.CheckedChanged, rdoInProc.CheckedChanged, rdoIisState.CheckedChanged
        EnableDisable()
    End Sub
End Class
