' Stand-in for Telerik.WebControls.AjaxLoadingPanel: the content shown while an AJAX request runs.
' Requests are plain postbacks here, so the content is rendered hidden.
Public Class AjaxLoadingPanel
    Inherits Panel

    Public Property Transparency() As Integer
        Get
            If ViewState("Transparency") Is Nothing Then Return 0
            Return CInt(ViewState("Transparency"))
        End Get
        Set(ByVal value As Integer)
            ViewState("Transparency") = value
        End Set
    End Property

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
    End Sub
End Class
