' Formats each detail row's RecordDate through ZENMERELTimeFormat.formatZENMERELDate into txtDate,
' skipping rows whose date is DBNull.
Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class AddressHistoryReport
    Inherits ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' A DBNull date leaves txtDate unchanged rather than passing null to the formatter.
        If Not (Fields("RecordDate").Value Is System.DBNull.Value) Then
            txtDate.Text = ZENMERELTimeFormat.formatZENMERELDate(Fields("RecordDate").Value, True)
        End If
    End Sub


End Class
