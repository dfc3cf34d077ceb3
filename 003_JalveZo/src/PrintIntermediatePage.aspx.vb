' Loads a Crystal Reports document and hands it to a shared viewer page through session state. The
' page chooses the report from the query string. It binds that report's parameters, logs the
' report on to the database named in the application's connection string, and then redirects.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Web
Imports System.Web.UI
Imports System.Data.SqlClient

Public Class PrintIntermediatePage
    Inherits BasePage

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        ' A property id selects the landscape property-tracking report; without one, an inventory
        ' report is built for a group instead.
        If Request.Params("pkid") IsNot Nothing Then
            rpt.Load(Server.MapPath("..\..\crystalreports\PropertyTrackingReport.rpt"))
            rpt.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
            rpt.SetParameterValue("@pk_PropertyId", Request.Params("pkid"))
            rpt.SetParameterValue("@fk_Report", Request.Params("reportid"))
        Else
            Select Case Request.Params("InventoryReportOption")
                Case "1"
                    rpt.Load(Server.MapPath("..\..\crystalreports\Property_Inventory_Difference.rpt"))
                ' Any value other than "1", including a missing one, falls through to the
                ' scanned-inventory report, which alone takes count and ordering parameters.
                Case Else
                    rpt.Load(Server.MapPath("..\..\crystalreports\Property_Inventory_Scanned.rpt"))
                    rpt.SetParameterValue("@Count", DBNull.Value)
                    rpt.SetParameterValue("@OrderBy", Request.Params("OrderBy"))
            End Select
            rpt.SetParameterValue("@pk_Group", Request.Params("pk_Group"))
        End If

        ' The connection is never opened; it only supplies the server and database names for the
        ' report logon.
        Dim conn As New SqlConnection(HttpContext.Current.Application("SQLConnectionString"))
        ZENMERELGlobals.Logon(rpt, conn.DataSource, conn.Database, ZENMERELGlobals.GetConnectionUserId, ZENMERELGlobals.GetConnectionPassword)

        ' Clean up session variable report
        ZENMERELGlobals.ClearSessionReport()

        ' The viewer page picks up the report from this session key, so it must be set before the
        ' redirect.
        Session("MyReport") = rpt
        Response.Redirect("..\..\Reporting\CrystalReportViewer.aspx")

    End Sub

End Class
