' Runs stored procedures over one SqlConnection through one reusable SqlCommand and reads their
' results. Each constructor takes the connection, either from Database_Utilities or from the
' caller, and then binds the command to it. A caller opens the connection, adds parameters, calls
' Fetch, advances DataReader and reads columns through the typed getters. It then closes the
' reader before the connection. Parameters build up on the shared command until ClearParameters,
' so reusing an instance for another procedure needs a clear first. The FetchDataset overloads go
' through a SqlDataAdapter instead, and it opens and closes a closed connection itself.
Imports System.Data.SqlClient


Public Class Data_Helper

    Private _recorder As Integer

#Region "Members"

    Private _sqlConn As SqlConnection
    Private _dataReader As SqlDataReader
    Private _command As SqlCommand
    Private _businessObject As Object

    Public Enum CommandType
        Insert
        Update
        Delete
        Fetch
    End Enum

#End Region

#Region "Properties"
    ''' <summary>
    ''' Setting this does not change _command.Connection, which stays bound to the connection given
    ''' at construction.
    ''' </summary>
    Public Property SQLConnection() As SqlConnection
        Get
            Return _sqlConn
        End Get
        Set(ByVal value As SqlConnection)
            _sqlConn = value
        End Set
    End Property
    Public Property Command() As SqlCommand
        Get
            Return _command
        End Get
        Set(ByVal Value As SqlCommand)
            _command = Value
        End Set
    End Property
    Public ReadOnly Property DataReader() As SqlDataReader
        Get
            Return _dataReader
        End Get
    End Property

#End Region

#Region "Functions"

#Region "SQLConnection"
    ''' <summary>
    ''' A connection that is already open is left alone, so repeated calls do no harm.
    ''' </summary>
    Public Sub OpenConnection()
        If _sqlConn.State = ConnectionState.Broken Or _sqlConn.State = ConnectionState.Closed Then
            _sqlConn.Open()
        End If
    End Sub
    ''' <summary>
    ''' Must run before the connection is reused or closed, because an open reader keeps the
    ''' connection busy.
    ''' </summary>
    Public Sub CloseDataReader()
        If _dataReader IsNot Nothing AndAlso _dataReader.IsClosed = False Then
            _dataReader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Other states, such as Connecting, are left as they are.
    ''' </summary>
    Public Sub CloseConnection()
        If _sqlConn.State = ConnectionState.Open Then
            _sqlConn.Close()
        End If
    End Sub
#End Region

#Region "Command"
    Public Function AddParameterIfNotNull(ByVal paramName As String, ByVal value As Object) As SqlParameter

        Dim ignoreValue As Boolean
        If value Is Nothing Then
            Return Nothing
        End If
        ' Testing if the value should be ignored
        Select Case value.GetType.Name
            Case "Int32"
                If value = 0 Then
                    ignoreValue = True
                End If
            Case "String"
                If value = String.Empty Then
                    ignoreValue = True
                End If
            Case "DateTime"
                If value = Date.MinValue Then
                    ignoreValue = True
                End If
            Case "Double"
                If value = 0.0 Then
                    ignoreValue = True
                End If
        End Select

        If ignoreValue = False Then
            Return _command.Parameters.AddWithValue(paramName, value)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Use this when the SQL type and size must be explicit rather than inferred from the value, as
    ''' AddWithValue does.
    ''' </summary>
    Public Function AddParameter(ByVal paramName As String, ByVal value As Object, ByVal dbType As SqlDbType, ByVal size As Integer) As SqlParameter
        Dim param As New SqlParameter

        With param
            .ParameterName = paramName
            .SqlDbType = dbType
            .Size = size
            .Value = value
        End With
        _command.Parameters.Add(param)
        Return param

    End Function
    Public Function AddOutputParameter(ByVal paramName As String, ByVal dbType As SqlDbType) As SqlParameter
        Dim param As New SqlParameter(paramName, dbType)

        param.Direction = ParameterDirection.Output
        _command.Parameters.Add(param)
        Return param

    End Function
    Public Function AddOutputParameter(ByVal paramName As String, ByVal dbType As SqlDbType, ByVal size As Integer) As SqlParameter

        Dim param As New SqlParameter(paramName, dbType, size)

        param.Direction = ParameterDirection.Output
        _command.Parameters.Add(param)
        Return param

    End Function
    ''' <summary>
    ''' After Fetch, output values are filled only once the reader has been closed.
    ''' </summary>
    Public Function GetOutputParameterValue(ByVal paramName As String) As Object

        Return _command.Parameters(paramName).Value

    End Function
    Public Sub ClearParameters()
        _command.Parameters.Clear()
    End Sub

#End Region


#Region "Functions"
    Public Sub New()
        _sqlConn = Database_Utilities.GetSQLConnection
        CreateCommand()

    End Sub
    Public Sub New(ByVal connection As SqlConnection)
        _sqlConn = connection
        CreateCommand()
    End Sub
    ''' <summary>
    ''' The guard keeps an existing command and its parameters if this is called again. The enum is
    ''' fully qualified because the nested Data_Helper.CommandType shadows System.Data.CommandType.
    ''' </summary>
    Private Sub CreateCommand()
        If _command IsNot Nothing Then Return

        _command = New SqlCommand
        _command.Connection = _sqlConn
        _command.CommandType = System.Data.CommandType.StoredProcedure
    End Sub


#Region "Fetch"
    ''' <summary>
    ''' The reader is kept in _dataReader for the typed getters. Read must be called on it before
    ''' any column is read, and the connection must already be open.
    ''' </summary>
    Public Sub Fetch(ByVal procName As String)
        _command.CommandText = procName

        Try
            _dataReader = _command.ExecuteReader()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Private Shared Sub SetNullValue(ByVal [field] As System.Reflection.FieldInfo, ByVal obj As Object)
        [field].SetValue(obj, GetNullValue([field]))
    End Sub
    ''' <summary>
    ''' Chooses a default by the field type's name; any name that is not listed yields Nothing.
    ''' </summary>
    Private Shared Function GetNullValue(ByVal [field] As System.Reflection.FieldInfo) As Object
        Select Case [field].FieldType.Name
            Case "Guid"
                Return Guid.Empty
            Case "String"
                Return String.Empty
            Case "Integer"
                Return 0
            Case "Int32"
                Return 0
            Case "Boolean"
                Return False
            Case "Object"
                Return Nothing
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Fill runs the current procedure with whatever parameters are already on the command, and
    ''' adds one table per result set.
    ''' </summary>
    Public Function FetchDataset(ByVal procName As String) As DataSet

        Dim adapter As New SqlDataAdapter
        Dim dataSetToReturn As New DataSet

        _command.CommandText = procName
        adapter.SelectCommand = _command
        adapter.Fill(dataSetToReturn)
        Return dataSetToReturn

    End Function
    Public Sub FetchDataset(ByVal selectProcName As String, ByVal typedDataSet As DataSet, ByVal tableName As String)
        Dim adapter As New SqlDataAdapter
        _command.CommandText = selectProcName
        adapter.SelectCommand = _command
        adapter.Fill(typedDataSet, tableName)
    End Sub
    ''' <summary>
    ''' Added rows go through insertCommand and Modified rows through updateCommand, and each
    ''' command must carry its own open-able connection.
    ''' </summary>
    Public Shared Sub UpdateDataset(ByVal updateCommand As SqlCommand, ByVal insertCommand As SqlCommand, ByVal typedDataSet As DataSet)
        Dim sqlAdapter As New SqlDataAdapter
        Dim connection As SqlConnection = Database_Utilities.GetSQLConnection
        sqlAdapter.InsertCommand = insertCommand
        sqlAdapter.UpdateCommand = updateCommand
        sqlAdapter.Update(typedDataSet)
    End Sub
