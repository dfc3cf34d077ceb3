' Stand-in for Silverlight's Application (System.Windows in Silverlight): the host creates the .xap's entry class,
' raises Startup with the object tag's initParams and shows RootVisual. WPF's System.Windows already has an
' Application and a StartupEventArgs of another shape, so these stand in the namespace Silverlight, which 006 imports.
' No browser hosts a .xap here, so nothing raises Startup.

Namespace Silverlight

    Public Class StartupEventArgs
        Inherits EventArgs

        Private _initParams As IDictionary(Of String, String)

        Public Sub New(ByVal initParams As IDictionary(Of String, String))
            _initParams = initParams
        End Sub

        Public ReadOnly Property InitParams() As IDictionary(Of String, String)
            Get
                Return _initParams
            End Get
        End Property
    End Class

    Public Class Application
        Public Property RootVisual() As System.Windows.UIElement

        Public Event Startup As EventHandler(Of StartupEventArgs)
    End Class

End Namespace
