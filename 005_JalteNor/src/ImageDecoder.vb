Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Decrypts image data and strings with RijndaelManaged, using the UTF-16 bytes of d40e3's result
''' as both key and IV.
''' </summary>
Public Class ImageDecoder

    ''' <summary>
    ''' Base that downloaddata prefixes to the file name; it must be set before downloaddata is
    ''' called.
    ''' </summary>
    Private _servermappedpath As String

    Property ServerMappedPAth As String
        Get
            Return _servermappedpath
        End Get
        Set(ByVal value As String)
            _servermappedpath = value
        End Set
    End Property


    ''' <summary>
    ''' The key is this text encoded as UTF-16, two bytes per character. Rijndael accepts only 16-,
    ''' 24- or 32-byte keys, so the text must be 8, 12 or 16 characters.
    ''' </summary>
    Public Shared Function d40e3() As String
        Return "CHANGEME"
    End Function

    ''' <summary>
    ''' Downloads ServerMappedPAth + "\" + filename + ".jpg" and decrypts it. Empty content is
    ''' returned as is.
    ''' </summary>
    Public Function downloaddata(ByVal filename As String) As Byte()
        Dim DE As New UnicodeEncoding
        Dim rm As New RijndaelManaged            ' used to encrypt download file
        Dim key() As Byte = DE.GetBytes(d40e3())      ' key used to encrypt/decrypt data
        Dim data() As Byte
        Using WC As New System.Net.WebClient
            data = WC.DownloadData(_servermappedpath + "\" + filename + ".jpg")
        End Using

        If data.Length < 1 Then
            Return data
        End If

        Using MS As New MemoryStream(data)

            Dim DE2 As ICryptoTransform = rm.CreateDecryptor(key, key)
            Using CS As CryptoStream = New CryptoStream(MS, DE2, CryptoStreamMode.Read)

                ' Ciphertext length bounds the plaintext, since padding only adds bytes. The loop
                ' reads until the stream returns 0, and ReDim trims to the real count. For
                ' example, a 20-byte image padded to 32 bytes yields a 20-byte array.
                Dim dataDecrypted(CInt(MS.Length()) - 1) As Byte
                Dim total As Integer = 0
                Dim n As Integer = CS.Read(dataDecrypted, 0, dataDecrypted.Length)
                Do While n > 0
                    total += n
                    n = CS.Read(dataDecrypted, total, dataDecrypted.Length - total)
                Loop
                ReDim Preserve dataDecrypted(total - 1)
                CS.Close()
                MS.Close()

                Return dataDecrypted
            End Using
        End Using

    End Function

    ''' <summary>
    ''' A group id of 0 is mapped to -1 before getting the document manager. A name without a dot
    ''' gets ".jpg", so "abc" becomes "abc.jpg" while "abc.png" is unchanged.
    ''' </summary>
    Function retrievedata(ByVal filename As String, ByVal ReportId As Guid, Optional ByVal showImageForFileNotExisting As Boolean = False) As Byte()

        Dim groupid As Integer = ZenmerelGlobals.getGroupId(ReportId)
        Dim loc As Integer

        If groupid = 0 Then
            groupid = -1
        End If

        Dim DocManager As DocumentManager = ZenmerelGlobals.getDocumentManagerObject(groupid)
        Dim data() As Byte
        loc = filename.IndexOf(".")
        Dim fileInfoValue As Integer

        If loc > -1 Then
            data = DocManager.GetEncryptedFiles(filename, fileInfoValue, showImageForFileNotExisting)
        Else
            data = DocManager.GetEncryptedFiles(filename + ".jpg", fileInfoValue, showImageForFileNotExisting)
        End If

        If (Not data Is Nothing) Then
            Return data
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' The VB bound MS.Length() makes the buffer one byte longer than the ciphertext. Decoding
    ''' covers MS.Length bytes, and the zero bytes past the plaintext become null characters that
    ''' Replace removes.
    ''' </summary>
    Public Function DecryptString(ByVal s() As Byte) As String
        Dim DE As New UnicodeEncoding
        Dim rm As New RijndaelManaged            ' used to encrypt download file
        Dim key() As Byte = DE.GetBytes(d40e3())      ' key used to encrypt/decrypt data
        Dim MS As New MemoryStream(s)

        Dim DE2 As ICryptoTransform = rm.CreateDecryptor(key, key)
        Dim CS As CryptoStream = New CryptoStream(MS, DE2, CryptoStreamMode.Read)

        Dim dataDecrypted(MS.Length()) As Byte
        CS.Read(dataDecrypted, 0, MS.Length())
        Dim decryptlen As Integer = MS.Length()
        CS.Close()
        MS.Close()

        Dim decodestr As String = DE.GetString(dataDecrypted, 0, decryptlen) ' Decode byte back to string
        Return Replace(decodestr, vbNullChar, "")

    End Function

    ''' <summary>
    ''' Treats the UTF-16 bytes of s as ciphertext and decodes only the bytes actually read. Any
    ''' failure, such as bad padding, returns Nothing.
    ''' </summary>
    Public Function DecryptRegistry(ByVal s As String) As String
        Dim DE As New UnicodeEncoding
        Dim rm As New RijndaelManaged            ' used to encrypt download file
        Dim key() As Byte = DE.GetBytes(d40e3())      ' key used to encrypt/decrypt data
        Dim decryptedkey As String

        Try


            Dim MS As New MemoryStream(DE.GetBytes(s))
            Dim CS As CryptoStream
            Dim DE2 As ICryptoTransform = rm.CreateDecryptor(key, key)
            CS = New CryptoStream(MS, DE2, CryptoStreamMode.Read)

            'read crypto file into cleartext byte array
            Dim dataDecrypted(MS.Length()) As Byte
            Dim total As Integer = 0
            Dim n As Integer = CS.Read(dataDecrypted, 0, MS.Length())
            Do While n > 0
                total += n
                n = CS.Read(dataDecrypted, total, dataDecrypted.Length - total)
            Loop
            CS.Close()
            MS.Close()

            decryptedkey = DE.GetString(dataDecrypted, 0, total)

        Catch ex As Exception
            decryptedkey = Nothing
        End Try
        Return decryptedkey


    End Function

End Class
