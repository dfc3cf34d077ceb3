' Data-layer exception that carries an ExceptionReason, letting callers branch on the kind of
' failure. The three-argument constructor stores the reason and passes the message and inner
' exception to System.Exception.
Option Explicit On
Public Class ZENMERELDataException
    Inherits System.Exception

    Public Enum ExceptionReason
        NoValidConnectionString
        InvalidDatabaseVersion
        DatabaseConnectionTimeout
        InvalidDatabase
    End Enum

    Dim _exceptionReason As ExceptionReason

    Public Property Reason() As ExceptionReason
        Get
            Return _exceptionReason
        End Get
        Set(ByVal Value As ExceptionReason)
            _exceptionReason = Value
        End Set
    End Property


    ''' <summary>
    ''' Reason stays at its default enum value 0, which is NoValidConnectionString.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reason As ExceptionReason, ByVal message As String)
        ' Chains to the full constructor with no inner exception.
        Me.New(reason, message, Nothing)
    End Sub
    Public Sub New(ByVal reason As ExceptionReason, ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)

        _exceptionReason = reason
    End Sub

End Class
