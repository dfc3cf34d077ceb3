' Streams a PDF held in the user's session back to the browser for request paths ending in ".pdf",
' and writes nothing for other paths.
Imports System.Web.SessionState
Imports System.Web
Imports System.IO

Public Class ReportExportHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest

        ' This default string comparison is case-sensitive, so ".PDF" paths are not served.
        If context.Request.Path.EndsWith(".pdf") Then
            '//Send file from session.
            If context.Session("PDFStream") Is Nothing Then
                ' With no stored PDF, the user is sent back to the main page.
                context.Response.Redirect("../main.aspx")
            Else
                ' The session value must be a MemoryStream, or this cast throws.
                Dim ms As MemoryStream = DirectCast(context.Session("PDFStream"), MemoryStream)
                context.Response.ContentType = "application/pdf"
                context.Response.AddHeader("Content-Length", ms.Length.ToString())
                context.Response.AddHeader("Content-Disposition", "inline; filename=reportname.pdf")
                ms.Position = 0
                context.Response.BinaryWrite(ms.ToArray())
                ' Ends the response so nothing else is written after the PDF bytes.
                context.Response.End()
            End If
        End If

    End Sub
   
End Class
