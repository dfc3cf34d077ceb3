Imports System.Data.SqlClient

''' <summary>
''' Hands out connections to the dispatch database named by the ConnectionString setting.
''' </summary>
Public Module Database_Utilities

    ''' <summary>
    ''' A new, closed connection each call; the caller opens and closes it.
    ''' </summary>
    Public Function GetSQLConnection() As SqlConnection
        If String.IsNullOrEmpty(My.Settings.ConnectionString) Then
            Throw New ZENMERELDataException(ZENMERELDataException.ExceptionReason.NoValidConnectionString, "No connection string is set.")
        End If
        Return New SqlConnection(My.Settings.ConnectionString)
    End Function

End Module
