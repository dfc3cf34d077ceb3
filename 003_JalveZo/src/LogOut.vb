' Ends the user's sign-in on pre-render. It abandons the session, stores a logout audit message,
' clears the forms-authentication ticket and redirects to the logon page with a forced-login flag.
Imports System.Web.UI

Imports System.Web
Imports System.Web.Security

Public Class LogOut
    Inherits BasePage

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' The empty override keeps the base page's pre-init logic from running for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreInit
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Session.Abandon()
        Session("LogoutAuditMessage") = "Web: Logout Succeeded"
        System.Web.Security.FormsAuthentication.SignOut()
        Response.Redirect("logon.aspx?ForcedLogin=True")
    End Sub

End Class
