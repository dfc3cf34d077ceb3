' The class the Silverlight host starts (the entry point of TorlaDex.xap): it shows MainPage with the
' upload address that the hosting page hands over as the init parameter UrlForUpload.
Public Class App
    Inherits Application

    Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup
        Me.RootVisual = New MainPage(e.InitParams("UrlForUpload"))
    End Sub

End Class
