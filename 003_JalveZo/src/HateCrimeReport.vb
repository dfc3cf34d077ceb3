' Cancels the report through its NoData event whenever it has no data to show.
Imports DataDynamics.ActiveReports
Imports System.Data.SqlClient
Imports System.Data.Sql

Public Class HateCrimeReport
    Inherits ActiveReport

    Private Sub HateCrimeReport_NoData(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NoData
        Me.Cancel()
    End Sub
End Class
