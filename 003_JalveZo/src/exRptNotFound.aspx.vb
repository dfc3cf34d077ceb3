' Shows a header whose images come from the session's skin name when the page loads, and passes
' the page to CloseStandardWindow when Button1 is clicked.
Imports System.Web
Imports ZENMERELExtensibility
Imports JalteNor
Imports System.Web.UI

Public Class UnauthorizedOLRModuleAccess
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        ImageTitle.Src = Request.ApplicationPath & "/Skins/" & HttpContext.Current.Session("skinname") & "/reportscreen/exPointHeader_01.jpg"
        ImageTitleBar.Attributes("background") = Request.ApplicationPath & "/Skins/" & HttpContext.Current.Session("skinname") & "/reportscreen/header_bg_slice_OLD.jpg"
    End Sub

    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CloseStandardWindow(Me)
    End Sub

End Class
