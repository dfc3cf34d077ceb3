''' <summary>
''' Opens a media file that DigitalMedia stored: the group's document store gives back the file
''' it keeps encrypted as &lt;filename&gt;.jpg, and its bytes (the store's file length of them) are sent with
''' the content type it was stored with.
''' </summary>
Public Class DigitalImageFiler
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim manager As DocumentManager = ZenmerelGlobals.getDocumentManagerObject(-1)
        Dim fileLength As Integer
        Dim data() As Byte = Nothing

        If manager IsNot Nothing Then
            data = manager.GetEncryptedFiles(Request.Params("filename") & ".jpg", fileLength)
        End If

        Response.Clear()
        If data Is Nothing Then
            Response.StatusCode = 404
        Else
            Response.ContentType = Request.Params("contentType")
            Response.AddHeader("Content-Disposition", "inline; filename=" & Request.Params("filename") & "." & Request.Params("fileExtension"))
            Response.OutputStream.Write(data, 0, fileLength)
        End If
        Response.End()
    End Sub

End Class
