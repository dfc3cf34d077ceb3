Imports System.Web
Imports System.Web.UI.WebControls

''' <summary>
''' Lets a user list, add and delete media files attached to one item, named by the itemtype and
''' itemid query values, for the current session user. On the first request Page_Load copies the
''' query values into ViewState, and loaddata binds the DigitalMediaGet results to FileListRepeater.
''' FileListRepeater_ItemDataBound then builds each row's thumbnail, link and remove button.
''' btnAddFile stores the upload through a DocumentManager under a new Guid, inserts the row and
''' rebinds. A remove command deletes the row and the file and rebinds. The _em flag is kept in
''' ViewState and decides whether the input panel and remove buttons show and how tall div1 is.
''' </summary>
Public Class DigitalMedia
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "
    Dim _imagedataset As DataSet
    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Set on the first request from the "em" parameter and restored from ViewState on every
    ''' postback, so ItemDataBound and PreRender see the same value in later requests.
    ''' </summary>
    Dim _em As Boolean = False
    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not (IsPostBack) Then
            ' VB treats Nothing as an empty string in a string comparison, so a parameter that is
            ' present but empty counts as absent here.
            If Request.Params("insertsinglemedia") <> Nothing Then
                ViewState("insertsinglemedia") = True
            Else
                ViewState("insertsinglemedia") = False
            End If

            ' "-1" is the fallback so the later Integer.Parse and CInt calls on groupId never get
            ' Nothing.
            If ViewState("groupId") Is Nothing Then
                If Not Request.Params("groupId") Is Nothing Then
                    ViewState.Add("groupId", Request.Params("groupId"))
                Else
                    ViewState.Add("groupId", "-1")
                End If
            End If

            ' Kept in ViewState because loaddata and the insert handler read these values again on
            ' postbacks.
            ViewState.Add("itemtype", Request.Params("itemtype"))
            ViewState.Add("itemid", Request.Params("itemid"))

            ' controlsreadonly(Not _em) makes MediaInputPanel visible exactly when _em is True.
            If Not Request.Params("em") Is Nothing Then
                _em = CBool(Request.Params("em"))
                _em = True
                controlsreadonly(Not _em)
                ViewState.Add("em", _em)
            Else
                _em = False
                controlsreadonly(Not _em)
                ViewState.Add("em", _em)
            End If

            ' Data is bound only on the first request; each postback handler that changes data
            ' calls loaddata itself afterwards.
            loaddata()

        Else
            ' Restored before any control event runs, so a rebind during the postback uses the
            ' stored flag for the remove buttons.
            _em = CType(ViewState("em"), Boolean)
            controlsreadonly(Not _em)
        End If
    End Sub


    ''' <summary>
    ''' Upper-cases the application base folder and swaps ZALLEVIO for JALVEZO in it. If that folder
    ''' has a subfolder named DATA (any case), the folder itself is returned; otherwise
    ''' "JalveZo\JalveZo" is appended to its full name. GetDirectories throws if the swapped folder
    ''' does not exist.
    ''' </summary>
    Private Function FindDataFolderPath() As String
        Dim sDefaultPath As String = ""
        Dim AddressLocationDirInfo As New System.IO.DirectoryInfo(Replace(System.AppDomain.CurrentDomain.BaseDirectory.ToUpper, "ZALLEVIO", "JALVEZO"))
        Dim i As Integer = 0
        Dim subDir() As System.IO.DirectoryInfo
        subDir = AddressLocationDirInfo.GetDirectories()
        For i = 0 To subDir.Length - 1
            If subDir(i).Name.ToUpper() = "DATA" Then
                sDefaultPath = AddressLocationDirInfo.FullName
                Exit For
            End If
        Next
        If sDefaultPath = "" Then
            sDefaultPath = AddressLocationDirInfo.FullName + "JalveZo\JalveZo"
        End If
        Return sDefaultPath

    End Function

    ''' <summary>
    ''' Encrypts the first posted file with Rijndael and writes it to the Data folder as the given
    ''' name plus ".jpg". It returns False when the file has no name or no content.
    ''' </summary>
    Private Function uploaddata(ByVal newmediaguidname As String) As Boolean
        Dim PathToXMLDataFolder As String = FindDataFolderPath() + "\Data"
        Dim PathToUpdateFolder As String = PathToXMLDataFolder + "\"
        Try
            Dim postedFile As HttpPostedFile = Request.Files(0)

            If postedFile Is Nothing Or postedFile.FileName = "" Or postedFile.ContentLength < 1 Then

                Return False

            Else

                ' The Data folder is created on first use, so the FileStream below has a folder to
                ' write into.
                If Not (System.IO.Directory.Exists(PathToUpdateFolder)) Then
                    System.IO.Directory.CreateDirectory(PathToUpdateFolder)
                End If

                ' *** Save the file in the server directory.
                Dim hasher As New System.Text.UnicodeEncoding
                Dim RijndaelAlg As New System.Security.Cryptography.RijndaelManaged()
                ' The same byte array serves as key and IV. With the default 128-bit block the IV
                ' must be 16 bytes, so UnicodeEncoding's two bytes per character means the string
                ' must be 8 characters long.
                Dim bKey() As Byte = hasher.GetBytes(ImageDecoder.d40e3())
                Dim encryptor As System.Security.Cryptography.ICryptoTransform = RijndaelAlg.CreateEncryptor(bKey, bKey)

                Dim bInput(postedFile.InputStream.Length) As Byte
                ' Reads file contents into the buffer.
                postedFile.InputStream.Read(bInput, 0, postedFile.InputStream.Length)
                ' CreateNew throws if a file with this Guid name already exists, so a file is
                ' never overwritten.
                Dim fsEncrypted As New IO.FileStream(PathToUpdateFolder + newmediaguidname + ".jpg", System.IO.FileMode.CreateNew)
                Dim csEncrypted As New System.Security.Cryptography.CryptoStream(fsEncrypted, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                csEncrypted.Write(bInput, 0, bInput.Length)
                ' Closing the CryptoStream first writes the final padded block; closing the
                ' FileStream first would leave the file truncated.
                csEncrypted.Close()
                fsEncrypted.Close()

            End If

        Catch exp As Exception
            Throw exp
        End Try

        Return True
    End Function
    ''' <summary>
    ''' True hides the upload panel and False shows it.
    ''' </summary>
    Private Sub controlsreadonly(ByVal value As Boolean)
        MediaInputPanel.Visible = Not value
    End Sub
    ''' <summary>
    ''' Runs DigitalMediaGet for the session user, the current item id and item type, with
    ''' GetLastItem off. It binds the open reader straight to FileListRepeater, so each row arrives
    ''' in ItemDataBound as a DbDataRecord.
    ''' </summary>
    Private Sub loaddata()
        Dim sqlConn As New SqlClient.SqlConnection
        Dim SqlCmm As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader

        sqlConn.ConnectionString = CStr(Application("SQLConnectionString"))
        SqlCmm.CommandText = "dbo.[DigitalMediaGet]"
        SqlCmm.CommandType = CommandType.StoredProcedure
        SqlCmm.Connection = sqlConn

        SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@parentID", SqlDbType.VarChar, 50))
        SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@fk_ItemType", SqlDbType.Int, 4))
        SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@GetLastItem", SqlDbType.Bit, 1))

        SqlCmm.Parameters(0).Value = Session("userguid")
        SqlCmm.Parameters(1).Value = ViewState("itemid")
        ' Integer.Parse throws when itemtype was absent from the query string, because ViewState
        ' then holds Nothing.
        SqlCmm.Parameters(2).Value = Integer.Parse(CStr(ViewState("itemtype")))
        SqlCmm.Parameters(3).Value = 0

        Try
            sqlConn.Open()
            ' CloseConnection makes closing the reader also close the connection; the Finally
            ' block covers the case where DataBind throws.
            sqlReader = SqlCmm.ExecuteReader(CommandBehavior.CloseConnection)

            FileListRepeater.DataSource = sqlReader
            FileListRepeater.DataBind()

            sqlReader.Close()
        Finally
            If Not sqlReader Is Nothing Then
                If sqlReader.IsClosed = False Then
                    sqlReader.Close()
                End If
            End If
            If sqlConn.State = ConnectionState.Open Then
                sqlConn.Close()
            End If
        End Try
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Transfers to closeme.aspx with refreshp=y and does not pass this page's form or query
        ' values along.
        Server.Transfer("closeme.aspx?refreshp=y", False)
    End Sub

    ''' <summary>
    ''' The new Guid names the stored file and becomes the row's primary key, so later lookups find
    ''' the file from the key alone.
    ''' </summary>
    Private Sub btnAddFile_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFile.Click
        Dim newmediaguid As System.Guid = System.Guid.NewGuid()

        ' uploadDataNew returns False when no DocumentManager is available, and then nothing is
        ' inserted or cleared.
        Dim bstatus As Boolean = uploadDataNew(newmediaguid.ToString, Request.Files(0).ContentType.ToString)


        If bstatus Then
            Dim fileName As String = filetoinput.Value
            ' A name with no dot after its last backslash (or no name) has no extension and is shown whole.
            Dim extensionDot As Integer = If(fileName.LastIndexOf(".") > fileName.LastIndexOf("\"), fileName.LastIndexOf("."), fileName.Length)
            ' For "C:\pics\cat.photo.jpg" the last dot is at 17 and the last backslash at 7, so
            ' the extension is "jpg". For "notes" both indexes are -1, so extensionDot is 5 and
            ' the extension is empty.
            Dim imageExtension As String = If(extensionDot < fileName.Length, fileName.Substring(extensionDot + 1), String.Empty)
            ' Takes the text between the last backslash and extensionDot: "cat.photo" for the
            ' first example above and "notes" for the second.
            Dim fileNameForDisplay As String = fileName.Substring(fileName.LastIndexOf("\") + 1, extensionDot - fileName.LastIndexOf("\") - 1)
            ' With an empty file name no row is inserted, but the text boxes are still cleared and
            ' the list reloaded below.
            If fileName Is String.Empty Then
            Else
                Dim sqlConn As New SqlClient.SqlConnection
                Dim SqlCmm As New SqlClient.SqlCommand

                sqlConn.ConnectionString = CStr(Application("SQLConnectionString"))
                SqlCmm.CommandText = "dbo.[DigitalMediaInsert]"
                SqlCmm.CommandType = CommandType.StoredProcedure
                SqlCmm.Connection = sqlConn

                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@extension", SqlDbType.VarChar, 4))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@parentID", SqlDbType.VarChar, 50))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@Detail", SqlDbType.VarChar, 200))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@fk_itemType", SqlDbType.Int, 4))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@Contenttype", SqlDbType.VarChar, 150))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@title", SqlDbType.VarChar, 50))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@FormerFileName", SqlDbType.VarChar, 50))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 4))
                SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@DefaultText", SqlDbType.VarChar, 50))

                ' These two parameters are set by name; the rest are set by position, so indexes
                ' 0–8 must stay in the Add order above.
                SqlCmm.Parameters("@RecordDate").Value = DateTime.Now
                SqlCmm.Parameters("@DefaultText").Value = "No Title"


                SqlCmm.Parameters(0).Value = Session("userguid")
                ' Uses the same Guid the file was stored under, which the delete command and the
                ' thumbnail lookup rely on.
                SqlCmm.Parameters(1).Value = New System.Guid(newmediaguid.ToString)
                SqlCmm.Parameters(2).Value = imageExtension
                SqlCmm.Parameters(3).Value = ViewState("itemid")
                SqlCmm.Parameters(4).Value = tbDescription.Text
                SqlCmm.Parameters(5).Value = ViewState("itemtype")
                SqlCmm.Parameters(6).Value = Request.Files(0).ContentType
                SqlCmm.Parameters(7).Value = tbTitle.Text
                SqlCmm.Parameters(8).Value = fileNameForDisplay


                Try
                    sqlConn.Open()
                    SqlCmm.ExecuteNonQuery()
                    sqlConn.Close()
                Finally
                    If sqlConn.State = ConnectionState.Open Then
                        sqlConn.Close()
                    End If
                End Try

            End If

            tbDescription.Text = String.Empty
            tbTitle.Text = String.Empty
            ' Rebinding shows the new item; PreRender may then hide the panel in single-media
            ' mode.
            loaddata()
        End If
    End Sub

    ''' <summary>
    ''' CommandArgument is the row's Guid string set in ItemDataBound. The database row is deleted
    ''' first, then the file is deleted through the manager for group -1.
    ''' </summary>
    Private Sub FileListRepeater_ItemCommand1(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles FileListRepeater.ItemCommand
        Dim sqlConn As New SqlClient.SqlConnection
        Dim SqlCmm As New SqlClient.SqlCommand

        sqlConn.ConnectionString = CStr(Application("SQLConnectionString"))
        SqlCmm.CommandText = "dbo.[DigitalMediaDelete]"
        SqlCmm.CommandType = CommandType.StoredProcedure
        SqlCmm.Connection = sqlConn

        SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmm.Parameters.Add(New SqlClient.SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))

        SqlCmm.Parameters(0).Value = Session("userguid")
        ' New Guid throws on an argument that is not a Guid string, and then no row is deleted.
        SqlCmm.Parameters(1).Value = New System.Guid(e.CommandArgument.ToString)

        Try
            sqlConn.Open()
            SqlCmm.ExecuteNonQuery()
            sqlConn.Close()
        Finally
            If sqlConn.State = ConnectionState.Open Then
                sqlConn.Close()
            End If
        End Try

        Dim fileName As String = e.CommandArgument.ToString
        Dim manager As DocumentManager = ZenmerelGlobals.getDocumentManagerObject(-1)

        If manager IsNot Nothing Then
            manager.DeleteFile(fileName)
        End If

        loaddata()
    End Sub

    ''' <summary>
    ''' Header, footer and separator rows are skipped; only data rows carry a DbDataRecord from the
    ''' bound reader.
    ''' </summary>
    Private Sub FileListRepeater_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles FileListRepeater.ItemDataBound
        Dim resultCode As Integer
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then

            Dim reportdatarecord As Data.Common.DbDataRecord


            reportdatarecord = CType(e.Item.DataItem, Data.Common.DbDataRecord)

            If Not reportdatarecord.Item("pk_DigitalMedia") Is System.DBNull.Value Then
                Dim lnkImage As System.Web.UI.HtmlControls.HtmlAnchor = CType(e.Item.FindControl("lnkImage"), System.Web.UI.HtmlControls.HtmlAnchor)
                Dim imgImage As System.Web.UI.HtmlControls.HtmlImage = CType(e.Item.FindControl("imgImage"), System.Web.UI.HtmlControls.HtmlImage)

                ' IndexOf is case-sensitive, so "image/png" takes the image branch, while
                ' "application/pdf" or "IMAGE/PNG" gets an icon.
                If reportdatarecord.Item("contentType").ToString.IndexOf("image") = -1 Then
                    'We need to use the default icons
                    Dim manager As DocumentManager = ZenmerelGlobals.getDocumentManagerObject(CInt(ViewState("groupId")))

                    If manager IsNot Nothing Then
                        Dim strThumbNailFileName As String = String.Empty
                        ' Asks the manager for the stored file under the row's Guid plus ".jpg";
                        ' an empty or Nothing result means no file was found.
                        strThumbNailFileName = manager.GetEncryptedFilePath(reportdatarecord.Item("pk_DigitalMedia").ToString + ".jpg", resultCode)

                        If (strThumbNailFileName IsNot Nothing) AndAlso (strThumbNailFileName <> String.Empty) Then
                            ' A returned path containing this fixed file name gets the error icon
                            ' and no link, just as an empty result does.
                            If strThumbNailFileName.Contains("11111111-1111-1111-1111-111111111111.jpg") Then
                                imgImage.Src = "Images/iconFolderNotPresentWithError.jpg"
                                lnkImage.HRef = ""
                            Else
                                ' The icon comes from the stored extension, while the link still
                                ' opens the file through DigitalImageFiler with ist=0.
                                imgImage.Src = ZenmerelGlobals.GetDefaultIconFileName(reportdatarecord.Item("extension").ToString())
                                lnkImage.HRef = "DigitalImageFiler.aspx?filename=" + reportdatarecord.Item("pk_DigitalMedia").ToString + "&contentType=" & reportdatarecord.Item("contentType") & "&fileExtension=" & reportdatarecord.Item("extension") & "&ist=0"
                            End If
                        Else
                            imgImage.Src = "Images/iconFolderNotPresentWithError.jpg"
                            lnkImage.HRef = ""
                        End If
                    End If
                Else
                    ' Images link to the file with ist=0 and show it inline through the same page
                    ' with ist=1.
                    lnkImage.HRef = "DigitalImageFiler.aspx?filename=" + reportdatarecord.Item("pk_DigitalMedia").ToString + "&contentType=" & reportdatarecord.Item("contentType") & "&fileExtension=" & reportdatarecord.Item("extension") & "&ist=0"
                    imgImage.Src = "DigitalImageFiler.aspx?filename=" + reportdatarecord.Item("pk_DigitalMedia").ToString + "&contentType=" & reportdatarecord.Item("contentType") & "&fileExtension=" & reportdatarecord.Item("extension") & "&ist=1"
                End If

            End If

            Dim item As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Controls(3), (5) and (7) are picked by position in the item template, so adding or
            ' reordering template markup breaks these casts.
            item = DirectCast(e.Item.Controls(3), System.Web.UI.HtmlControls.HtmlGenericControl)
            If Not reportdatarecord.Item("Title") Is System.DBNull.Value Then
                item.InnerText = CStr(reportdatarecord.Item("Title"))
            End If
            item = DirectCast(e.Item.Controls(5), System.Web.UI.HtmlControls.HtmlGenericControl)
            If Not reportdatarecord.Item("Detail") Is System.DBNull.Value Then
                item.InnerText = CStr(reportdatarecord.Item("Detail"))
            End If

            Dim RemoveButton As System.Web.UI.WebControls.Button = CType(e.Item.Controls(7), System.Web.UI.WebControls.Button)
            ' This Guid string is what FileListRepeater_ItemCommand1 reads back as
            ' CommandArgument.
            RemoveButton.CommandArgument = CType(reportdatarecord.Item("pk_DigitalMedia"), System.Guid).ToString
            RemoveButton.Visible = _em
        End If
    End Sub


    ''' <summary>
    ''' PreRender runs after postback events, so Items.Count already reflects any add or delete
    ''' rebind.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        If _em Then
            ' The shorter 356px height leaves room for the visible input panel; 550px is used when
            ' it is hidden.
            div1.Attributes.Add("Style", "OVERFLOW-Y: auto;  HEIGHT: 356px")
        Else
            div1.Attributes.Add("style", "OVERFLOW-Y: auto;  HEIGHT: 550px")
        End If
        ' In single-media mode the upload panel is hidden once one item exists, overriding what
        ' controlsreadonly set.
        If FileListRepeater.Items.Count > 0 And ViewState("insertsinglemedia") = True Then
            MediaInputPanel.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Every file is stored under the Guid plus ".jpg" whatever its real type; the real content
    ''' type and extension go only into the database row. If no manager is found, the function ends
    ''' without a Return and yields False.
    ''' </summary>
    Private Function uploadDataNew(ByVal newmediaguidname As String, ByVal ContentType As String) As Boolean
        Dim manager As DocumentManager = ZenmerelGlobals.getDocumentManagerObject(Integer.Parse(CStr(ViewState("groupId"))))

        If manager IsNot Nothing Then
            Dim inputStream As System.IO.Stream = Me.Request.Files(0).InputStream
            Dim fileExtension As String = ".jpg"
            Dim newMediaName As String = newmediaguidname + fileExtension

            ' Office Open XML types such as
            ' "application/vnd.openxmlformats-officedocument.wordprocessingml.document" (71
            ' characters) match both tests and take the Office path.
            If ContentType.ToUpper.Contains("APPLICATION/VND.OPENXMLFORMATS-OFFICEDOCUMENT") And (ContentType.Trim().Length > 50) Then
                manager.SetEncryptedFilesForOffice2007(inputStream, newMediaName)
            Else
                manager.SetEncryptedFiles(inputStream, newMediaName)
            End If

            Return True
        End If
    End Function

End Class