#End Region


#Region "GetValue"
    ''' <summary>
    ''' A database null comes back as the type's default, so False is indistinguishable from null
    ''' here. GetOrdinal throws if the column name is absent.
    ''' </summary>
    Public Function GetBoolean(ByVal fieldName As String) As Boolean
        If DataReader.IsDBNull(DataReader.GetOrdinal(fieldName)) Then
            Return Nothing
        End If
        Return DataReader.GetBoolean(DataReader.GetOrdinal(fieldName))
    End Function
    Public Function GetInt32(ByVal fieldName As String) As Integer
        If DataReader.IsDBNull(DataReader.GetOrdinal(fieldName)) Then
            Return Nothing
        End If
        Return DataReader.GetInt32(DataReader.GetOrdinal(fieldName))
    End Function
    Public Function GetInt16(ByVal fieldName As String) As Short
        If DataReader.IsDBNull(DataReader.GetOrdinal(fieldName)) Then
            Return Nothing
        End If
        Return DataReader.GetInt16(DataReader.GetOrdinal(fieldName))
    End Function
    Public Function GetDouble(ByVal fieldName As String) As Double
        If DataReader.IsDBNull(DataReader.GetOrdinal(fieldName)) Then
            Return Nothing
        End If
        Return DataReader.GetDouble(DataReader.GetOrdinal(fieldName))
    End Function
    ''' <summary>
    ''' A null column returns Date.MinValue, the same value AddParameterIfNotNull treats as unset.
    ''' </summary>
    Public Function GetDateTime(ByVal fieldName As String) As Date
        If DataReader.IsDBNull(DataReader.GetOrdinal(fieldName)) Then
            Return Nothing
        End If
        Return DataReader.GetDateTime(DataReader.GetOrdinal(fieldName))
    End Function
    ''' <summary>
    ''' A null column returns String.Empty rather than Nothing.
    ''' </summary>
    Public Function GetString(ByVal fieldName As String) As String
        If DataReader.IsDBNull(DataReader.GetOrdinal(fieldName)) Then
            Return String.Empty
        End If
        Return DataReader.GetString(DataReader.GetOrdinal(fieldName))
    End Function
    Public Function GetGuid(ByVal fieldName As String) As Guid
        If DataReader.IsDBNull(DataReader.GetOrdinal(fieldName)) Then
            Return Guid.Empty
        End If
        Return DataReader.GetGuid(DataReader.GetOrdinal(fieldName))
    End Function

#End Region

#End Region

#End Region

End Class
