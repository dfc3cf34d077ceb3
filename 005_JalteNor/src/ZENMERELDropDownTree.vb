Imports System.Data.SqlClient

''' <summary>
''' Drop-down of a hierarchical lookup table (locations, incident types): each item is a node of
''' the tree, indented by its level, read with HierarchicalTableList2 as the tree drop-downs of
''' the admin pages read it. Deleted nodes are left out.
''' </summary>
Public Class ZENMERELDropDownTree
    Inherits ZENMERELDropDown

    ''' <summary>
    ''' The node the tree starts below; 0 shows the whole tree.
    ''' </summary>
    Public Property ParentItem() As Integer
        Get
            If Not (Me.ViewState("parentitem") Is Nothing) Then
                Return CInt(Me.ViewState("parentitem"))
            End If
            Return 0
        End Get
        Set(ByVal Value As Integer)
            Me.ViewState("parentitem") = Value
        End Set
    End Property

    Protected Overrides Function GetData() As DataTable
        Dim conn As New SqlConnection(CStr(HttpContext.Current.Application("SQLConnectionString")))
        Dim cmd As New SqlCommand("dbo.[HierarchicalTableList2]", conn)
        Dim dr As SqlDataReader
        Dim result As New DataTable

        result.Columns.Add("Id", GetType(Integer))
        result.Columns.Add("Name", GetType(String))

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@TableName", SqlDbType.VarChar, 50).Value = TableName
        cmd.Parameters.Add("@ParentNode", SqlDbType.Int).Value = DBNull.Value
        If ParentItem > 0 Then
            cmd.Parameters(1).Value = ParentItem
        End If
        Try
            conn.Open()
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                If Not CBool(dr(4)) Then
                    result.Rows.Add(dr.GetInt32(0), New String(ChrW(160), 3 * (dr.GetInt32(3) - 1)) & dr.GetString(1))
                End If
            Loop
            dr.Close()
        Finally
            conn.Close()
        End Try
        Return result
    End Function

End Class
