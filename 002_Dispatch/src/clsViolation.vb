''' <summary>
''' Holds one violation record (integer key, name, description and fine amount), with each property
''' reading and writing its own private field directly.
''' </summary>
Public Class clsViolation
    Private _pk_Violation As Integer
    Private _Violation As String
    Private _Description As String
    ''' <summary>
    ''' Decimal stores the fine exactly in base ten, so an amount such as 12.35 carries no binary
    ''' rounding error.
    ''' </summary>
    Private _FineAmount As Decimal

    ''' <summary>
    ''' No setter checks its value.
    ''' </summary>
    Public Property pk_Violation() As Integer
        Get
            Return _pk_Violation
        End Get
        Set(ByVal value As Integer)
            _pk_Violation = value
        End Set
    End Property
    Public Property Violation() As String
        Get
            Return _Violation
        End Get
        Set(ByVal value As String)
            _Violation = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    Public Property Fine_Amount() As Decimal
        Get
            Return _FineAmount
        End Get
        Set(ByVal value As Decimal)
            _FineAmount = value
        End Set
    End Property
End Class
