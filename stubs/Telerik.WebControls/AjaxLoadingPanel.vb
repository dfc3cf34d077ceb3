' Stand-in for Telerik.WebControls.AjaxLoadingPanel: the content shown while an AJAX request runs.
' Requests are plain postbacks here, so the content is rendered hidden.
Public Class AjaxLoadingPanel
    Inherits Panel

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
    End Sub
End Class
