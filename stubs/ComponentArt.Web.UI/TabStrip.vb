' Stand-in for ComponentArt.Web.UI.TabStrip: a row of TabStripTabs rendered as links. Clicking a
' tab runs its ClientSideCommand and writes its place in a hidden field, so SelectedTab follows it
' on postback and ItemSelected is raised; AutoPostBackOnSelect posts the page at once.
<ParseChildren(True), PersistChildren(False)>
Public Class TabStrip
    Inherits WebControl
    Implements IPostBackDataHandler

    Private ReadOnly _tabs As New TabStripTabCollection(Me)
    Private _selectedTab As TabStripTab

    Public Event ItemSelected As TabStripTabEventHandler

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Tabs() As TabStripTabCollection
        Get
            Return _tabs
        End Get
    End Property

    ' The selected tab; the first tab while none was chosen.
    Public Property SelectedTab() As TabStripTab
        Get
            If _selectedTab Is Nothing AndAlso _tabs.Count > 0 Then Return _tabs(0)
            Return _selectedTab
        End Get
        Set(ByVal value As TabStripTab)
            _selectedTab = value
        End Set
    End Property

    Public Property AutoPostBackOnSelect As Boolean

    Private Function SelectedIndex() As Integer
        Return _tabs.IndexOf(SelectedTab)
    End Function

    Protected Overrides Function SaveViewState() As Object
        Return New Object() {MyBase.SaveViewState(), NavigationNode.SaveNodes(_tabs), SelectedIndex(), AutoPostBackOnSelect}
    End Function

    Protected Overrides Sub LoadViewState(ByVal savedState As Object)
        Dim state As Object() = TryCast(savedState, Object())
        If state Is Nothing Then
            MyBase.LoadViewState(savedState)
            Return
        End If
        MyBase.LoadViewState(state(0))
        NavigationNode.LoadNodes(Of TabStripTab)(_tabs, CType(state(1), ArrayList))
        Dim index As Integer = CInt(state(2))
        _selectedTab = If(index >= 0 AndAlso index < _tabs.Count, _tabs(index), Nothing)
        AutoPostBackOnSelect = CBool(state(3))
    End Sub

    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Dim index As Integer
        If Not Integer.TryParse(postCollection(postDataKey), index) OrElse index < 0 OrElse index >= _tabs.Count Then Return False
        If index = SelectedIndex() Then Return False
        _selectedTab = _tabs(index)
        Return True
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        RaiseEvent ItemSelected(Me, New TabStripTabEventArgs(SelectedTab))
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Page IsNot Nothing Then Page.RegisterRequiresPostBack(Me)
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        Dim selected As Integer = SelectedIndex()
        writer.Write("<input type=""hidden"" name=""" & UniqueID & """ id=""" & ClientID & "_selected"" value=""" & selected & """ />")
        For i As Integer = 0 To _tabs.Count - 1
            Dim tab As TabStripTab = _tabs(i)
            If Not tab.Visible Then Continue For
            writer.WriteBeginTag("a")
            If tab.ID <> "" Then writer.WriteAttribute("id", ClientID & "_" & tab.ID)
            Dim script As String = ""
            If tab.Enabled Then
                script = "document.getElementById('" & ClientID & "_selected').value='" & i & "';"
                If tab.ClientSideCommand <> "" Then script &= tab.ClientSideCommand & ";"
                If AutoPostBackOnSelect AndAlso Page IsNot Nothing Then script &= Page.ClientScript.GetPostBackEventReference(Me, "") & ";"
            End If
            If tab.Enabled AndAlso tab.NavigateUrl <> "" Then
                writer.WriteAttribute("href", ResolveClientUrl(tab.NavigateUrl))
                If tab.Target <> "" Then writer.WriteAttribute("target", tab.Target)
            Else
                writer.WriteAttribute("href", "#")
                script &= "return false;"
            End If
            writer.WriteAttribute("onclick", script, True)
            Dim css As String = (tab.CssClass & If(i = selected, " selected", "")).Trim()
            If css <> "" Then writer.WriteAttribute("class", css)
            If i = selected Then writer.WriteAttribute("style", "font-weight:bold")
            If Not tab.Enabled Then writer.WriteAttribute("disabled", "disabled")
            writer.Write(HtmlTextWriter.TagRightChar)
            writer.WriteEncodedText(tab.Text)
            writer.WriteEndTag("a")
            writer.Write(" ")
        Next
    End Sub
End Class

' Stand-in for ComponentArt.Web.UI.TabStripTab: one tab of a TabStrip.
<ParseChildren(True, "Tabs")>
Public Class TabStripTab
    Inherits NavigationNode

    Private ReadOnly _tabs As New TabStripTabCollection()

    <PersistenceMode(PersistenceMode.InnerDefaultProperty)>
    Public ReadOnly Property Tabs() As TabStripTabCollection
        Get
            Return _tabs
        End Get
    End Property

    ' True for the tab its strip has selected (as of the last postback or SelectedTab setting).
    Public ReadOnly Property IsSelected() As Boolean
        Get
            Return Strip IsNot Nothing AndAlso Strip.SelectedTab Is Me
        End Get
    End Property

    Friend Property Strip As TabStrip

    Protected Overrides ReadOnly Property ChildNodes() As IList
        Get
            Return _tabs
        End Get
    End Property

    Protected Overrides Function CreateChild() As NavigationNode
        Return New TabStripTab()
    End Function
End Class

Public Class TabStripTabCollection
    Inherits System.Collections.ObjectModel.Collection(Of TabStripTab)

    Private ReadOnly _strip As TabStrip

    Public Sub New()
    End Sub

    Friend Sub New(ByVal strip As TabStrip)
        _strip = strip
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TabStripTab)
        If _strip IsNot Nothing Then item.Strip = _strip
        MyBase.InsertItem(index, item)
    End Sub
End Class

Public Class TabStripTabEventArgs
    Inherits EventArgs

    Private ReadOnly _tab As TabStripTab

    Public Sub New(ByVal tab As TabStripTab)
        _tab = tab
    End Sub

    Public ReadOnly Property Tab() As TabStripTab
        Get
            Return _tab
        End Get
    End Property
End Class

Public Delegate Sub TabStripTabEventHandler(ByVal sender As Object, ByVal e As TabStripTabEventArgs)
