''' <summary>
''' Sends every visitor straight on to Main.aspx when the page loads.
''' </summary>
Public Class logon1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Redirect("Main.aspx")
    End Sub

End Class
