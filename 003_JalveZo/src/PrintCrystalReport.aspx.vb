Imports System.IO
Imports System.Data.SqlClient

Public Class PrintCrystalReport
    Inherits BasePage

    ''' <summary>
    ''' Because this override has an empty body and does not call MyBase, whatever BasePage does
    ''' during PreInit is skipped for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The "Rpt" query value chooses the report class and its id parameter. The report is then
    ''' logged on to the server and database from the application connection string, exported to PDF
    ''' and sent to the browser.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ConectionString As String = CStr(Application("SQLConnectionString"))
        Dim ReportPath As String
        Dim rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim ReportId As String
        Dim rptCode As String = Request.QueryString("Rpt")
        Dim AppPath As String = Context.Request.PhysicalApplicationPath
        Dim DataFolder As String = "Data\"
        Dim ReportViewer As ViewReport
        Dim SqlConn As SqlConnection
        Dim g As Guid = Guid.NewGuid()
        ReportPath = AppPath & DataFolder & g.ToString() & ".pdf" 'THIS GETS  A GUID AND PUTS A PDF EXTENTION ON THE FILE

        Select Case rptCode
            Case "WPV"

                rptDoc = New WPV_Report

                ' A non-empty id is wrapped in single quotes before being passed, so abc becomes
                ' 'abc'. A missing or empty id passes an empty string.
                If Request.QueryString("ReportId") <> "" Then
                    ReportId = Request("ReportId")
                    ReportId = "'" & ReportId & "'"
                Else
                    ReportId = ""
                End If
                rptDoc.SetParameterValue("@pk_WPVReportId", ReportId)

            Case "EmergencyResponse"
                If Request.QueryString("ReportId") <> "" Then
                    ReportId = Request("ReportId")
                    ReportId = "'" & ReportId & "'"
                Else
                    ReportId = ""
                End If
                rptDoc = New EmergencyResponse
                rptDoc.SetParameterValue("@fk_ReportId", ReportId)

            ' Any other code, including a missing "Rpt", gets a bare ReportDocument with no report
            ' loaded.
            Case Else
                rptDoc = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        End Select

        ' The connection is never opened here; it only splits the connection string into the
        ' server and database names that Logon needs.
        SqlConn = New SqlConnection(ConectionString)
        ReportViewer = New ViewReport
        Try
            ReportViewer.Logon(rptDoc, SqlConn.DataSource, SqlConn.Database, ZENMERELGlobals.GetConnectionUserId(), ZENMERELGlobals.GetConnectionPassword())
            PrintToPdfWithFile(rptDoc, ReportPath)
        Finally
            rptDoc.Close()
            rptDoc.Dispose()
        End Try

    End Sub

    Public Sub PrintToPdfWithFile(ByVal MyReport As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal FileName As String)

        Dim MemStream As New MemoryStream
        ' Clearing first keeps page markup and headers out of the PDF body.
        Response.ClearContent()
        Response.ClearHeaders()

        ' CType needs the exported stream to really be a MemoryStream; any other stream type
        ' throws InvalidCastException.
        MemStream = CType(MyReport.ExportToStream(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat), MemoryStream)

        Response.ContentType = "application/pdf"
        Response.AddHeader("content-disposition", "attachment; filename=MyReport.pdf")

        Response.BinaryWrite(MemStream.ToArray)
        ' Ending the response stops the page's own output from being appended after the PDF bytes.
        Response.End()
    End Sub
End Class
