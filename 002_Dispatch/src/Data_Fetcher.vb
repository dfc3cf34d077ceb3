Imports System.Data.SqlClient

''' <summary>
''' Runs one stored procedure per call on its own connection. Parameters come as an ArrayList of
''' arrays of name, SQL type, size and value; Nothing as a value is sent as DBNull.
''' </summary>
Public Module Data_Fetcher

#Region "Functions"
    Private Function Build_Command(ByVal procName As String, ByVal parameters As IEnumerable, ByVal connection As SqlConnection) As SqlCommand
        Dim cmd As New SqlCommand(procName, connection)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 120
        If parameters IsNot Nothing Then
            For Each param As Object() In parameters
                Dim sqlParam As New SqlParameter(CStr(param(0)), CType(param(1), SqlDbType))
                If param(2) IsNot Nothing AndAlso param(2) > 0 Then sqlParam.Size = param(2)
                If param(3) Is Nothing Then
                    sqlParam.Value = DBNull.Value
                Else
                    sqlParam.Value = param(3)
                End If
                cmd.Parameters.Add(sqlParam)
            Next
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' The first result set of the procedure in a table of its own (no DataSet holds it); an empty
    ''' table when it returns none.
    ''' </summary>
    Public Function Get_Data(ByVal procName As String, ByVal parameters As IEnumerable) As DataTable
        Dim dt As New DataTable
        Using cn As SqlConnection = GetSQLConnection()
            Dim adapter As New SqlDataAdapter(Build_Command(procName, parameters, cn))
            adapter.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Every result set of the procedure, one table each, in order.
    ''' </summary>
    Public Function Get_DataSet(ByVal procName As String, ByVal parameters As IEnumerable) As DataSet
        Dim ds As New DataSet
        Using cn As SqlConnection = GetSQLConnection()
            Dim adapter As New SqlDataAdapter(Build_Command(procName, parameters, cn))
            adapter.Fill(ds)
        End Using
        Return ds
    End Function

    ''' <summary>
    ''' Runs the procedure and returns its first value (such as a new key), Nothing when it returns none.
    ''' </summary>
    Public Function Execute(ByVal procName As String, ByVal parameters As IEnumerable) As Object
        Using cn As SqlConnection = GetSQLConnection()
            Dim cmd As SqlCommand = Build_Command(procName, parameters, cn)
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' True when the procedure's first value is a true or non-zero value.
    ''' </summary>
    Public Function ExecuteWithBoolReturn(ByVal procName As String, ByVal parameters As IEnumerable) As Boolean
        Dim result As Object = Execute(procName, parameters)
        If result Is Nothing OrElse result Is DBNull.Value Then Return False
        Return CBool(result)
    End Function
#End Region

End Module
