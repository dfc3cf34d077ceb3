Imports Microsoft.VisualBasic

''' <summary>
''' Base of the site's pages: applies the user's theme (Session THEMENAME, set at logon and by
''' Themes.aspx) before the page builds its controls. Pages that must not be themed (print and
''' pop-up pages) override Page_PreInit with an empty body.
''' </summary>
Public Class BasePage
    Inherits System.Web.UI.Page

    Public ReadOnly Property ThemeName() As String
        Get
            ' Callers get an empty string rather than Nothing when no theme is stored in the
            ' session.
            If Session("THEMENAME") <> Nothing Then
                Return Session("THEMENAME").ToString
            Else
                Return String.Empty
            End If
        End Get

    End Property

    Protected Overridable Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
        ' A theme can only be set in PreInit; with no theme in the session the page is left
        ' unthemed.
        If ThemeName <> String.Empty Then
            Me.Theme = ThemeName
        End If
    End Sub

    ''' <summary>A stored procedure command on its own connection to the site's database.</summary>
    Protected Function NewCommand(ByVal procedure As String) As SqlClient.SqlCommand
        Dim cmd As New SqlClient.SqlCommand(procedure, New SqlClient.SqlConnection(CStr(Application("SQLConnectionString"))))
        cmd.CommandType = CommandType.StoredProcedure
        Return cmd
    End Function

    ''' <summary>Runs the command on its own connection: the first value when scalar, else nothing.</summary>
    Protected Function Execute(ByVal cmd As SqlClient.SqlCommand, Optional ByVal scalar As Boolean = False) As Object
        Try
            cmd.Connection.Open()
            If scalar Then Return cmd.ExecuteScalar()
            cmd.ExecuteNonQuery()
            Return Nothing
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
