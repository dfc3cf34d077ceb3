Imports System.Data.SqlClient
Imports System.IO.Path
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Public Class clsDecrypt

    Dim _servermappedpath As String

    Public Sub New()

    End Sub

    Public Property ServerMappedPAth() As String
        Get
            Return _servermappedpath
        End Get
        Set(ByVal value As String)
            _servermappedpath = value
        End Set
    End Property
    Public Shared Function d40e3() As String
        Return "encrypts"
    End Function

    Public Function DecryptString(ByVal s As Byte()) As String

        Dim l_intCount As Integer

        Dim l_strTemp As String

        Dim l_encString(), l_decString(), l_encKey() As Byte

        Dim myStream As System.IO.MemoryStream
        Dim myDecryptor As System.Security.Cryptography.ICryptoTransform
        Dim myCryptoStream As System.Security.Cryptography.CryptoStream

        Dim myUEncoding As New UnicodeEncoding()
        Dim myRM As New RijndaelManaged()

        'Set the key value to use for decryption 
        'the same value used to encrypt the data.
        'The key value must be 16 bytes in length, and
        'any value can be used but should be kept as secret 
        'as possible

        l_encKey = myUEncoding.GetBytes("XXXXXXXX")

        l_encString = s

        myStream = New System.IO.MemoryStream(l_encString)

        myDecryptor = myRM.CreateDecryptor(l_encKey, l_encKey)

        myCryptoStream = New System.Security.Cryptography.CryptoStream(myStream, myDecryptor, System.Security.Cryptography.CryptoStreamMode.Read)

        l_decString = New Byte(myStream.Length) {}

        myCryptoStream.Read(l_decString, 0, myStream.Length)

        l_intCount = myStream.Length

        myCryptoStream.Close()

        myStream.Close()

        ' Return the decrypted string
        l_strTemp = myUEncoding.GetString(l_decString, 0, l_intCount)
        Return Replace(l_strTemp, vbNullChar, "")
    End Function
    Public Function DecryptRegistry(ByVal s As String) As String

        Dim myStream As System.IO.MemoryStream
        Dim myDecryptor As ICryptoTransform
        Dim myCryptoStream As CryptoStream

        Dim myUEncoding As New UnicodeEncoding()
        Dim myRM As New RijndaelManaged()

        ' Set the key value to use for decryption 
        ' the same value used to encrypt the data.
        ' The key value must be 16 bytes in length, and
        ' any value can be used but should be kept as secret 
        ' as possible
        Dim myEncryptionKey As Byte() = myUEncoding.GetBytes("XXXXXXXX")

        Try

            myStream = New System.IO.MemoryStream(myUEncoding.GetBytes(s))

            myDecryptor = myRM.CreateDecryptor(myEncryptionKey, myEncryptionKey)

            myCryptoStream = New CryptoStream(myStream, myDecryptor, CryptoStreamMode.Read)

            Dim myDecryptionArray As Byte() = New [Byte](myStream.Length) {}

            myCryptoStream.Read(myDecryptionArray, 0, myStream.Length)

            myCryptoStream.Close()

            myStream.Close()

            ' Return the decrypted string
            Return myUEncoding.GetString(myDecryptionArray)

        Catch ex As Exception

            Return Nothing

        End Try

    End Function
    Public Function GetCompanyName() As String

        Dim cn As New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim companyname As String

        cn = GetSQLConnection()

        cmd = New SqlClient.SqlCommand

        cmd.CommandText = "dbo.[CompanyDataGet]" 'STORED PROCEDURE NAME
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn

        Try

            cn.Open()

            dr = cmd.ExecuteReader

            If dr.Read Then

                companyname = DecryptString(dr.Item(0))
                Exit Try

            End If

            cn.Close()

        Finally

            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If

            If Not cn.State = ConnectionState.Closed Then cn.Close()

        End Try

        Return companyname
    End Function
End Class
