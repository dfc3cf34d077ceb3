' Shows the location report. It fills the report dataset through a table adapter given the
' application's SQL connection, passes the decrypted company name as the CompanyName parameter,
' renders the report and then closes that connection.
Imports Dispatch.Database_Utilities
Imports Dispatch.clsDecrypt


Public Class frmLocationReportWindow

    Private Sub frmLocationReportWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dispatch_V2_LocationReportTableAdapter.Connection = GetSQLConnection()
        Me.Dispatch_V2_LocationReportTableAdapter.Fill(Me.dsLocationInfo.Dispatch_V2_LocationReport)

        Dim Decrypt As New clsDecrypt

        Dim Location As Microsoft.Reporting.WinForms.ReportParameter() = New Microsoft.Reporting.WinForms.ReportParameter() _
            {New Microsoft.Reporting.WinForms.ReportParameter("CompanyName", Decrypt.GetCompanyName, False)}

        ReportViewer1.LocalReport.SetParameters(Location)

        ReportViewer1.RefreshReport()
        Dispatch_V2_LocationReportTableAdapter.Connection.Close()

    End Sub
End Class
