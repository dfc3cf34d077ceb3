Imports System.IO
Imports System.Data.SqlClient

Public Class PrintOLRComplaints
    Inherits BasePage

    ''' <summary>
    ''' The empty override means BasePage's PreInit logic does not run for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim moduleType As String
        Dim complaintNumber As String
        Dim ReportPath As String
        Dim ConnectionString As String
        moduleType = Request("m")
        complaintNumber = Request("cn")

        ' Path.GetFileName strips any folder parts from the complaint number, so the file stays in
        ' Data. The "N" GUID format adds 32 hex digits with no hyphens, giving each request its
        ' own file, for example C12_<32 hex>.pdf.
        ReportPath = Context.Request.PhysicalApplicationPath & "\Data\" & Path.GetFileName(complaintNumber) & "_" & System.Guid.NewGuid().ToString("N") & ".pdf"
        ConnectionString = CStr(Application("SQLConnectionString"))

        ' CInt throws if "m" is not numeric text.
        GenerateOLRReportPDFFile(complaintNumber, CInt(moduleType), ReportPath, ConnectionString)
    End Sub

    ''' <summary>
    ''' The report is created before the Try, so the Finally always has a document to close, even if
    ''' parameter setup, logon or export fails.
    ''' </summary>
    Public Sub GenerateOLRReportPDFFile(ByVal complaintNumber As String, ByVal moduleType As Integer, ByVal fileName As String, ByVal ConnectionString As String)

        ' -1 is sent when no GroupId is given. Convert.ToInt32 throws FormatException on
        ' non-numeric text.
        Dim GroupId As Integer = -1
        Dim OLR_ReportDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
        OLR_ReportDoc = New Online_Reporting_Main
        Try

        If Request.QueryString("GroupId") <> "" Then
            GroupId = Convert.ToInt32(Request("GroupId"))
        End If

        OLR_ReportDoc.SetParameterValue("@ComplaintNumber", complaintNumber)
        OLR_ReportDoc.SetParameterValue("@ModuleType", moduleType)
        OLR_ReportDoc.SetParameterValue("@MainID", Nothing)
        OLR_ReportDoc.SetParameterValue("@GroupId", GroupId)

        Dim SqlConn As SqlConnection
        Dim ReportViewer As ViewReport
        ' The connection is not opened; it only supplies the server and database names for the
        ' report logon.
        SqlConn = New SqlConnection(ConnectionString)
        ReportViewer = New ViewReport
        ReportViewer.Logon(OLR_ReportDoc, SqlConn.DataSource, SqlConn.Database, ZENMERELGlobals.GetConnectionUserId(), ZENMERELGlobals.GetConnectionPassword())
        PrintToPdfWithFile(OLR_ReportDoc, fileName)
        Finally
            OLR_ReportDoc.Close()
            OLR_ReportDoc.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The PDF is written to disk, streamed from that file, and then removed. The Finally deletes
    ''' it whether streaming succeeds or fails.
    ''' </summary>
    Public Sub PrintToPdfWithFile(ByVal MyReport As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal FileName As String)
        Dim CDODFO As New CrystalDecisions.Shared.DiskFileDestinationOptions
        CDODFO.DiskFileName = FileName
        MyReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
        MyReport.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
        MyReport.ExportOptions.DestinationOptions = CDODFO
        Try
        MyReport.Export()

        ' Headers are cleared before the file is written, so only the PDF and its content type
        ' reach the browser.
        Response.ClearContent()
        Response.ClearHeaders()
        Response.ContentType = "application/pdf"
        Response.WriteFile(FileName)
        ' Flushing before Close pushes the buffered file bytes to the client before the connection
        ' is shut.
        Response.Flush()
        Response.Close()
        Finally
            ' File.Delete does not throw when the file is absent, so a failed Export leaves
            ' nothing to clean up here.
            File.Delete(FileName)
        End Try
    End Sub
End Class
