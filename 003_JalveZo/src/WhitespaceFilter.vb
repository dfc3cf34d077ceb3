Imports System.IO

''' <summary>
''' Response filter that Global.Application_PreRequestHandlerExecute puts on the dashboard: it collects the
''' page's output and, when the response is closed, writes it on with the whitespace between
''' tags removed.
''' </summary>
Public Class WhitespaceFilter
    Inherits Stream

    Private _sink As Stream
    Private _buffer As New MemoryStream

    Public Sub New(ByVal sink As Stream)
        _sink = sink
    End Sub

    Public Overrides ReadOnly Property CanRead() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property CanSeek() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Length() As Long
        Get
            Return _buffer.Length
        End Get
    End Property

    Public Overrides Property Position() As Long
        Get
            Return _buffer.Position
        End Get
        Set(ByVal value As Long)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        _buffer.Write(buffer, offset, count)
    End Sub

    Public Overrides Sub Flush()
    End Sub

    Public Overrides Sub Close()
        ' The whole page is filtered at once, so a tag is never split between two writes.
        Dim html As String = Encoding.UTF8.GetString(_buffer.ToArray)
        html = Regex.Replace(html, ">\s+<", "><")
        Dim data() As Byte = Encoding.UTF8.GetBytes(html)
        _sink.Write(data, 0, data.Length)
        _sink.Close()
        MyBase.Close()
    End Sub

    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Throw New NotSupportedException()
    End Function

    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As SeekOrigin) As Long
        Throw New NotSupportedException()
    End Function

    Public Overrides Sub SetLength(ByVal value As Long)
        Throw New NotSupportedException()
    End Sub
End Class
