Imports System.Data.SqlClient

''' <summary>
''' The shift report's data: the officers' shifts in a period.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Partial Public Class dsShiftInfo
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsShiftInfo"
        ' The table is named after the stored procedure, and the Dispatch_V2_ShiftReport property
        ' looks it up by this name. All six columns are String columns, so values filled into them
        ' are held as text.
        Dim table As New DataTable("Dispatch_V2_ShiftReport")
        table.Columns.Add("fk_User")
        table.Columns.Add("Officer")
        table.Columns.Add("Group")
        table.Columns.Add("OnDutyTime")
        table.Columns.Add("OffDutyTime")
        table.Columns.Add("Calls")
        Me.Tables.Add(table)
    End Sub

    Public ReadOnly Property Dispatch_V2_ShiftReport() As DataTable
        Get
            Return Me.Tables("Dispatch_V2_ShiftReport")
        End Get
    End Property

End Class

Namespace dsShiftInfoTableAdapters

    ''' <summary>
    ''' Fills Dispatch_V2_ShiftReport from the stored procedure Dispatch_V2_ShiftReport.
    ''' </summary>
    <System.ComponentModel.DesignerCategory("code")> _
    Partial Public Class Dispatch_V2_ShiftReportTableAdapter
        Inherits System.ComponentModel.Component

        Public Property Connection As SqlConnection
        ''' <summary>
        ''' True by default, so each Fill replaces the table's rows. Set it to False to add the rows
        ''' of several fills, for example several periods, into one table.
        ''' </summary>
        Public Property ClearBeforeFill As Boolean = True

        Public Function Fill(ByVal dataTable As DataTable, ByVal StartDate As Date, ByVal EndDate As Date, ByVal fk_User As Integer, ByVal OnDutyOnly As Boolean, ByVal GroupList As String) As Integer
            ' The first Fill takes a connection from Database_Utilities and keeps it for later
            ' fills. SqlDataAdapter.Fill opens a closed connection itself and closes it again
            ' afterwards.
            If Connection Is Nothing Then Connection = Database_Utilities.GetSQLConnection()
            Dim cmd As New SqlCommand("Dispatch_V2_ShiftReport", Connection)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = StartDate
            cmd.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = EndDate
            cmd.Parameters.Add("@fk_User", SqlDbType.Int).Value = fk_User
            cmd.Parameters.Add("@OnDutyOnly", SqlDbType.Bit).Value = OnDutyOnly
            cmd.Parameters.Add("@GroupList", SqlDbType.VarChar).Value = GroupList
            ' Clearing happens before the query runs, so a fill that throws still leaves the table
            ' empty.
            If ClearBeforeFill Then dataTable.Clear()
            Dim adapter As New SqlDataAdapter(cmd)
            ' Returns the number of rows the adapter added. Columns the procedure returns that are
            ' not among the six are added to the table by the adapter's default schema handling.
            Return adapter.Fill(dataTable)
        End Function

    End Class

End Namespace
