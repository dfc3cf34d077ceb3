''' <summary>
''' Holds five independent read/write values: an abbreviation, an agency name, an agency ID, a
''' parent ID and a full path. Each property only stores and returns its backing field, with no
''' validation and no link between them, so parent ID and full path stay whatever the caller last
''' set. Until assigned, the string properties return Nothing and the integer IDs return 0, so 0
''' cannot be told apart from an ID never set.
''' </summary>
Public Class clsAgencyNode

    Private _Selected_Abbreviation As String
    Public Property Selected_Abbreviation() As String
        Get
            Return _Selected_Abbreviation
        End Get
        Set(ByVal value As String)
            _Selected_Abbreviation = value
        End Set
    End Property
    Private _Selected_Agency As String
    Public Property Selected_Agency() As String
        Get
            Return _Selected_Agency
        End Get
        Set(ByVal value As String)
            _Selected_Agency = value
        End Set
    End Property

    Private _Selected_Agency_ID As Integer
    Public Property Selected_Agency_ID() As Integer
        Get
            Return _Selected_Agency_ID
        End Get
        Set(ByVal value As Integer)
            _Selected_Agency_ID = value
        End Set
    End Property

    Private _Selected_Agency_Parent_ID As Integer
    Public Property Selected_Agency_Parent_ID() As Integer
        Get
            Return _Selected_Agency_Parent_ID
        End Get
        Set(ByVal value As Integer)
            _Selected_Agency_Parent_ID = value
        End Set
    End Property

    Private _Selected_Agency_FullPath As String
    Public Property Selected_Agency_FullPath() As String
        Get
            Return _Selected_Agency_FullPath
        End Get
        Set(ByVal value As String)
            _Selected_Agency_FullPath = value
        End Set
    End Property

End Class
