' Stand-in for Telerik.WebControls.RadAjaxPanel: a Panel whose "AJAX request" is an ordinary
' postback with __EVENTTARGET = the panel's UniqueID. It renders a client object under its ClientID
' with AjaxRequest(argument) and AjaxRequestWithTarget(target, argument), so page scripts that call
' the panel keep working, and the scripts put in ResponseScripts run after the page has loaded.
Public Class RadAjaxPanel
    Inherits Panel
    Implements IPostBackEventHandler

    Private ReadOnly _responseScripts As New StringCollection()

    Public Event AjaxRequest As AjaxRequestEventHandler

    ' ID of the AjaxLoadingPanel shown while a request runs; kept only, as the page reloads anyway.
    Public Property LoadingPanelID() As String
        Get
            Return CStr(ViewState("LoadingPanelID"))
        End Get
        Set(ByVal value As String)
            ViewState("LoadingPanelID") = value
        End Set
    End Property

    ' Scripts run on the client once the response has loaded.
    Public ReadOnly Property ResponseScripts() As StringCollection
        Get
            Return _responseScripts
        End Get
    End Property

    Protected Overridable Sub OnAjaxRequest(ByVal e As AjaxRequestEventArgs)
        RaiseEvent AjaxRequest(Me, e)
    End Sub

    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        OnAjaxRequest(New AjaxRequestEventArgs(eventArgument))
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Page IsNot Nothing Then
            ' Makes sure __doPostBack is on the page.
            Page.ClientScript.GetPostBackEventReference(Me, "")
        End If
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        MyBase.Render(writer)
        writer.Write("<script type=""text/javascript"">")
        writer.Write("window['" & ClientID & "']={AjaxRequest:function(a){__doPostBack('" & UniqueID & "',a);},AjaxRequestWithTarget:function(t,a){__doPostBack(t,a);}};")
        If _responseScripts.Count > 0 Then
            writer.Write("(function(){var f=function(){")
            For Each script As String In _responseScripts
                writer.Write(script)
                If Not script.TrimEnd().EndsWith(";") Then writer.Write(";")
            Next
            writer.Write("};if(document.readyState=='complete'){f();}else if(window.addEventListener){window.addEventListener('load',f,false);}else{window.attachEvent('onload',f);}})();")
        End If
        writer.Write("</script>")
    End Sub
End Class
