''' <summary>
''' Switches the theme from a themeid request value. The page looks up the theme's name with a
''' stored procedure and keeps that name in session, using DefaultTheme when no name comes back. It
''' then saves the chosen id for the current user. Each database helper opens its own connection
''' from the application-level connection string and closes it in Finally.
''' </summary>
Public Class Themes
    Inherits BasePage

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Session("IsReload") = 1
        Response.CacheControl = "no-cache"

        Dim themeID As Integer

        ' A value that does not parse leaves themeID at 0, and 0 is still looked up and saved.
        Integer.TryParse(Request.Params("themeid").ToString, themeID)

        Dim themeName As String = GetThemeNameFromID(themeID)

        ' An id with no matching row returns Nothing, so the session falls back to DefaultTheme.
        If themeName = Nothing Or themeName = String.Empty Then
            Session("THEMENAME") = "DefaultTheme"
        Else
            Session("THEMENAME") = themeName
        End If


        ' The id is saved rather than the name, so an id with no match is still stored for the
        ' user.
        UpdateUserTheme(themeID)

        Me.Dispose()

    End Sub


    Private Function GetThemeNameFromID(ByVal themeID As Integer)
        Dim themeName As String
        Dim tSQLConnection As SqlClient.SqlConnection
        Dim tSQLCommand As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader

        tSQLConnection = New SqlClient.SqlConnection(Application("SQLConnectionString"))
        tSQLCommand = New SqlClient.SqlCommand

        tSQLCommand.Parameters.Add("@ThemeId", SqlDbType.Int, 4)

        With tSQLCommand
            .Connection = tSQLConnection
            .CommandType = CommandType.StoredProcedure
            .Parameters("@ThemeId").Value = themeID

            .CommandText = "[GetThemeNameFromId]"
        End With
        Try
            tSQLConnection.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            reader = tSQLCommand.ExecuteReader(CommandBehavior.CloseConnection)
            If reader.HasRows Then
                ' If several rows come back, the first column of the last row wins.
                While (reader.Read())
                    themeName = reader(0)
                End While
            End If
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
            tSQLConnection.Close()
        End Try

        Return themeName

    End Function

    Private Sub UpdateUserTheme(ByVal themeID As Integer)
        Dim tSQLConnection As SqlClient.SqlConnection
        Dim tSQLCommand As SqlClient.SqlCommand

        tSQLCommand = New SqlClient.SqlCommand
        tSQLConnection = New SqlClient.SqlConnection(Application("SQLConnectionString"))

        With tSQLCommand
            .Connection = tSQLConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UpdateUserTheme"

            .Parameters.Add("@UserID", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Theme", SqlDbType.Int, 4)

            ' The session's userguid is sent as the integer @UserID, and parameters are set by
            ' position in the order they were added.
            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = themeID

            Try
                tSQLConnection.Open()
                .ExecuteNonQuery()

            Finally
                ' The connection is closed only if Open succeeded.
                If tSQLConnection.State = ConnectionState.Open Then
                    tSQLConnection.Close()
                End If
            End Try
        End With

    End Sub
End Class
