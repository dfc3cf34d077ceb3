Imports Telerik.WebControls
Partial Public Class ShowError
    Inherits System.Web.UI.Page
    Protected Windowed As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A session skinname of "blue" gives "~/Skins/blue/Window/Skins".
        Singleton.SkinsPath = "~/Skins/" & Session("skinname") & "/Window/Skins"
        Singleton.Skin = "window"
    End Sub

    Private Sub RadAjaxPanel1_AjaxRequest(ByVal source As Object, ByVal e As AjaxRequestEventArgs) Handles RadAjaxPanel1.AjaxRequest
        ' The window closes only when the AJAX argument is "true", compared without regard to
        ' case.
        If e.Argument.ToUpper.Equals("TRUE") Then
            ZENMERELGlobals.CloseStandardWindow(Me)
        End If
    End Sub
End Class
