''' <summary>
''' Reads and writes files in one configured directory under credentials from XML configuration,
''' optionally encrypting them with RijndaelManaged. The constructor stores the path and
''' credentials. Every other member first calls ZenmerelGlobals.ImpersonateUser with them, and does
''' nothing or returns Nothing when that call returns False or the directory is missing. Encrypting
''' members take both key and IV from the Unicode bytes of ImageDecoder.d40e3(), so a file reads
''' back only under the same string. Writers delete any existing file of that name first, and
''' encrypted readers fall back to a fixed .jpg name when the requested file is absent.
''' </summary>
Public Class UncFileAccess
    Implements DocumentManager

    ''' <summary>
    ''' Set once by the constructor; each member builds a file path as this directory, a "/" and the
    ''' file name.
    ''' </summary>
    Private _path As String
    ''' <summary>
    ''' The user name, password and domain are passed unchanged to ZenmerelGlobals.ImpersonateUser
    ''' at the start of every member.
    ''' </summary>
    Private _username As String
    Private _password As String
    Private _domain As String
    ''' <summary>
    ''' 8192 * 256 = 2,097,152 bytes, the chunk size used by the two streaming encrypting writers.
    ''' </summary>
    Private Const BLOCKSIZE As Int32 = 8192 * 256

    ''' <summary>
    ''' Needs child elements named UserName, Password, Domain and UNCPath. If one is absent,
    ''' SelectSingleNode returns Nothing and reading InnerText throws a NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal fileConfiguration As System.Xml.XmlElement)
        Dim UserName As System.Xml.XmlElement = fileConfiguration.SelectSingleNode("UserName")
        Dim Password As System.Xml.XmlElement = fileConfiguration.SelectSingleNode("Password")
        Dim Domain As System.Xml.XmlElement = fileConfiguration.SelectSingleNode("Domain")
        Dim Path As System.Xml.XmlElement = fileConfiguration.SelectSingleNode("UNCPath")
        _username = UserName.InnerText
        _password = Password.InnerText
        _domain = Domain.InnerText
        _PATH = Path.InnerText

    End Sub

    ''' <summary>
    ''' Decrypts the whole requested file into memory. If that file is missing, it decrypts the
    ''' fixed fallback file instead. It returns Nothing when impersonation fails, the directory is
    ''' missing or neither file exists; showImageForFileNotExisting is not read.
    ''' </summary>
    Public Overloads Function GetEncryptedFiles(ByVal filename As String, _
        ByRef filelength As Integer, Optional ByVal showImageForFileNotExisting As Boolean = False) As Byte() Implements DocumentManager.GetEncryptedFiles
        Dim theStream As IO.FileStream
        Dim fileByteArray As Byte()
        Dim UnicodeEncoder As New Text.UnicodeEncoding()
        Dim DataEncryptorEngine As New Security.Cryptography.RijndaelManaged()
        Dim theDirectory As String

        theDirectory = _path
        ' The Unicode encoding gives two bytes per character, and the resulting array is the key
        ' for every encrypting member.
        fileByteArray = UnicodeEncoder.GetBytes(ImageDecoder.d40e3())

        ' The same array is passed as key and IV, so its length must be accepted for both or
        ' CreateDecryptor throws.
        Dim decryptor As Security.Cryptography.ICryptoTransform = _
            DataEncryptorEngine.CreateDecryptor(fileByteArray, fileByteArray)
        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    theStream = New IO.FileStream(theDirectory & "/" & _
                        filename, IO.FileMode.Open, IO.FileAccess.Read)

                    Dim cs As New Security.Cryptography.CryptoStream(theStream, _
                        decryptor, Security.Cryptography.CryptoStreamMode.Read)
                    ' filelength reports the size of the encrypted file on disk, which includes
                    ' the cipher's padding, not the decrypted length.
                    filelength = CInt(theStream.Length)
                    ' VB array bounds are upper bounds, so a 32-byte file gives a 33-element
                    ' array; the bytes past the decrypted data stay zero.
                    Dim bytedata(CInt(theStream.Length)) As Byte
                    cs.Read(bytedata, 0, bytedata.Length)
                    theStream.Close()
                    cs.Close()
                    Return bytedata
                Else

                    ' When the requested name is missing, the fixed .jpg file in the same
                    ' directory is decrypted and returned in its place.
                    filename = "11111111-1111-1111-1111-111111111111.jpg"
                    If System.IO.File.Exists(theDirectory & "/" & filename) Then
                        theStream = New IO.FileStream(theDirectory & "/" & _
                            filename, IO.FileMode.Open, IO.FileAccess.Read)

                        Dim cs As New Security.Cryptography.CryptoStream(theStream, _
                            decryptor, Security.Cryptography.CryptoStreamMode.Read)
                        filelength = CInt(theStream.Length)
                        Dim bytedata(CInt(theStream.Length)) As Byte
                        cs.Read(bytedata, 0, bytedata.Length)
                        theStream.Close()
                        cs.Close()
                        Return bytedata
                    End If
                    ' Only reached when neither the requested file nor the fallback file exists.
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Encrypts the caller's stream into a new file in 2 MiB chunks, reading from the stream's
    ''' current position. It deletes any existing file first and writes nothing if impersonation
    ''' fails or the directory is missing.
    ''' </summary>
    Public Overloads Sub SetEncryptedFiles(ByVal theStream As IO.Stream, _
    ByVal filename As String) Implements DocumentManager.SetEncryptedFiles
        Dim theDirectory As String = _PATH
        Dim fileByteArray As Byte()
        Dim UnicodeEncoder As New Text.UnicodeEncoding()
        Dim DataEncryptorEngine As New Security.Cryptography.RijndaelManaged()
        Dim encryptor As Security.Cryptography.ICryptoTransform
        Dim encryptor2 As Security.Cryptography.CryptoStream
        fileByteArray = UnicodeEncoder.GetBytes(ImageDecoder.d40e3())
        Dim FSFileStream As IO.FileStream
        Dim i As Int32
        Dim iterations As Int32
        Dim remainder As Int32
        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    System.IO.File.Delete(theDirectory & "/" & filename)
                End If
                encryptor = DataEncryptorEngine.CreateEncryptor(fileByteArray, fileByteArray)
                Dim data1(BlockSize - 1) As Byte
                FSFileStream = New IO.FileStream(theDirectory & "/" & filename, IO.FileMode.CreateNew)
                encryptor2 = New Security.Cryptography.CryptoStream(FSFileStream, encryptor, Security.Cryptography.CryptoStreamMode.Write)
                ' For a 5,000,000-byte stream, iterations = 2 and DivRem gives remainder 805,696.
                ' The loop writes two full chunks and then 805,696 bytes. CInt throws for lengths
                ' above Int32.MaxValue.
                iterations = CInt(Math.Truncate(theStream.Length / BlockSize))
                Math.DivRem(CInt(theStream.Length), BlockSize, remainder)
                ' The loop runs iterations + 1 times, and the last pass copies only the remainder.
                ' When the length is an exact multiple of BLOCKSIZE, that last pass copies zero
                ' bytes.
                For i = 0 To iterations
                    theStream.Read(data1, 0, CInt(IIf(i = iterations, remainder, BlockSize)))
                    encryptor2.Write(data1, 0, CInt(IIf(i = iterations, remainder, BlockSize)))
                Next
                ' Closing the CryptoStream writes the final padded block, so it must come before
                ' the file stream is closed or the file ends truncated.
                encryptor2.Close()
                FSFileStream.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Encrypts an in-memory byte array into the named file in one Write call, replacing any
    ''' earlier file of that name.
    ''' </summary>
    Public Overloads Sub SetNewFile(ByVal fileData As Byte(), ByVal filename As String) Implements DocumentManager.SetNewFile
        Dim theDirectory As String = _PATH
        Dim fileByteArray As Byte()
        Dim UnicodeEncoder As New Text.UnicodeEncoding()
        Dim DataEncryptorEngine As New Security.Cryptography.RijndaelManaged()
        Dim encryptor As Security.Cryptography.ICryptoTransform
        Dim encryptor2 As Security.Cryptography.CryptoStream

        Dim FSFileStream As IO.FileStream

        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    System.IO.File.Delete(theDirectory & "/" & filename)
                End If

                fileByteArray = UnicodeEncoder.GetBytes(ImageDecoder.d40e3())
                encryptor = DataEncryptorEngine.CreateEncryptor(fileByteArray, fileByteArray)
                ' OpenOrCreate acts as a plain create here because any existing file was deleted
                ' just above.
                FSFileStream = New IO.FileStream(theDirectory & "/" & filename, IO.FileMode.OpenOrCreate)
                encryptor2 = New Security.Cryptography.CryptoStream(FSFileStream, encryptor, Security.Cryptography.CryptoStreamMode.Write)
                'write the encrypted data to the file
                encryptor2.Write(fileData, 0, fileData.Length)
                encryptor2.Close()
                FSFileStream.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Copies the stream to the named file without encryption, reading its full length into one
    ''' buffer, so the stream must report a Length.
    ''' </summary>
    Public Overloads Sub SetFiles(ByVal theStream As IO.Stream, _
        ByVal filename As String) Implements DocumentManager.SetFiles
        Dim theDirectory As String = _path
        Dim fileByteArray As Byte()
        Dim theFileStream As IO.FileStream
        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    System.IO.File.Delete(theDirectory & "/" & filename)
                End If
                ' An upper bound of Length - 1 gives exactly Length elements; a zero-length stream
                ' gives an empty array and an empty file.
                ReDim fileByteArray(CInt(theStream.Length) - 1)
                theStream.Read(fileByteArray, 0, CInt(theStream.Length))
                theFileStream = New IO.FileStream(theDirectory & "/" & filename, IO.FileMode.CreateNew)
                theFileStream.Write(fileByteArray, 0, fileByteArray.Length)
                theFileStream.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the file's raw bytes without decryption, and returns Nothing for a missing file, a
    ''' missing directory or failed impersonation.
    ''' </summary>
    Public Overloads Function GetFiles(ByVal filename As String, ByRef filelength As Integer) As Byte() Implements DocumentManager.GetFiles
        Dim theStream As IO.FileStream
        Dim theDirectory As String = _path
        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    theStream = New IO.FileStream(theDirectory & "/" & filename, IO.FileMode.Open, IO.FileAccess.Read)
                    filelength = CInt(theStream.Length)
                    ' The upper bound filelength gives filelength + 1 elements, so the returned
                    ' array is one byte longer than the file.
                    Dim bytedata(filelength) As Byte
                    theStream.Read(bytedata, 0, bytedata.Length)
                    theStream.Close()
                    Return bytedata
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Forces a .jpg extension before deleting. For example, "report.pdf" becomes "report.jpg",
    ''' "photo.JPG" stays as it is and "scan" becomes "scan.jpg". Missing files are ignored.
    ''' </summary>
    Public Overloads Sub DeleteFile(ByVal filename As String) Implements DocumentManager.DeleteFile
        Dim theDirectory As String = _path
        If filename.LastIndexOf(".") <> -1 Then
            Dim extension As String = filename.Substring(filename.LastIndexOf("."))
            If extension.ToUpper <> ".JPG" Then
                filename = filename.Replace(extension, ".jpg")
            End If
        Else
            filename = filename & ".jpg"
        End If
        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    System.IO.File.Delete(theDirectory & "/" & filename)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the path of the requested file, or of the fixed fallback .jpg file, without opening
    ''' or decrypting it; filelength is left unchanged.
    ''' </summary>
    Public Overloads Function GetEncryptedFilePath(ByVal filename As String, _
        ByRef filelength As Integer) As String Implements DocumentManager.GetEncryptedFilePath
        Dim theDirectory As String
        theDirectory = _PATH
        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    Return theDirectory & "/" & filename
                Else
                    filename = "11111111-1111-1111-1111-111111111111.jpg"
                    If System.IO.File.Exists(theDirectory & "/" & filename) Then
                        Return theDirectory & "/" & filename
                    End If
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Encrypts the caller's stream into the named file chunk by chunk, advancing by the count each
    ''' Read actually returns, and closes the caller's input stream when done.
    ''' </summary>
    Public Overloads Sub SetEncryptedFilesForOffice2007(ByVal theStream As IO.Stream, ByVal filename As String) Implements DocumentManager.SetEncryptedFilesForOffice2007
        Dim UnicodeEncoder As New Text.UnicodeEncoding()
        Dim theDirectory As String = _PATH
        If ZenmerelGlobals.ImpersonateUser(_username, _domain, _password) Then
            If System.IO.Directory.Exists(theDirectory) Then
                If System.IO.File.Exists(theDirectory & "/" & filename) Then
                    System.IO.File.Delete(theDirectory & "/" & filename)
                End If
                Dim Indata As IO.Stream = theStream
                ' FileMode.Create truncates any file that survived the delete above, so the output
                ' always starts empty.
                Dim Outdata As IO.Stream = New IO.FileStream(theDirectory & "/" & filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Dim Buffer(BLOCKSIZE) As Byte
                Dim crypt As Security.Cryptography.CryptoStream
                Dim cryptx As Security.Cryptography.RijndaelManaged
                Dim key As Byte()
                Dim filesize As Long
                Dim blocksizeread As Integer
                Dim filepointer As Long = 0
                ' The loop ends when the bytes counted reach this length. For a 3,000,000-byte
                ' input, reads of 2,097,152 and then 902,848 bytes stop it after two passes.
                filesize = Indata.Length
                cryptx = New Security.Cryptography.RijndaelManaged()
                key = UnicodeEncoder.GetBytes(ImageDecoder.d40e3())
                key = UnicodeEncoder.GetBytes(ImageDecoder.d40e3())
                crypt = New Security.Cryptography.CryptoStream(Outdata, cryptx.CreateEncryptor(key, key), Security.Cryptography.CryptoStreamMode.Write)
                'Read In Max BLOCKSIZE Bytes From File and Write into Crypto Stream
                While (filepointer < filesize)
                    ' Buffer has BLOCKSIZE + 1 elements, but each read asks for at most BLOCKSIZE
                    ' bytes.
                    blocksizeread = Indata.Read(Buffer, 0, BlockSize)
                    crypt.Write(Buffer, 0, blocksizeread)
                    filepointer += blocksizeread
                End While
                ' Closing the CryptoStream flushes the final padded block, so it comes before
                ' Outdata is closed.
                crypt.Close()
                Indata.Close()
                Outdata.Close()
            End If
        End If

    End Sub
End Class
