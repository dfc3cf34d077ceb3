' Stand-in for Telerik.WebControls.RadWindow: a dialog showing NavigateUrl in a frame. It is
' rendered as a positioned <div> with an <iframe> when VisibleOnPageLoad is set; otherwise page
' scripts open it through radopen(url, name), which the RadWindowManager renders.
Public Class RadWindow
    Inherits WebControl

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    Public Property NavigateUrl() As String
        Get
            Return CStr(ViewState("NavigateUrl"))
        End Get
        Set(ByVal value As String)
            ViewState("NavigateUrl") = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return CStr(ViewState("Title"))
        End Get
        Set(ByVal value As String)
            ViewState("Title") = value
        End Set
    End Property

    Public Property VisibleOnPageLoad() As Boolean
        Get
            Return ViewState("VisibleOnPageLoad") IsNot Nothing AndAlso CBool(ViewState("VisibleOnPageLoad"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("VisibleOnPageLoad") = value
        End Set
    End Property

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        writer.AddStyleAttribute("position", "absolute")
        writer.AddStyleAttribute("left", "50px")
        writer.AddStyleAttribute("top", "50px")
        writer.AddStyleAttribute("z-index", "1000")
        writer.AddStyleAttribute("background-color", "white")
        writer.AddStyleAttribute("border", "1px solid gray")
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        ' Unlike Telerik's RadWindow, which client script can show later, this stub writes nothing
        ' at all unless VisibleOnPageLoad is set; radopen then opens a browser window instead.
        If Not VisibleOnPageLoad Then Return
        MyBase.Render(writer)
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        writer.Write("<div><a href=""#"" onclick=""this.parentNode.parentNode.style.display='none';return false;"">[x]</a> ")
        writer.WriteEncodedText(If(Title, ""))
        writer.Write("</div>")
        Dim w As String = If(Width.IsEmpty, "600px", Width.ToString())
        Dim h As String = If(Height.IsEmpty, "400px", Height.ToString())
        writer.Write("<iframe name=""" & ID & """ style=""width:" & w & ";height:" & h & ";border:0"" src=""")
        writer.WriteEncodedText(ResolveClientUrl(If(NavigateUrl, "about:blank")))
        writer.Write("""></iframe>")
    End Sub
End Class
