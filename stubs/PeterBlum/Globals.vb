' Stand-in for PeterBlum.PetersDatePackage.Globals: the code only sets Globals.Page.Licensing,
' which is kept here and checked against nothing.
Public NotInheritable Class Globals

    Private Shared ReadOnly _page As New PageGlobals()

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Page() As PageGlobals
        Get
            Return _page
        End Get
    End Property

End Class

' Stand-in: the page-wide settings behind Globals.Page.
Public Class PageGlobals

    Private _licensing As String = ""

    Public Property Licensing() As String
        Get
            Return _licensing
        End Get
        Set(ByVal value As String)
            _licensing = value
        End Set
    End Property

End Class
