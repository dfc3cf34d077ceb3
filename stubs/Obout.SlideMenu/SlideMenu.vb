' Stand-in for OboutInc.SlideMenu.SlideMenu: a menu of parents, each followed by the children
' added after it, rendered as plain HTML (divs and links) in the given CSS classes. Clicking a
' parent shows or hides its children; the item whose id is SelectedId is drawn selected and its
' parent starts open. An item's click script runs first (a script that returns false stops it),
' then its second script, then its URL is followed.
Public Class SlideMenu
    Inherits WebControl

    Private Class Item
        Public Id As String
        Public InnerHtml As String
        Public Url As String
        Public OnClick As String
        Public OnClick2 As String
        Public Children As New List(Of Item)
    End Class

    Private Const ToggleScript As String =
        "function SlideMenu_Toggle(id) { var box = document.getElementById(id); if (box) box.style.display = (box.style.display == 'none') ? 'block' : 'none'; }"

    Private ReadOnly _parents As New List(Of Item)

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    Public Property SelectedId() As String = ""
    Public Property CSSPath() As String = ""
    Public Property ScriptPath() As String = ""
    ''' <summary>
    ''' Speed is only kept: SlideMenu_Toggle shows or hides a parent's children at once, with no
    ''' animation, while the Obout SlideMenu slides them open and shut.
    ''' </summary>
    Public Property Speed() As Integer
    Public Property AutoQueryString() As Boolean
    Public Property CSSChild() As String = ""
    Public Property CSSChildOver() As String = ""
    Public Property CSSChildSelected() As String = ""
    Public Property CSSChildrenBox() As String = ""
    Public Property CSSParent() As String = ""
    Public Property CSSParentOver() As String = ""
    Public Property CSSParentSelected() As String = ""

    Public Sub AddParent(ByVal id As String, ByVal innerHtml As String, Optional ByVal url As String = "", Optional ByVal onClick As String = "", Optional ByVal onClick2 As String = "")
        _parents.Add(New Item With {.Id = id, .InnerHtml = innerHtml, .Url = url, .OnClick = onClick, .OnClick2 = onClick2})
    End Sub

    ' A child belongs to the parent added last.
    Public Sub AddChild(ByVal id As String, ByVal innerHtml As String, Optional ByVal url As String = "", Optional ByVal onClick As String = "", Optional ByVal onClick2 As String = "")
        If _parents.Count = 0 Then
            Throw New InvalidOperationException("AddChild needs a parent added before it.")
        End If
        _parents(_parents.Count - 1).Children.Add(New Item With {.Id = id, .InnerHtml = innerHtml, .Url = url, .OnClick = onClick, .OnClick2 = onClick2})
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        Page.ClientScript.RegisterClientScriptBlock(GetType(SlideMenu), "toggle", ToggleScript, True)
    End Sub

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        If Not Height.IsEmpty Then
            writer.AddStyleAttribute(HtmlTextWriterStyle.OverflowY, "auto")
        End If
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        If CSSPath <> "" Then
            writer.AddAttribute(HtmlTextWriterAttribute.Rel, "stylesheet")
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "text/css")
            writer.AddAttribute(HtmlTextWriterAttribute.Href, CSSPath)
            writer.RenderBeginTag(HtmlTextWriterTag.Link)
            writer.RenderEndTag()
        End If
        For Each parent As Item In _parents
            Dim boxId As String = ClientID & "_" & parent.Id & "_children"
            Dim open As Boolean = (parent.Id = SelectedId)
            For Each child As Item In parent.Children
                If child.Id = SelectedId Then open = True
            Next
            Dim toggle As String = If(parent.Children.Count > 0, "SlideMenu_Toggle('" & boxId & "');", "")
            RenderItem(writer, parent, If(parent.Id = SelectedId, CSSParentSelected, CSSParent), CSSParentOver, toggle)
            If parent.Children.Count > 0 Then
                writer.AddAttribute(HtmlTextWriterAttribute.Id, boxId)
                writer.AddAttribute(HtmlTextWriterAttribute.Class, CSSChildrenBox)
                If Not open Then writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
                writer.RenderBeginTag(HtmlTextWriterTag.Div)
                For Each child As Item In parent.Children
                    RenderItem(writer, child, If(child.Id = SelectedId, CSSChildSelected, CSSChild), CSSChildOver, "")
                Next
                writer.RenderEndTag()
            End If
        Next
    End Sub

    Private Sub RenderItem(ByVal writer As HtmlTextWriter, ByVal item As Item, ByVal cssClass As String, ByVal cssOver As String, ByVal toggle As String)
        writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_" & item.Id)
        writer.AddAttribute(HtmlTextWriterAttribute.Class, cssClass)
        If cssOver <> "" AndAlso cssClass <> cssOver Then
            writer.AddAttribute("onmouseover", "this.className='" & cssOver & "';")
            writer.AddAttribute("onmouseout", "this.className='" & cssClass & "';")
        End If
        writer.RenderBeginTag(HtmlTextWriterTag.Div)
        ' Each script runs in its own function so that a "return" in it ends only that script.
        Dim click As String = toggle
        For Each script As String In New String() {item.OnClick, item.OnClick2}
            If Not String.IsNullOrEmpty(script) Then
                click &= "if ((function(event) { " & script & " }).call(this, event) === false) return false; "
            End If
        Next
        writer.AddAttribute(HtmlTextWriterAttribute.Href, If(String.IsNullOrEmpty(item.Url), "#", item.Url))
        writer.AddAttribute(HtmlTextWriterAttribute.Onclick, click & If(String.IsNullOrEmpty(item.Url), "return false;", "return true;"))
        writer.RenderBeginTag(HtmlTextWriterTag.A)
        writer.Write(item.InnerHtml)
        writer.RenderEndTag()
        writer.RenderEndTag()
    End Sub

End Class
