Imports System.Data.SqlClient

Public Class Authenticated_Group

    Public _id As Int32
    Private _isSupervisor As Boolean
    Private _name As String

    Friend Sub New(ByVal ID As Int32, ByVal isSupervisor As Boolean)

        Me._id = ID
        _isSupervisor = isSupervisor

    End Sub
    Public ReadOnly Property ID() As Int32
        Get
            Return _id
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property
    Public ReadOnly Property IsSupervisor() As Boolean
        Get
            Return _isSupervisor
        End Get
    End Property

#Region "SPROC Calls"

    ''' <summary>
    ''' Runs the initialize procedure for this group's id, then loads the name through
    ''' Get_Group_Name, which opens a second connection of its own. An exception from either step is
    ''' rethrown, and Finally still closes this method's connection.
    ''' </summary>
    Public Sub Initialize()

        Dim cn As SqlConnection = GetSQLConnection()
        Try
            Dim cmd As New SqlCommand
            With cmd
                .CommandText = "Dispatch_DispatcherGroupInitialize"
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
                .Parameters.Add("@fk_DispatcherGroup", SqlDbType.Int, 4)
                ' The value is the id set in the constructor. The procedure takes only this one
                ' parameter, at position 0.
                .Parameters(0).Value = _id
            End With
            cn.Open()
            cmd.ExecuteNonQuery()
            Get_Group_Name()
        Catch ex As Exception
            Throw
        Finally
            ' The state check means that if Open itself threw, Finally does not attempt a close on
            ' a connection that never opened.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Sub
    Public Sub Get_Group_Name()

        Dim cn As SqlConnection = GetSQLConnection()
        Try
            Dim cmd As New SqlCommand
            With cmd
                .CommandText = "Dispatch_GetGroupName"
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
                .Parameters.Add("@pk_Group", SqlDbType.Int, 4)
                .Parameters(0).Value = _id
            End With
            cn.Open()
            ' ExecuteScalar gives the first column of the first row. When no row comes back, the
            ' name stays Nothing.
            _name = cmd.ExecuteScalar
        Catch ex As Exception
            Throw
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Sub

#End Region

End Class
