' Stand-in for DataDynamics.ActiveReports.Web.WebViewer (ActiveReports' web viewer): a web control that
' shows its report's document, as HTML (RawHtml, HtmlViewer, FlashViewer) or as an embedded text PDF
' (AcrobatReader). It runs the report first if the code has not.
Imports System.Web.UI

Namespace DataDynamics.ActiveReports.Web

    Public Enum ViewerType
        HtmlViewer = 0
        RawHtml = 1
        AcrobatReader = 2
        ActiveXViewer = 3
        FlashViewer = 4
    End Enum

    Public Class WebViewer
        Inherits System.Web.UI.WebControls.WebControl

        Public Property ViewerType() As ViewerType = ViewerType.HtmlViewer

        <System.ComponentModel.Browsable(False)> _
        Public Property Report() As ActiveReport

        Public Sub ClearCachedReport()
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            If Report Is Nothing Then Return
            If Not Report.Document.HasContent Then Report.Run()
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
            writer.RenderBeginTag(HtmlTextWriterTag.Div)
            ' ActiveXViewer also takes the HTML branch, unlike ActiveReports, which shows its
            ' ActiveX viewer control.
            If ViewerType = ViewerType.AcrobatReader Then
                Dim ms As New MemoryStream
                Report.Document.Content.WritePdf(ms)
                writer.AddAttribute("data", "data:application/pdf;base64," & Convert.ToBase64String(ms.ToArray()))
                writer.AddAttribute(HtmlTextWriterAttribute.Type, "application/pdf")
                writer.AddAttribute(HtmlTextWriterAttribute.Width, "100%")
                writer.AddAttribute(HtmlTextWriterAttribute.Height, "800")
                writer.RenderBeginTag(HtmlTextWriterTag.Object)
                writer.Write(System.Web.HttpUtility.HtmlEncode(Report.Document.Text).Replace(vbCrLf, "<br/>"))
                writer.RenderEndTag()
            Else
                Dim html As String = Report.Document.Content.ToHtml()
                Dim b As Integer = html.IndexOf("<body>")
                Dim en As Integer = html.LastIndexOf("</body>")
                writer.Write(html.Substring(b + 6, en - b - 6))
            End If
            writer.RenderEndTag()
        End Sub
    End Class

End Namespace
