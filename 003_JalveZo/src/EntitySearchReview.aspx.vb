''' <summary>
''' Code-behind for a page whose load handler does nothing.
''' </summary>
Public Class EntitySearchReview
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
