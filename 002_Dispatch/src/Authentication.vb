''' <summary>
''' The dispatcher logged on to this program. The user name and password are checked against the
''' same users as the web site, whose password column holds the hash code of the password text.
''' </summary>
Public Class Authentication

    Private Shared _activeUser As Authenticated_User

    ''' <summary>
    ''' Shared, so GlobalSettings.Authentication.ActiveUser and Authentication.ActiveUser are the same user.
    ''' </summary>
    Public Shared ReadOnly Property ActiveUser As Authenticated_User
        Get
            Return _activeUser
        End Get
    End Property

    Public ReadOnly Property IsAuthenticated As Boolean
        Get
            Return _activeUser IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' True and ActiveUser set when the user exists with this password; False and no active user
    ''' otherwise.
    ''' </summary>
    Public Function Logon(ByVal userName As String, ByVal password As String, ByVal sessionId As String) As Boolean
        Dim qr As New ArrayList
        qr.Add(New Object() {"@User", SqlDbType.VarChar, 20, userName})
        qr.Add(New Object() {"@Password", SqlDbType.Int, 4, password.GetHashCode})
        qr.Add(New Object() {"@SessionID", SqlDbType.VarChar, 50, sessionId})
        Dim dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_Logon", qr)

        _activeUser = Nothing
        If dt.Rows.Count = 0 Then Return False
        _activeUser = New Authenticated_User(dt.Rows(0)("pk_User"), dt.Rows(0)("User").ToString)
        Return True
    End Function

    ''' <summary>
    ''' Closes the session's logon record and forgets the user.
    ''' </summary>
    Public Sub Logout()
        If _activeUser Is Nothing Then Exit Sub
        Dim qr As New ArrayList
        qr.Add(New Object() {"@SessionID", SqlDbType.VarChar, 50, GlobalSettings.Session_Id})
        qr.Add(New Object() {"@fk_User", SqlDbType.Int, 4, _activeUser.Id})
        qr.Add(New Object() {"@IsNoDispatch", SqlDbType.Bit, 1, False})
        qr.Add(New Object() {"@auditMessage", SqlDbType.VarChar, 200, "Dispatch: Logout"})
        Data_Fetcher.Execute("Logout", qr)
        _activeUser = Nothing
    End Sub

End Class

Public Class Authenticated_User

    Private _id As Int32
    Private _name As String

    Friend Sub New(ByVal ID As Int32, ByVal name As String)
        _id = ID
        _name = name
    End Sub
    Public ReadOnly Property Id() As Int32
        Get
            Return _id
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

End Class
