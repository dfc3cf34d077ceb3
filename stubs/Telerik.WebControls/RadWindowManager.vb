' Stand-in for Telerik.WebControls.RadWindowManager: holds the page's RadWindows (declared in
' markup under <Windows> or added by code) and renders a radopen(url, name) script that opens a
' browser window (on the window's NavigateUrl where url is empty).
<ParseChildren(True), PersistChildren(False)>
Public Class RadWindowManager
    Inherits Control

    Private ReadOnly _windows As New List(Of RadWindow)

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Windows() As List(Of RadWindow)
        Get
            Return _windows
        End Get
    End Property

    Public Property Skin() As String
        Get
            Return CStr(ViewState("Skin"))
        End Get
        Set(ByVal value As String)
            ViewState("Skin") = value
        End Set
    End Property

    Public Property SkinsPath() As String
        Get
            Return CStr(ViewState("SkinsPath"))
        End Get
        Set(ByVal value As String)
            ViewState("SkinsPath") = value
        End Set
    End Property

    Private Sub AddWindowControls()
        For Each window As RadWindow In _windows
            If Not Controls.Contains(window) Then Controls.Add(window)
        Next
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        AddWindowControls()
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        AddWindowControls()
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        ' radopen(url, name): a declared window's NavigateUrl stands in for a missing url.
        writer.Write("<script type=""text/javascript"">window.radWindowUrls=window.radWindowUrls||{};")
        For Each window As RadWindow In _windows
            If Not String.IsNullOrEmpty(window.NavigateUrl) Then
                writer.Write("radWindowUrls['" & window.ID & "']='" & HttpUtility.JavaScriptStringEncode(ResolveClientUrl(window.NavigateUrl)) & "';")
            End If
        Next
        writer.Write("if(typeof radopen=='undefined'){window.radopen=function(url,name){return window.open(url||radWindowUrls[name]||'about:blank',name||'_blank','width=640,height=480,resizable=yes,scrollbars=yes');};}</script>")
        MyBase.Render(writer)
    End Sub
End Class
