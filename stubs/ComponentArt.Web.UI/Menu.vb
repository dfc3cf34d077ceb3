' Stand-in for ComponentArt.Web.UI.Menu: its Items rendered as nested lists of links (NavigateUrl,
' Target, AccessKey, ClientSideCommand); the items are kept in view state.
<ParseChildren(True), PersistChildren(False)>
Public Class Menu
    Inherits WebControl

    Private ReadOnly _items As New MenuItemCollection()

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Items() As MenuItemCollection
        Get
            Return _items
        End Get
    End Property

    Protected Overrides Function SaveViewState() As Object
        Return New Pair(MyBase.SaveViewState(), NavigationNode.SaveNodes(_items))
    End Function

    Protected Overrides Sub LoadViewState(ByVal savedState As Object)
        Dim state As Pair = TryCast(savedState, Pair)
        If state Is Nothing Then
            MyBase.LoadViewState(savedState)
            Return
        End If
        MyBase.LoadViewState(state.First)
        NavigationNode.LoadNodes(Of MenuItem)(_items, CType(state.Second, ArrayList))
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        RenderItems(writer, _items)
    End Sub

    ''' <summary>
    ''' The ComponentArt Menu renders a scripted menu styled by its looks; this stub writes plain
    ''' nested lists. It ignores each item's LookId, ClientTemplateId, KeyboardShortcut, Width and
    ''' Height.
    ''' </summary>
    Private Sub RenderItems(ByVal writer As HtmlTextWriter, ByVal items As MenuItemCollection)
        writer.Write("<ul>")
        For Each item As MenuItem In items
            If Not item.Visible Then Continue For
            writer.Write("<li>")
            writer.WriteBeginTag("a")
            Dim script As String = item.ClientSideCommand
            If item.Enabled AndAlso item.NavigateUrl <> "" Then
                writer.WriteAttribute("href", ResolveClientUrl(item.NavigateUrl))
                If item.Target <> "" Then writer.WriteAttribute("target", item.Target)
            Else
                writer.WriteAttribute("href", "#")
                script = If(script = "", "", script & ";") & "return false;"
            End If
            If script <> "" Then writer.WriteAttribute("onclick", script, True)
            If item.AccessKey <> "" Then writer.WriteAttribute("accesskey", item.AccessKey)
            If item.CssClass <> "" Then writer.WriteAttribute("class", item.CssClass)
            writer.Write(HtmlTextWriter.TagRightChar)
            writer.WriteEncodedText(item.Text)
            writer.WriteEndTag("a")
            If item.Items.Count > 0 Then RenderItems(writer, item.Items)
            writer.Write("</li>")
        Next
        writer.Write("</ul>")
    End Sub
End Class

' Stand-in for ComponentArt.Web.UI.MenuItem: one item of a Menu, with its sub-Items.
<ParseChildren(True, "Items")>
Public Class MenuItem
    Inherits NavigationNode

    Private ReadOnly _items As New MenuItemCollection()

    <PersistenceMode(PersistenceMode.InnerDefaultProperty)>
    Public ReadOnly Property Items() As MenuItemCollection
        Get
            Return _items
        End Get
    End Property

    Protected Overrides ReadOnly Property ChildNodes() As IList
        Get
            Return _items
        End Get
    End Property

    Protected Overrides Function CreateChild() As NavigationNode
        Return New MenuItem()
    End Function
End Class

Public Class MenuItemCollection
    Inherits System.Collections.ObjectModel.Collection(Of MenuItem)
End Class
