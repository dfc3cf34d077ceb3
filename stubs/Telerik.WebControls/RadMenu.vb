' Stand-in for Telerik.WebControls.RadMenu: its Items rendered as nested lists of links; clicking
' an item without a NavigateUrl calls the client function OnClientItemClicked names.
<ParseChildren(True), PersistChildren(False)>
Public Class RadMenu
    Inherits WebControl

    Private ReadOnly _items As New RadMenuItemCollection()

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Items() As RadMenuItemCollection
        Get
            Return _items
        End Get
    End Property

    Public Property OnClientItemClicked() As String
        Get
            Return CStr(ViewState("OnClientItemClicked"))
        End Get
        Set(ByVal value As String)
            ViewState("OnClientItemClicked") = value
        End Set
    End Property

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        RenderItems(writer, _items)
    End Sub

    Private Sub RenderItems(ByVal writer As HtmlTextWriter, ByVal items As RadMenuItemCollection)
        writer.Write("<ul>")
        For i As Integer = 0 To items.Count - 1
            Dim item As RadMenuItem = items(i)
            writer.Write("<li><a href=""")
            If String.IsNullOrEmpty(item.NavigateUrl) Then
                Dim script As String = ""
                If Not String.IsNullOrEmpty(OnClientItemClicked) Then script = "if(typeof " & OnClientItemClicked & "=='function')" & OnClientItemClicked & "(this);"
                writer.Write("#"" onclick=""" & HttpUtility.HtmlAttributeEncode(script & "return false;") & """>")
            Else
                writer.Write(HttpUtility.HtmlAttributeEncode(ResolveClientUrl(item.NavigateUrl)) & """>")
            End If
            writer.WriteEncodedText(item.Text)
            writer.Write("</a>")
            If item.Items.Count > 0 Then RenderItems(writer, item.Items)
            writer.Write("</li>")
        Next
        writer.Write("</ul>")
    End Sub

    Protected Overrides Function SaveViewState() As Object
        Return New Pair(MyBase.SaveViewState(), RadMenuItem.SaveItems(_items))
    End Function

    Protected Overrides Sub LoadViewState(ByVal savedState As Object)
        Dim state As Pair = TryCast(savedState, Pair)
        If state Is Nothing Then
            MyBase.LoadViewState(savedState)
            Return
        End If
        MyBase.LoadViewState(state.First)
        RadMenuItem.LoadItems(_items, CType(state.Second, ArrayList))
    End Sub
End Class

' One item of a RadMenu, with its sub-items.
<ParseChildren(True, "Items")>
Public Class RadMenuItem
    Private ReadOnly _items As New RadMenuItemCollection()

    Public Sub New()
    End Sub

    Public Sub New(ByVal text As String)
        Me.Text = text
    End Sub

    Public Property Text As String = ""
    Public Property Value As String = ""
    Public Property NavigateUrl As String = ""

    <PersistenceMode(PersistenceMode.InnerDefaultProperty)>
    Public ReadOnly Property Items() As RadMenuItemCollection
        Get
            Return _items
        End Get
    End Property

    Friend Shared Function SaveItems(ByVal items As RadMenuItemCollection) As ArrayList
        Dim list As New ArrayList()
        For Each item As RadMenuItem In items
            list.Add(New Object() {item.Text, item.Value, item.NavigateUrl, SaveItems(item.Items)})
        Next
        Return list
    End Function

    Friend Shared Sub LoadItems(ByVal items As RadMenuItemCollection, ByVal list As ArrayList)
        items.Clear()
        For Each saved As Object() In list
            Dim item As New RadMenuItem(CStr(saved(0)))
            item.Value = CStr(saved(1))
            item.NavigateUrl = CStr(saved(2))
            LoadItems(item.Items, CType(saved(3), ArrayList))
            items.Add(item)
        Next
    End Sub
End Class

Public Class RadMenuItemCollection
    Inherits System.Collections.ObjectModel.Collection(Of RadMenuItem)
End Class
