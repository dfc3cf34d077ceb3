Imports System.Data.SqlClient

''' <summary>
''' The location report's data: the location list.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Partial Public Class dsLocationInfo
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsLocationInfo"
        ' The property below looks the table up by this name. Every column is String, including
        ' pk_Location and ParentID, so filled ids are held as text.
        Dim table As New DataTable("Dispatch_V2_LocationReport")
        table.Columns.Add("pk_Location")
        table.Columns.Add("Location")
        table.Columns.Add("FullString")
        table.Columns.Add("Abbreviation")
        table.Columns.Add("ParentID")
        Me.Tables.Add(table)
    End Sub

    Public ReadOnly Property Dispatch_V2_LocationReport() As DataTable
        Get
            ' Returns Nothing if no table has this name.
            Return Me.Tables("Dispatch_V2_LocationReport")
        End Get
    End Property

End Class

Namespace dsLocationInfoTableAdapters

    ''' <summary>
    ''' Fills Dispatch_V2_LocationReport from the stored procedure Dispatch_V2_LocationReport.
    ''' </summary>
    <System.ComponentModel.DesignerCategory("code")> _
    Partial Public Class Dispatch_V2_LocationReportTableAdapter
        Inherits System.ComponentModel.Component

        Public Property Connection As SqlConnection
        Public Property ClearBeforeFill As Boolean = True

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            ' When left unset, the connection is taken from Database_Utilities on the first Fill
            ' and kept for later fills.
            If Connection Is Nothing Then Connection = Database_Utilities.GetSQLConnection()
            ' No parameters are added, so each fill asks the procedure for its whole list.
            Dim cmd As New SqlCommand("Dispatch_V2_LocationReport", Connection)
            cmd.CommandType = CommandType.StoredProcedure
            ' With the default True a refill replaces the rows; False appends them to those
            ' already held.
            If ClearBeforeFill Then dataTable.Clear()
            Dim adapter As New SqlDataAdapter(cmd)
            ' Fill opens and closes a closed connection itself and returns the number of rows
            ' added or refreshed.
            Return adapter.Fill(dataTable)
        End Function

    End Class

End Namespace
