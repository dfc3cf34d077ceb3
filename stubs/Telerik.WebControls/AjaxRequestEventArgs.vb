' Stand-in for Telerik.WebControls.AjaxRequestEventArgs: the argument a client sent with its
' AJAX request to a RadAjaxPanel (here a plain postback to the panel).
Public Class AjaxRequestEventArgs
    Inherits EventArgs

    Private ReadOnly _argument As String

    Public Sub New(ByVal argument As String)
        _argument = argument
    End Sub

    Public ReadOnly Property Argument() As String
        Get
            Return _argument
        End Get
    End Property
End Class

Public Delegate Sub AjaxRequestEventHandler(ByVal sender As Object, ByVal e As AjaxRequestEventArgs)
