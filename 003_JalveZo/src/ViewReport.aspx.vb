Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The report viewer page. The print pages log their Crystal reports on to the database through
''' it before exporting them.
''' </summary>
Public Class ViewReport
    Inherits BasePage

    ''' <summary>
    ''' Points every table of the report and of its subreports at the given server and database.
    ''' </summary>
    Public Sub Logon(ByVal report As ReportDocument, ByVal server As String, ByVal database As String, ByVal userId As String, ByVal password As String)
        ZENMERELGlobals.Logon(report, server, database, userId, password)
    End Sub

End Class
