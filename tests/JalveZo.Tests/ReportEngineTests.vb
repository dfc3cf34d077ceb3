Imports DataDynamics.ActiveReports.Export.Pdf
Imports CrystalDecisions.Shared

''' <summary>
''' One report of each engine, run as its page runs it on rows the test makes: the exported
''' document lists those rows.
''' </summary>
Public Class ReportEngineTests

    Private Shared Function PdfText(ByVal s As Stream) As String
        s.Position = 0
        Return New StreamReader(s, Text.Encoding.GetEncoding(28591)).ReadToEnd()
    End Function

    ''' <summary>As PermitReport hands it the report's data set: its reviewers come out through the
    ''' ReportReviewers subreport, each review date formatted by ZENMERELTimeFormat.</summary>
    <Fact>
    Public Sub HeaderInfoReportListsTheReviewers()
        Dim ds As New DataSet
        Dim header As DataTable = ds.Tables.Add("HeaderInfo")
        header.Columns.Add("ReportNumber", GetType(String))
        header.Rows.Add("2026-0042")
        Dim reviewers As DataTable = ds.Tables.Add("ReportReviewers")
        reviewers.Columns.Add("ReviewDate", GetType(String))
        reviewers.Columns.Add("ReviewerName", GetType(String))
        reviewers.Rows.Add("12/01/2026 09:30:00", "Dana Whitfield")
        reviewers.Rows.Add("12/02/2026 14:05:00", "Omar Lindqvist")

        Dim rpt As New JalveZo.HeaderInfoReport
        rpt.DataSource = ds
        rpt.DataMember = header.TableName
        rpt.Run()
        Dim ms As New MemoryStream
        Call New PdfExport().Export(rpt.Document, ms)

        Dim pdf As String = PdfText(ms)
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Reviewed By", pdf)
        Assert.Contains("Dana Whitfield", pdf)
        Assert.Contains("Omar Lindqvist", pdf)
        Assert.Contains("2:05 PM", pdf)
    End Sub

    ''' <summary>A typed Crystal report from its Cached wrapper, given a table and exported to PDF
    ''' as PrintCrystalReport does.</summary>
    <Fact>
    Public Sub CachedCrystalReportListsItsRows()
        Dim rows As New DataTable("IncidentCounts")
        rows.Columns.Add("IncidentType", GetType(String))
        rows.Columns.Add("DamageCost", GetType(Decimal))
        rows.Rows.Add("Vandalism", 1250D)
        rows.Rows.Add("Theft from vehicle", 300D)

        Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument = New JalveZo.CachedIncident_Counts_Damage_Reported().CreateReport()
        report.SetDataSource(rows)

        Dim pdf As String = PdfText(report.ExportToStream(ExportFormatType.PortableDocFormat))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Incident_Counts_Damage_Reported", pdf)
        Assert.Contains("Vandalism", pdf)
        Assert.Contains("Theft from vehicle", pdf)
        Assert.Contains("1250", pdf)
    End Sub

End Class
