Imports System.Data.SqlClient

''' <summary>
''' The call report's data: one row of the printed call.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Partial Public Class dsCallInfo
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsCallInfo"
        ' The Dispatch_V2_CallReport property looks the table up by this name, so the two must
        ' stay equal. Each column added by name alone is typed String.
        Dim table As New DataTable("Dispatch_V2_CallReport")
        table.Columns.Add("pk_DispatchCall")
        table.Columns.Add("DispatchNumber")
        table.Columns.Add("CallDateTime")
        table.Columns.Add("Group")
        table.Columns.Add("CallSource")
        table.Columns.Add("InitialCallType")
        table.Columns.Add("FinalCallType")
        table.Columns.Add("Priority")
        table.Columns.Add("Location")
        table.Columns.Add("SpecificLocation")
        table.Columns.Add("ReportingFirstName")
        table.Columns.Add("ReportingLastName")
        table.Columns.Add("ReportingPhone")
        table.Columns.Add("Notes")
        table.Columns.Add("ConfidentialNotes")
        table.Columns.Add("Dispatcher")
        Me.Tables.Add(table)
    End Sub

    Public ReadOnly Property Dispatch_V2_CallReport() As DataTable
        Get
            ' Returns Nothing if no table has this name.
            Return Me.Tables("Dispatch_V2_CallReport")
        End Get
    End Property

End Class

Namespace dsCallInfoTableAdapters

    ''' <summary>
    ''' Fills Dispatch_V2_CallReport from the stored procedure Dispatch_V2_CallReport.
    ''' </summary>
    <System.ComponentModel.DesignerCategory("code")> _
    Partial Public Class Dispatch_V2_CallReportTableAdapter
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' When left unset, a connection is taken from Database_Utilities on the first Fill and
        ''' kept for later fills.
        ''' </summary>
        Public Property Connection As SqlConnection
        Public Property ClearBeforeFill As Boolean = True

        Public Function Fill(ByVal dataTable As DataTable, ByVal Call_ID As Integer) As Integer
            If Connection Is Nothing Then Connection = Database_Utilities.GetSQLConnection()
            Dim cmd As New SqlCommand("Dispatch_V2_CallReport", Connection)
            cmd.CommandType = CommandType.StoredProcedure
            ' The call id is the procedure's one parameter, sent as an int.
            cmd.Parameters.Add("@Call_ID", SqlDbType.Int).Value = Call_ID
            ' With the default True a refill replaces the rows; False appends the new rows to
            ' those already held.
            If ClearBeforeFill Then dataTable.Clear()
            Dim adapter As New SqlDataAdapter(cmd)
            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and
            ' returns the number of rows added or refreshed.
            Return adapter.Fill(dataTable)
        End Function

    End Class

End Namespace
