' Stand-in for DataDynamics.ActiveReports.Document (ActiveReports): the document a report run produces.
' It holds the lines the run recorded (title, then each printed section's control texts).
Namespace DataDynamics.ActiveReports.Document

    Public Enum PageOrientation
        [Default] = 0
        Portrait = 1
        Landscape = 2
    End Enum

    Public Class Document
        Friend Content As New StandIn.ReportContent("")

        ''' <summary>True once a report run has filled the document.</summary>
        Friend Property HasContent() As Boolean

        ''' <summary>All the text of the document, one line per printed section.</summary>
        Friend ReadOnly Property Text() As String
            Get
                Return Content.ToText()
            End Get
        End Property

        Friend Sub SetContent(ByVal content As StandIn.ReportContent)
            Me.Content = content
            HasContent = True
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports

    Public Class Margins
        Public Property Top() As Single = 1
        Public Property Bottom() As Single = 1
        Public Property Left() As Single = 1
        Public Property Right() As Single = 1
    End Class

    Public Class PageSettings
        Private ReadOnly _margins As New Margins
        Public Property Orientation() As Document.PageOrientation = Document.PageOrientation.Default

        Public ReadOnly Property Margins() As Margins
            Get
                Return _margins
            End Get
        End Property
    End Class

End Namespace
