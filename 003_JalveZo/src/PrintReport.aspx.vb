Imports System.Data.SqlClient

''' <summary>
''' Prints the report whose PrintableReportCrit a page kept in the session under its Id
''' (PrintReport.aspx?reportid=&lt;Id&gt;, opened by ActiveTrespassPrintPrep): its name and its rows, as a PDF
''' when its ExportFormat is PDF.
''' </summary>
Partial Public Class PrintReport
    Inherits BasePage

    ''' <summary>
    ''' Shows one printable report that another page stored in session. Page_Load finds the
    ''' PrintableReportCrit under the reportid query value and reads its rows with the stored
    ''' procedure its type calls for. It then binds those rows to grdReport, or hands them to
    ''' WritePdf, which replaces the page output with a PDF.
    ''' </summary>
    Protected WithEvents lblReportName As System.Web.UI.WebControls.Label
    Protected WithEvents lblMessage As System.Web.UI.WebControls.Label
    Protected WithEvents grdReport As System.Web.UI.WebControls.DataGrid

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' TryCast gives Nothing both when the session entry is gone and when it holds another
        ' type, so either case ends at the message below.
        Dim crit As PrintableReportCrit = TryCast(Session(CStr(Request.Params("reportid"))), PrintableReportCrit)
        If crit Is Nothing Then
            lblMessage.Text = "The report is no longer available."
            Exit Sub
        End If
        lblReportName.Text = crit.Name
        Select Case crit.ReportType
            Case PrintableReportType.GroupActiveTrespasser
                Dim table As New DataTable
                ' The connection string, user and group all come from the criteria's Settings, not
                ' from the request. Fill opens and closes the connection itself, and Using
                ' disposes it.
                Using conn As New SqlConnection(CStr(crit.Settings("SQLConnectionString")))
                    Dim cmd As New SqlCommand("dbo.[GroupActiveTrespasserList]", conn)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = crit.Settings("UserId")
                    cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4)).Value = crit.Settings("GroupId")
                    Dim adapter As New SqlDataAdapter(cmd)
                    adapter.Fill(table)
                End Using
                ' WritePdf ends the response, so the grid binding below runs only for other
                ' formats.
                If crit.ExportFormat = PrintableReportExportFormat.PDF Then
                    WritePdf(crit.Name, table)
                    Exit Sub
                End If
                grdReport.DataSource = table
                grdReport.DataBind()
                If grdReport.Items.Count = 0 Then
                    lblMessage.Text = "There are no active trespassers."
                End If
            Case Else
                lblMessage.Text = "This report cannot be printed here."
        End Select
    End Sub

    ''' <summary>The PDF choice: the rows as a ListReport exported to PDF.</summary>
    Private Sub WritePdf(ByVal title As String, ByVal table As DataTable)
        ' Lists at most the first five columns, in the table's column order; a table with three
        ' columns gives three.
        Dim rpt As New ListReport(title, table, table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).Take(5).ToArray())
        rpt.Run()
        ' Clear drops page output already buffered so the PDF bytes start the response, and End
        ' stops the page so no HTML follows them.
        Response.Clear()
        Response.ContentType = "application/pdf"
        Dim pdf As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
        pdf.Export(rpt.Document, Response.OutputStream)
        Response.End()
    End Sub

End Class
