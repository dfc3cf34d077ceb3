Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' The site's HTTP handler for the request types of CustomHttpHandlerRequestType, named by the query
''' value RequestType (its number or name); web.config maps CustomHttpHandler.ashx to it.
''' VisitorRegistrationImageSave: the body of the POST is the JPEG snapshot that 006_TorlaDex's capture
''' page sends; it is stored through the default document store (group -1, as
''' Admin/DigitalImageFiler.aspx reads it) as &lt;new name&gt;.jpg, and the answer is
''' &lt;Result&gt;new name&lt;/Result&gt;, which the capture page hands to FileUploadComplete.
''' ConnectionCheck: the pages that name it (Modules, Report, ReportOffline) learn the site answers.
''' </summary>
Public Class CustomHttpHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim requestType As CustomHttpHandlerRequestType
        [Enum].TryParse(context.Request.QueryString("RequestType"), True, requestType)
        context.Response.ContentType = "text/xml"
        Select Case requestType
            Case CustomHttpHandlerRequestType.VisitorRegistrationImageSave
                Dim newFileName As String = Guid.NewGuid().ToString()
                ZENMERELGlobals.getDocumentManagerObject(-1).SetEncryptedFiles(context.Request.InputStream, newFileName & ".jpg")
                context.Response.Write("<Result>" & newFileName & "</Result>")
            Case CustomHttpHandlerRequestType.ConnectionCheck
                context.Response.Write("<Result>OK</Result>")
            Case Else
                context.Response.StatusCode = 400
        End Select
    End Sub

End Class
