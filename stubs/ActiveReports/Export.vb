' Stand-in for DataDynamics.ActiveReports.Export.Pdf and .Export.Html (ActiveReports exports): they write
' the lines of a report's Document as a minimal text PDF or as plain HTML. No layout is done.

Namespace DataDynamics.ActiveReports.Export.Pdf

    Public Enum ImageQuality
        Lowest = 0
        Medium = 1
        High = 2
    End Enum

    Public Class PdfExport
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' Export never reads this, unlike ActiveReports, where it sets the quality of the images
        ''' written to the PDF.
        ''' </summary>
        Public Property ImageQuality() As ImageQuality = ImageQuality.Medium

        Public Sub Export(ByVal document As DataDynamics.ActiveReports.Document.Document, ByVal stream As Stream)
            document.Content.WritePdf(stream)
        End Sub

        Public Sub Export(ByVal document As DataDynamics.ActiveReports.Document.Document, ByVal filePath As String)
            Using fs As New FileStream(filePath, FileMode.Create, FileAccess.Write)
                Export(document, fs)
            End Using
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Export.Html

    Public Class HtmlExport
        Inherits System.ComponentModel.Component

        Public Sub Export(ByVal document As DataDynamics.ActiveReports.Document.Document, ByVal stream As Stream)
            document.Content.WriteHtml(stream)
        End Sub

        Public Sub Export(ByVal document As DataDynamics.ActiveReports.Document.Document, ByVal filePath As String)
            Using fs As New FileStream(filePath, FileMode.Create, FileAccess.Write)
                Export(document, fs)
            End Using
        End Sub
    End Class

End Namespace
