''' <summary>
''' Master page of the pop-up editors and search windows: a title and the page's content.
''' </summary>
Partial Public Class MasterPageBlank
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' The getter reads the on-page label; the setter writes it and the browser title.
    ''' </summary>
    Public Property WindowTitle() As String
        Get
            Return Title.Text
        End Get
        Set(ByVal Value As String)
            PageTitle.Text = Value
            Title.Text = Value
        End Set
    End Property

End Class
