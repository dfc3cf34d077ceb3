' Stand-in for ComponentArt.Web.UI.CallBack: a panel whose client object (named by its ClientID)
' has Callback(parameter); here that posts the page back to the panel, which raises Callback with
' the parameter and renders its content again.
Public Class CallBack
    Inherits Panel
    Implements IPostBackEventHandler

    Public Event Callback As CallBackEventHandler

    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        RaiseEvent Callback(Me, New CallBackEventArgs(eventArgument))
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Page IsNot Nothing Then Page.ClientScript.GetPostBackEventReference(Me, "")
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        MyBase.Render(writer)
        writer.Write("<script type=""text/javascript"">window['" & ClientID & "']={Callback:function(p){__doPostBack('" & UniqueID & "',p);}};</script>")
    End Sub
End Class

' Stand-in for ComponentArt.Web.UI.CallBackEventArgs: the parameter a client sent with its callback.
Public Class CallBackEventArgs
    Inherits EventArgs

    Private ReadOnly _parameter As String

    Public Sub New(ByVal parameter As String)
        _parameter = parameter
    End Sub

    Public ReadOnly Property Parameter() As String
        Get
            Return _parameter
        End Get
    End Property
End Class

Public Delegate Sub CallBackEventHandler(ByVal sender As Object, ByVal e As CallBackEventArgs)
