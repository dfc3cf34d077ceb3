''' <summary>
''' Stores five independent read/write values for a location: an abbreviation, a name, an ID, a
''' parent ID and a full path. Each property just returns or assigns its backing field, so nothing
''' keeps the full path or parent ID in step with the ID. Unassigned strings read as Nothing and
''' unassigned IDs as 0, which callers must not take for a real ID.
''' </summary>
Public Class clsLocationNode

    Private _Selected_Abbreviation As String
    Public Property Selected_Abbreviation() As String
        Get
            Return _Selected_Abbreviation
        End Get
        Set(ByVal value As String)
            _Selected_Abbreviation = value
        End Set
    End Property
    Private _Selected_Location As String
    Public Property Selected_Location() As String
        Get
            Return _Selected_Location
        End Get
        Set(ByVal value As String)
            _Selected_Location = value
        End Set
    End Property

    Private _Selected_Location_ID As Integer
    Public Property Selected_Location_ID() As Integer
        Get
            Return _Selected_Location_ID
        End Get
        Set(ByVal value As Integer)
            _Selected_Location_ID = value
        End Set
    End Property

    Private _Selected_Location_Parent_ID As Integer
    Public Property Selected_Location_Parent_ID() As Integer
        Get
            Return _Selected_Location_Parent_ID
        End Get
        Set(ByVal value As Integer)
            _Selected_Location_Parent_ID = value
        End Set
    End Property

    Private _Selected_Location_FullPath As String
    Public Property Selected_Location_FullPath() As String
        Get
            Return _Selected_Location_FullPath
        End Get
        Set(ByVal value As String)
            _Selected_Location_FullPath = value
        End Set
    End Property

End Class
