Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The report viewer page. The print pages log their Crystal reports on to the database through
''' it before exporting them. Opened itself (ViewReport.aspx?rpt=...), it runs the investigation
''' report that rpt names with the query's officer, group and status choices and shows it as PDF.
''' </summary>
Public Class ViewReport
    Inherits BasePage

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim report As ReportDocument
        Select Case Request.QueryString("rpt")
            Case "InvestigationsType"
                report = New Investigation_ByType
            Case "InvestigationEvents"
                report = New ReportDocument
                report.Load(Server.MapPath("~/CrystalReports/InvestigationEventList.rpt"))
                report.SetParameterValue("@fk_Investigation", CInt(Request.QueryString("investigationid")))
            Case Else
                ' OpenInvestigations and InvestigationsOfficer: the investigations by officer.
                report = New Investigation_ByOfficer
        End Select
        If Request.QueryString("rpt") <> "InvestigationEvents" Then
            report.SetParameterValue("@officerid", CInt(Val(Request.QueryString("officerid"))))
            report.SetParameterValue("@officername", Request.QueryString("officername"))
            If Request.QueryString("groupid") <> "" Then
                report.SetParameterValue("@groupid", CInt(Request.QueryString("groupid")))
            Else
                report.SetParameterValue("@groupid", DBNull.Value)
            End If
            report.SetParameterValue("@includeCompleted", CBool(Request.QueryString("includeCompleted")))
            report.SetParameterValue("@includeInProgress", CBool(Request.QueryString("includeInProgress")))
            report.SetParameterValue("@ReportRunOn", Request.QueryString("ReportRunOn"))
        End If

        Dim conn As New SqlClient.SqlConnection(CStr(Application("SQLConnectionString")))
        Logon(report, conn.DataSource, conn.Database, ZENMERELGlobals.GetConnectionUserId(), ZENMERELGlobals.GetConnectionPassword())
        Dim options As New CrystalDecisions.Shared.ExportOptions
        options.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
        report.ExportToHttpResponse(options, Response, False, "")
    End Sub

    ''' <summary>
    ''' Points every table of the report and of its subreports at the given server and database.
    ''' </summary>
    Public Sub Logon(ByVal report As ReportDocument, ByVal server As String, ByVal database As String, ByVal userId As String, ByVal password As String)
        ZENMERELGlobals.Logon(report, server, database, userId, password)
    End Sub

End Class
