' Stand-in for SQL Server: reading and writing the little-endian values of a TDS message.

Public Class TdsReader
    Private ReadOnly _data As Byte()
    Public Position As Integer

    Public Sub New(ByVal data As Byte(), Optional ByVal start As Integer = 0)
        _data = data
        Position = start
    End Sub

    Public ReadOnly Property Length As Integer
        Get
            Return _data.Length
        End Get
    End Property

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Position >= _data.Length
        End Get
    End Property

    Public Function U8() As Byte
        Position += 1
        Return _data(Position - 1)
    End Function

    Public Function U16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(_data, Position - 2)
    End Function

    Public Function U32() As UInteger
        Position += 4
        Return BitConverter.ToUInt32(_data, Position - 4)
    End Function

    Public Function I32() As Integer
        Position += 4
        Return BitConverter.ToInt32(_data, Position - 4)
    End Function

    Public Function U64() As ULong
        Position += 8
        Return BitConverter.ToUInt64(_data, Position - 8)
    End Function

    Public Function Bytes(ByVal count As Integer) As Byte()
        Dim b(count - 1) As Byte
        Array.Copy(_data, Position, b, 0, count)
        Position += count
        Return b
    End Function

    Public Function Unicode(ByVal chars As Integer) As String
        Dim s As String = Encoding.Unicode.GetString(_data, Position, chars * 2)
        Position += chars * 2
        Return s
    End Function

    ''' <summary>B_VARCHAR: a one-byte character count, then UTF-16.</summary>
    Public Function BVarChar() As String
        Return Unicode(U8())
    End Function

    ''' <summary>US_VARCHAR: a two-byte character count, then UTF-16.</summary>
    Public Function UsVarChar() As String
        Return Unicode(U16())
    End Function

    ''' <summary>Unicode text at an offset/length pair of the LOGIN7 record.</summary>
    Public Function UnicodeAt(ByVal offset As Integer, ByVal chars As Integer) As String
        If chars = 0 OrElse offset + chars * 2 > _data.Length Then Return ""
        Return Encoding.Unicode.GetString(_data, offset, chars * 2)
    End Function

    Public Function Raw(ByVal offset As Integer) As Byte
        Return _data(offset)
    End Function
End Class

Public Class TdsWriter
    Private ReadOnly _ms As New MemoryStream()

    Public ReadOnly Property Length As Integer
        Get
            Return CInt(_ms.Length)
        End Get
    End Property

    Public Function ToArray() As Byte()
        Return _ms.ToArray()
    End Function

    Public Sub Clear()
        _ms.SetLength(0)
    End Sub

    Public Sub U8(ByVal v As Integer)
        _ms.WriteByte(CByte(v And &HFF))
    End Sub

    Public Sub U16(ByVal v As Integer)
        U8(v)
        U8(v >> 8)
    End Sub

    Public Sub U16BE(ByVal v As Integer)
        U8(v >> 8)
        U8(v)
    End Sub

    Public Sub I32(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub U32(ByVal v As UInteger)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub I64(ByVal v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub Bytes(ByVal b As Byte())
        _ms.Write(b, 0, b.Length)
    End Sub

    Public Sub Bytes(ByVal b As Byte(), ByVal offset As Integer, ByVal count As Integer)
        _ms.Write(b, offset, count)
    End Sub

    Public Sub Unicode(ByVal s As String)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub BVarChar(ByVal s As String)
        If s Is Nothing Then s = ""
        If s.Length > 255 Then s = s.Substring(0, 255)
        U8(s.Length)
        Unicode(s)
    End Sub

    Public Sub UsVarChar(ByVal s As String)
        If s Is Nothing Then s = ""
        If s.Length > 65535 Then s = s.Substring(0, 65535)
        U16(s.Length)
        Unicode(s)
    End Sub

    ''' <summary>Writes a token whose body starts with a two-byte length (ERROR, INFO, LOGINACK, ENVCHANGE).</summary>
    Public Sub LengthToken(ByVal token As Integer, ByVal body As TdsWriter)
        U8(token)
        U16(body.Length)
        Bytes(body.ToArray())
    End Sub
End Class
