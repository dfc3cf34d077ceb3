' Sends a DailyEventLog2 report held in session under ShiftDailyEventLog to the browser as an MHT
' attachment, then clears that session entry and ShiftMemStream. Only a fromPage value of
' SHIFTINFORMATION.ASPX, in any letter case, triggers the export.
Imports Microsoft.VisualBasic
Imports System.IO
Imports DataDynamics.ActiveReports.Export

Partial Public Class BlankReport
    Inherits BasePage

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreInit

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim st As New IO.MemoryStream
        Try
            Dim thisQueryString As String = If(Request.QueryString("fromPage"), String.Empty).ToUpper
            If thisQueryString = "SHIFTINFORMATION.ASPX" Then

                Dim rpt As New DailyEventLog2
                Dim MhtmlExport As New DataDynamics.ActiveReports.Export.Html.HtmlExport
                Response.AddHeader("content-disposition", "attachment;filename=" & "MyReport.mht")
                Response.ContentType = "message/rfc822"
                ' If the session entry is missing, rpt.Document throws and the Catch returns a
                ' 500.
                rpt = CType(Session("ShiftDailyEventLog"), DailyEventLog2)
                MhtmlExport.Export(rpt.Document, st)
                st.Position = 0
                Session("ShiftDailyEventLog") = Nothing
                Session("ShiftMemStream") = Nothing
                Response.BinaryWrite(st.ToArray)

            End If

        Catch ex As Exception
            LogError.Error("BlankReport export failed", ex)
            ' Clearing headers also drops the attachment header, so a failed export returns a bare
            ' 500 instead of a partial file.
            Response.ClearHeaders()
            Response.ClearContent()
            Response.StatusCode = 500
        Finally
            st.Dispose()
        End Try

        Response.End()
    End Sub

End Class
