Imports System.Data.SqlClient

''' <summary>
''' The report reference numbers: a new number for a group's report on a given date, and whether
''' the group lets the writer edit the number. Both run on the connection handed in and leave it
''' open or closed as they found it.
''' </summary>
Partial Public Class ZenmerelReportData

    Public Shared Function GetNewReportReferenceNumber(ByVal fk_Group As Integer, ByVal Connection As SqlConnection, ByVal RecordDate As Date) As String
        Dim cmd As New SqlCommand("dbo.[ReportReferenceNumberNew]", Connection)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4)).Value = fk_Group
        cmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime)).Value = RecordDate
        Dim wasOpen As Boolean = (Connection.State = ConnectionState.Open)
        Try
            If Not wasOpen Then Connection.Open()
            Return CStr(cmd.ExecuteScalar())
        Finally
            If Not wasOpen Then Connection.Close()
        End Try
    End Function

    Public Shared Function GetReportReferenceEditStatus(ByVal fk_Group As Integer, ByVal Connection As SqlConnection, ByVal fk_ReportType As Integer) As Boolean
        Dim cmd As New SqlCommand("dbo.[ReportReferenceEditStatusGet]", Connection)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4)).Value = fk_Group
        cmd.Parameters.Add(New SqlParameter("@fk_ReportType", SqlDbType.Int, 4)).Value = fk_ReportType
        Dim wasOpen As Boolean = (Connection.State = ConnectionState.Open)
        Try
            If Not wasOpen Then Connection.Open()
            Dim result As Object = cmd.ExecuteScalar()
            Return result IsNot Nothing AndAlso Not IsDBNull(result) AndAlso CBool(result)
        Finally
            If Not wasOpen Then Connection.Close()
        End Try
    End Function

End Class
