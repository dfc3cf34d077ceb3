<%@ Page Language="vb" AutoEventWireup="false" %>
<%-- The Crystal report viewer in its plainest form: it shows the report a print page left in
     Session("MyReport") (ZENMERELGlobals.OpenStandardWindow opens it), as the PDF the report exports. --%>
<script runat="server">
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument = CType(Session("MyReport"), CrystalDecisions.CrystalReports.Engine.ReportDocument)
        If report Is Nothing Then
            Response.Write("No report to show.")
            Return
        End If
        Dim options As New CrystalDecisions.Shared.ExportOptions
        options.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
        report.ExportToHttpResponse(options, Response, False, "")
    End Sub
</script>
