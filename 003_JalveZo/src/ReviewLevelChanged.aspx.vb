''' <summary>
''' Page whose button redirects to CloseMe.aspx one folder up, passing refreshp=y; loading the page
''' itself does nothing.
''' </summary>
Public Class ReviewLevelChanged
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Response.Redirect("../CloseMe.aspx?refreshp=y")
    End Sub
End Class
