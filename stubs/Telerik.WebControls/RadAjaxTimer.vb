' Stand-in for Telerik.WebControls.RadAjaxTimer: posts the page back to itself every Interval
' milliseconds and raises Tick.
Public Class TickEventArgs
    Inherits EventArgs
End Class

Public Delegate Sub TickEventHandler(ByVal sender As Object, ByVal e As TickEventArgs)

Public Class RadAjaxTimer
    Inherits Control
    Implements IPostBackEventHandler

    Public Event Tick As TickEventHandler

    Public Property Interval() As Integer
        Get
            If ViewState("Interval") Is Nothing Then Return 1000
            Return CInt(ViewState("Interval"))
        End Get
        Set(ByVal value As Integer)
            ViewState("Interval") = value
        End Set
    End Property

    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        RaiseEvent Tick(Me, New TickEventArgs())
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        If Page Is Nothing Then Return
        ' Each tick reloads the whole page through a full postback, whereas Telerik's timer ticks
        ' through an AJAX request.
        writer.Write("<script type=""text/javascript"">setTimeout(function(){" & Page.ClientScript.GetPostBackEventReference(Me, "") & ";}," & Interval & ");</script>")
    End Sub
End Class
