Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Namespace ZENMEREL
''' <summary>
''' Decrypts Rijndael-encrypted data that comes from a downloaded or local ".jpg" file, a byte array
''' or a string. Each method builds its own RijndaelManaged with default settings and passes the
''' same byte array as both key and IV.
''' </summary>
Public Class ImageDecoder
#Region "Decrytion and Encryption"
    ''' <summary>
    ''' Base path that both file methods prepend to "\data\&lt;filename&gt;.jpg". It must be set
    ''' before downloaddata or retrievedata is called.
    ''' </summary>
    Private _servermappedpath As String
    Public Property ServerMappedPAth() As String
        Get
            Return _servermappedpath
        End Get
        Set(ByVal value As String)
            _servermappedpath = value
        End Set
    End Property
    ''' <summary>
    ''' The file methods take the UTF-16 bytes of this string as their key. UnicodeEncoding gives
    ''' two bytes per character, so the byte count must be a valid Rijndael key size or
    ''' CreateDecryptor throws.
    ''' </summary>
    Public Shared Function d40e3() As String
        Return "SECRET_A"
    End Function
#End Region
    ''' <summary>
    ''' WebClient fetches the path, so it can be a URL or a file path. An empty download is returned
    ''' as it is, with no decryption attempted.
    ''' </summary>
    Public Function downloaddata(ByVal filename As String) As Byte()
        Dim enc As New UnicodeEncoding
        Dim key() As Byte = enc.GetBytes(d40e3)
        Dim RMCrypto As New RijndaelManaged
        Dim hisencrypt As System.Net.WebClient = New System.Net.WebClient

        Dim encryptedbcytes() As Byte = hisencrypt.DownloadData(_servermappedpath & "\data\" & filename & ".jpg")
        If encryptedbcytes.Length < 1 Then
            Return encryptedbcytes
        End If

        Dim msDecrypt As New MemoryStream(encryptedbcytes)
        Dim csdecrypt As New CryptoStream(msDecrypt, RMCrypto.CreateDecryptor(key, key), CryptoStreamMode.Read)

        ' A VB array bound is the upper index, so the buffer holds Length+1 bytes. With the
        ' default padding, the plaintext is always shorter than the ciphertext, so it fits: 32
        ' ciphertext bytes give a 33-byte buffer and at most 31 plaintext bytes.
        Dim fromEncrypt(CInt(msDecrypt.Length)) As Byte

        Dim readTotal As Integer = 0
        Dim readCount As Integer
        ' CryptoStream.Read may return fewer bytes than asked for, so reading repeats until it
        ' returns 0 or the buffer is full.
        Do
            readCount = csdecrypt.Read(fromEncrypt, readTotal, fromEncrypt.Length - readTotal)
            readTotal += readCount
        Loop While readCount > 0 AndAlso readTotal < fromEncrypt.Length
        csdecrypt.Close()
        msDecrypt.Close()
        ' Trims the buffer to the bytes actually decrypted. If readTotal is 0, ReDim to -1 yields
        ' an empty array.
        ReDim Preserve fromEncrypt(readTotal - 1)

        Return fromEncrypt
    End Function
    ''' <summary>
    ''' Works like downloaddata but reads a local file through a FileStream. If opening, reading or
    ''' decrypting throws, the exception is caught and Nothing is returned, so callers must check
    ''' for Nothing.
    ''' </summary>
    Public Function retrievedata(ByVal filename As String) As Byte()
        Dim enc As New UnicodeEncoding
        Dim encryptedBytes() As Byte

        Dim key() As Byte = enc.GetBytes(d40e3)
        Dim RMCrypto As New RijndaelManaged
        Dim fs As System.IO.FileStream = Nothing
        Try
            fs = New System.IO.FileStream(ServerMappedPAth & "\data\" & filename & ".jpg", FileMode.Open, FileAccess.Read)

            Dim csdecrypt As New CryptoStream(fs, RMCrypto.CreateDecryptor(key, key), CryptoStreamMode.Read)

            Dim fromEncrypt(CInt(fs.Length)) As Byte
            Dim readTotal As Integer = 0
            Dim readCount As Integer
            Do
                readCount = csdecrypt.Read(fromEncrypt, readTotal, fromEncrypt.Length - readTotal)
                readTotal += readCount
            Loop While readCount > 0 AndAlso readTotal < fromEncrypt.Length
            csdecrypt.Close()
            fs.Close()
            ReDim Preserve fromEncrypt(readTotal - 1)
            encryptedBytes = fromEncrypt


        Catch ex As Exception

        Finally
            ' This runs after the success path has already closed fs. Closing a closed FileStream
            ' has no effect, so the extra call is harmless.
            If fs IsNot Nothing Then fs.Close()
        End Try
        Return encryptedBytes


    End Function
    ''' <summary>
    ''' Uses a second key. It makes a single Read and decodes the whole buffer, so any unfilled tail
    ''' turns into null characters in the result; DecryptStringRemoveChar strips those.
    ''' </summary>
    Public Function DecryptString(ByVal s As Byte()) As String
        Dim enc As New UnicodeEncoding
        Dim key() As Byte = enc.GetBytes("SECRET_B")
        Dim RMCrypto As New RijndaelManaged
        Dim msDecrypt As New MemoryStream(s)
        Dim csdecrypt As New CryptoStream(msDecrypt, RMCrypto.CreateDecryptor(key, key), CryptoStreamMode.Read)

        Dim fromEncrypt(CInt(msDecrypt.Length)) As Byte

        csdecrypt.Read(fromEncrypt, 0, CInt(msDecrypt.Length))
        csdecrypt.Close()

        msDecrypt.Close()
        Return enc.GetString(fromEncrypt)
    End Function
    Public Function DecryptStringRemoveChar(ByVal s As Byte()) As String
        Dim strValue As String
        Dim retlenght As Integer
        Dim enc As New UnicodeEncoding
        Dim key() As Byte = enc.GetBytes("SECRET_B")
        Dim RMCrypto As New RijndaelManaged
        Dim msDecrypt As New MemoryStream(s)
        Dim csdecrypt As New CryptoStream(msDecrypt, RMCrypto.CreateDecryptor(key, key), CryptoStreamMode.Read)

        Dim fromEncrypt(CInt(msDecrypt.Length)) As Byte

        csdecrypt.Read(fromEncrypt, 0, CInt(msDecrypt.Length))
        ' retlenght is the ciphertext length, not the count of bytes read. For 32 input bytes,
        ' GetString decodes the first 32 of the 33 buffer bytes, giving 16 characters, and Replace
        ' then drops the trailing nulls.
        retlenght = msDecrypt.Length
        csdecrypt.Close()

        msDecrypt.Close()
        strValue = enc.GetString(fromEncrypt, 0, retlenght)

        Return Replace(strValue, vbNullChar, "")
    End Function

    ''' <summary>
    ''' The string's UTF-16 bytes are treated as the ciphertext. Only the bytes actually read are
    ''' decoded. Any exception falls through to the end of the function, which returns Nothing.
    ''' </summary>
    Public Function DecryptRegistry(ByVal s As String) As String
        Dim enc As New UnicodeEncoding
        Dim key() As Byte = enc.GetBytes("SECRET_B")
        Dim RMCrypto As New RijndaelManaged
        Try
            Dim msDecrypt As New MemoryStream(enc.GetBytes(s))
            Dim csdecrypt As New CryptoStream(msDecrypt, RMCrypto.CreateDecryptor(key, key), CryptoStreamMode.Read)

            Dim fromEncrypt(CInt(msDecrypt.Length)) As Byte

            Dim readTotal As Integer = 0
            Dim readCount As Integer
            Do
                readCount = csdecrypt.Read(fromEncrypt, readTotal, fromEncrypt.Length - readTotal)
                readTotal += readCount
            Loop While readCount > 0 AndAlso readTotal < fromEncrypt.Length
            csdecrypt.Close()

            msDecrypt.Close()
            Return enc.GetString(fromEncrypt, 0, readTotal)
        Catch ex As Exception
        End Try
    End Function

End Class
End Namespace
