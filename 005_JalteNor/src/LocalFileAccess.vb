Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' Stores and reads document files under a local folder, optionally encrypting them with Rijndael,
''' using a key and IV both taken from the UTF-16 bytes of ImageDecoder.d40e3().
''' </summary>
Public Class LocalFileAccess
    Implements DocumentManager
    ''' <summary>
    ''' Subfolder name from the configuration; it is matched against subdirectories of the base
    ''' folder and appended directly to FindDataFolderPath's result to form each file's folder.
    ''' </summary>
    Private _path As String
    ''' <summary>
    ''' 2,097,152 bytes, the chunk size used when streaming uploads into a CryptoStream.
    ''' </summary>
    Const BLOCKSIZE As Integer = 2048 * 1024

    Sub New(ByVal fileConfiguration As XmlElement)

        ' Expects a child "Path" element; without one, the node is Nothing and reading InnerText
        ' throws.
        Dim PathNode As XmlElement = fileConfiguration.SelectSingleNode("Path")

        _path = PathNode.InnerText
    End Sub

    ''' <summary>
    ''' Derives the folder that holds _path from the application base directory, with "ZALLEVIO"
    ''' replaced by "JalveZo" case-insensitively. When the upper-cased path contains it, 19
    ''' characters are instead removed at that position and "JalveZo" is inserted there. If the
    ''' resulting folder has a subdirectory named _path (in any case), it is returned as is;
    ''' otherwise "JalveZo\JalveZo\" is appended.
    ''' </summary>
    Private Function FindDataFolderPath() As String
        'if we are running as an application get the application directory
        Dim strDataFolderPath As String = ""
        Dim strFolderPath As String = AppDomain.CurrentDomain.BaseDirectory.ToString.ToUpper
        Dim dir As New System.IO.DirectoryInfo(Replace(System.AppDomain.CurrentDomain.BaseDirectory, "ZALLEVIO", "JalveZo", 1, -1, CompareMethod.Text))
        If strFolderPath.IndexOf("ZALLEVIO") <> -1 Then
            Dim intIndex As Integer = strFolderPath.IndexOf("ZALLEVIO")
            strFolderPath = AppDomain.CurrentDomain.BaseDirectory.Remove(intIndex, 19)
            strFolderPath = strFolderPath.Insert(intIndex, "JalveZo")
            dir = New System.IO.DirectoryInfo(strFolderPath)
        Else
            dir = New System.IO.DirectoryInfo(Replace(System.AppDomain.CurrentDomain.BaseDirectory, "ZALLEVIO", "JalveZo", 1, -1, CompareMethod.Text))
        End If
        Dim folders() As System.IO.DirectoryInfo = dir.GetDirectories()
        For i As Integer = 0 To folders.Length - 1
            If folders(i).Name.ToUpper() = _path.ToUpper() Then
                strDataFolderPath = dir.FullName
                Exit For
            End If
        Next
        'if you are not running in admin install, but are running in JalveZo setup folder
        'Or if you are running in ZENMEREL projects
        If strDataFolderPath = "" Then
            strDataFolderPath = dir.FullName + "JalveZo\JalveZo\"
        End If
        Return strDataFolderPath
    End Function
    ''' <summary>
    ''' Decrypts the named file, or the fixed fallback file in the same folder when it is missing,
    ''' and returns the plain bytes, with filelength set to how many were decrypted. If neither file
    ''' exists it returns Nothing and leaves filelength unchanged.
    ''' </summary>
    Public Function GetEncryptedFiles(ByVal filename As String, ByRef filelength As Integer, Optional ByVal showImageForFileNotExisting As Boolean = False) As Byte() Implements DocumentManager.GetEncryptedFiles
        Dim UE As New UnicodeEncoding()
        Dim RM As New RijndaelManaged()
        Dim strFolderPath As String = FindDataFolderPath() + _path
        Dim Key() As Byte = UE.GetBytes(ImageDecoder.d40e3())
        Dim DE As ICryptoTransform = RM.CreateDecryptor(Key, Key)

        If File.Exists(strFolderPath & "/" & filename) Then
            Dim FS As New FileStream(strFolderPath & "/" & filename, FileMode.Open, FileAccess.Read)
            Dim CS As New CryptoStream(FS, DE, CryptoStreamMode.Read)

            ' FS.Length + 1 slots, since VB array bounds are inclusive; padding removal makes the
            ' plain text shorter still, so only the first filelength bytes hold data.
            Dim tmp(FS.Length) As Byte
            ' The file's length is what decrypts; the buffer is longer by the cipher's padding.
            filelength = CS.Read(tmp, 0, tmp.Length)
            FS.Close()
            CS.Close()

            Return tmp
        Else
            ' Fallback file name, also used by GetEncryptedFilePath.
            filename = "11111111-1111-1111-1111-111111111111.jpg"

            If File.Exists(strFolderPath & "/" & filename) Then
                Dim FS As New FileStream(strFolderPath & "/" & filename, FileMode.Open, FileAccess.Read)
                Dim CS As New CryptoStream(FS, DE, CryptoStreamMode.Read)

                Dim tmp(FS.Length) As Byte
                filelength = CS.Read(tmp, 0, tmp.Length)
                FS.Close()
                CS.Close()

                Return tmp
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads the file as stored, without decrypting; returns Nothing, with no fallback, if it is
    ''' missing.
    ''' </summary>
    Public Function GetFiles(ByVal filename As String, ByRef filelength As Integer) As Byte() Implements DocumentManager.GetFiles
        Dim strFolderPath As String = FindDataFolderPath() + _path

        If File.Exists(strFolderPath & "/" & filename) Then
            Dim FS As New FileStream(strFolderPath & "/" & filename, FileMode.Open, FileAccess.Read)

            filelength = FS.Length

            ' One byte longer than the file, so the final element stays zero; filelength gives the
            ' real size.
            Dim tmp(filelength) As Byte
            FS.Read(tmp, 0, tmp.Length)

            FS.Close()

            Return tmp
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Replaces the file with an encrypted copy of theStream, read from its current position in
    ''' BLOCKSIZE chunks.
    ''' </summary>
    Public Sub SetEncryptedFiles(ByVal theStream As System.IO.Stream, ByVal filename As String) Implements DocumentManager.SetEncryptedFiles
        Dim strFolderPath As String = FindDataFolderPath() + _path
        If Not Directory.Exists(strFolderPath) Then
            Directory.CreateDirectory(strFolderPath)
        End If

        If System.IO.File.Exists(strFolderPath & "/" & filename) Then
            System.IO.File.Delete(strFolderPath & "/" & filename)
        End If

        Dim UE As New UnicodeEncoding()
        Dim RM As New RijndaelManaged()
        Dim Key() As Byte = UE.GetBytes(ImageDecoder.d40e3())

        Dim EN As ICryptoTransform = RM.CreateEncryptor(Key, Key)
        Dim buffer(BLOCKSIZE) As Byte
        ' CreateNew would throw on an existing file; the Delete above clears the way.
        Dim FS As New FileStream(strFolderPath & "/" & filename, FileMode.CreateNew)

        Dim CS As New CryptoStream(FS, EN, CryptoStreamMode.Write)

        ' Gives maxBuffers full chunks plus a final partial one: 5,000,000 bytes gives 2 chunks of
        ' 2,097,152 and a last one of 805,696. An exact multiple ends with a zero-byte write.
        Dim maxBuffers As Integer = theStream.Length \ BLOCKSIZE, remainder As Integer
        Math.DivRem(CInt(theStream.Length), BLOCKSIZE, remainder)

        For i As Integer = 0 To maxBuffers
            theStream.Read(buffer, 0, IIf(i = maxBuffers, remainder, BLOCKSIZE))
            CS.Write(buffer, 0, IIf(i = maxBuffers, remainder, BLOCKSIZE))
        Next
        ' Closing the CryptoStream first writes the final padded block to FS.
        CS.Close()
        FS.Close()
    End Sub
    ''' <summary>
    ''' Encrypts fileData in one write into a fresh file.
    ''' </summary>
    Public Sub SetNewFile(ByVal fileData() As Byte, ByVal filename As String) Implements DocumentManager.SetNewFile
        Dim strFolderPath As String = FindDataFolderPath() + _path
        If Not Directory.Exists(strFolderPath) Then
            Directory.CreateDirectory(strFolderPath)
        End If

        If System.IO.File.Exists(strFolderPath & "/" & filename) Then
            System.IO.File.Delete(strFolderPath & "/" & filename)
        End If

        Dim UE As New UnicodeEncoding()
        Dim RM As New RijndaelManaged()
        Dim Key() As Byte = UE.GetBytes(ImageDecoder.d40e3())

        Dim EN As ICryptoTransform = RM.CreateEncryptor(Key, Key)

        ' OpenOrCreate does not truncate, so the earlier Delete is what keeps old bytes from
        ' trailing the new ones.
        Dim FS As New FileStream(strFolderPath & "/" & filename, FileMode.OpenOrCreate)

        Dim CS As New CryptoStream(FS, EN, CryptoStreamMode.Write)
        CS.Write(fileData, 0, fileData.Length)

        CS.Close()
        FS.Close()
    End Sub
    ''' <summary>
    ''' Copies theStream to the file unencrypted.
    ''' </summary>
    Public Sub SetFiles(ByVal theStream As System.IO.Stream, ByVal filename As String) Implements DocumentManager.SetFiles
        Dim strFolderPath As String = FindDataFolderPath() + _path
        If Not Directory.Exists(strFolderPath) Then
            Directory.CreateDirectory(strFolderPath)
        End If

        If System.IO.File.Exists(strFolderPath & "/" & filename) Then
            System.IO.File.Delete(strFolderPath & "/" & filename)
        End If

        Dim Buffer(theStream.Length) As Byte
        theStream.Read(Buffer, 0, theStream.Length)

        Dim FS As New FileStream(strFolderPath & "/" & filename, FileMode.CreateNew)

        ' Buffer.Length - 1 equals theStream.Length, so exactly the stream's bytes are written,
        ' not the spare slot.
        FS.Write(Buffer, 0, Buffer.Length - 1)
        FS.Close()
    End Sub
    ''' <summary>
    ''' Deletes the .jpg form of filename: any other extension is swapped for ".jpg" and a name
    ''' without one gets ".jpg" appended, so "scan.PDF" removes "scan.jpg". A missing file is
    ''' ignored.
    ''' </summary>
    Public Sub DeleteFile(ByVal filename As String) Implements DocumentManager.DeleteFile
        Dim strFolderPath As String = FindDataFolderPath() + _path
        If filename.LastIndexOf(".") <> -1 Then
            Dim extension As String = filename.Substring(filename.LastIndexOf("."))
            If extension.ToUpper() <> ".JPG" Then
                filename = filename.Replace(extension, ".jpg")
            End If
        Else
            filename = filename & ".jpg"
        End If

        If File.Exists(strFolderPath & "/" & filename) Then
            System.IO.File.Delete(strFolderPath & "/" & filename)
        End If
    End Sub

    ''' <summary>
    ''' Returns the full path of filename, or of the fallback file if filename is absent, without
    ''' checking that the fallback exists; filelength is not set.
    ''' </summary>
    Public Function GetEncryptedFilePath(ByVal filename As String, ByRef filelength As Integer) As String Implements DocumentManager.GetEncryptedFilePath
        Dim strFolderPath As String = FindDataFolderPath() + _path

        If File.Exists(strFolderPath & "/" & filename) Then
            Return strFolderPath & "/" & filename
        Else
            filename = "11111111-1111-1111-1111-111111111111.jpg"

            Return strFolderPath & "/" & filename
        End If
    End Function

    ''' <summary>
    ''' Encrypts theStream into the file chunk by chunk, using each Read's actual count until the
    ''' stream's length has been written, then closes theStream as well as the output.
    ''' </summary>
    Public Sub SetEncryptedFilesForOffice2007(ByVal theStream As System.IO.Stream, ByVal filename As String) Implements DocumentManager.SetEncryptedFilesForOffice2007
        Dim strFolderPath As String = FindDataFolderPath() + _path
        Dim UE As New UnicodeEncoding()
        If Not Directory.Exists(strFolderPath) Then
            Directory.CreateDirectory(strFolderPath)
        End If

        If System.IO.File.Exists(strFolderPath & "/" & filename) Then
            System.IO.File.Delete(strFolderPath & "/" & filename)
        End If

        Dim infile As Stream = theStream
        ' FileMode.Create truncates, so no stale bytes remain.
        Dim outfile As Stream = New FileStream(strFolderPath & "/" & filename, FileMode.Create, FileAccess.Write)
        Dim encRead(BLOCKSIZE) As Byte
        Dim readLen As Integer
        Dim total As Long = 0
        Dim length As Long = infile.Length

        Dim enc As New RijndaelManaged()
        Dim key As Byte() = UE.GetBytes(ImageDecoder.d40e3())
        Dim Key2 As Byte() = UE.GetBytes(ImageDecoder.d40e3())
        ' Despite its name this is an encryptor; key and Key2 hold the same bytes, as in the other
        ' methods.
        Dim de As ICryptoTransform = enc.CreateEncryptor(key, Key2)
        Dim decxStream As New CryptoStream(outfile, de, CryptoStreamMode.Write)

        While total < length
            readLen = infile.Read(encRead, 0, BLOCKSIZE)

            decxStream.Write(encRead, 0, readLen)
            total += readLen
        End While

        decxStream.Close()

        infile.Close()
        outfile.Close()
    End Sub
End Class
