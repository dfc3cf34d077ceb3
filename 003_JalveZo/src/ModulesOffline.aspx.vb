''' <summary>
''' Code-behind for an ASP.NET page whose load handler does nothing and which holds one
''' connection-check request type value.
''' </summary>
Public Class ModulesOffline
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Protected, so the page's markup, which derives from this class, can read it.
    ''' </summary>
    Protected connectionCheck As CustomHttpHandlerRequestType = CustomHttpHandlerRequestType.ConnectionCheck
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
