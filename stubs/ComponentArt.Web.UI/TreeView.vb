' Stand-in for ComponentArt.Web.UI.TreeView: a tree of TreeViewNodes rendered as nested lists
' that expand and collapse on the client. A node with a ClientTemplateId is shown through that
' ClientTemplate of ClientTemplates. Selecting a node (a click) sets the client object named by
' the tree's ClientID ({SelectedNode, SelectNodeById(id)}), calls ClientSideOnNodeSelect with the
' node and writes its ID in a hidden field, so SelectedNode follows it on postback; the nodes are
' kept in view state. GetXml gives the nodes as XML.
<ParseChildren(True), PersistChildren(False)>
Public Class TreeView
    Inherits WebControl
    Implements IPostBackDataHandler

    Private ReadOnly _nodes As New TreeViewNodeCollection()
    Private ReadOnly _clientTemplates As New ClientTemplateCollection()
    Private _selectedNode As TreeViewNode

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Nodes() As TreeViewNodeCollection
        Get
            Return _nodes
        End Get
    End Property

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property ClientTemplates() As ClientTemplateCollection
        Get
            Return _clientTemplates
        End Get
    End Property

    Public Property SelectedNode() As TreeViewNode
        Get
            Return _selectedNode
        End Get
        Set(ByVal value As TreeViewNode)
            _selectedNode = value
        End Set
    End Property

    Public Function FindNodeById(ByVal id As String) As TreeViewNode
        Return _nodes.FindById(id)
    End Function

#Region "Settings"
    Public Property ClientSideOnNodeSelect As String = ""
    Public Property ExpandNodeOnSelect As Boolean = True
    Public Property ExpandSelectedPath As Boolean = True
    Public Property KeyboardEnabled As Boolean
    Public Property LineImagesFolderUrl As String = ""
    Public Property ImagesBaseUrl As String = ""
#End Region

#Region "XML"
    ' The nodes as XML: <SiteMap><item Text=".." ID=".." Value=".." (attributes)><item/></item></SiteMap>.
    Public Function GetXml() As String
        Dim doc As New System.Xml.XmlDocument()
        Dim root As System.Xml.XmlElement = doc.CreateElement("SiteMap")
        doc.AppendChild(root)
        WriteNodes(doc, root, _nodes)
        Return doc.OuterXml
    End Function

    Private Shared Sub WriteNodes(ByVal doc As System.Xml.XmlDocument, ByVal parent As System.Xml.XmlElement, ByVal nodes As TreeViewNodeCollection)
        For Each node As TreeViewNode In nodes
            Dim element As System.Xml.XmlElement = doc.CreateElement("item")
            element.SetAttribute("Text", node.Text)
            If node.ID <> "" Then element.SetAttribute("ID", node.ID)
            If node.Value <> "" Then element.SetAttribute("Value", node.Value)
            If node.NavigateUrl <> "" Then element.SetAttribute("NavigateUrl", node.NavigateUrl)
            If node.ClientTemplateId <> "" Then element.SetAttribute("ClientTemplateId", node.ClientTemplateId)
            For Each key As String In node.Attributes.Keys
                If Not element.HasAttribute(key) Then element.SetAttribute(key, node.Attributes(key))
            Next
            parent.AppendChild(element)
            WriteNodes(doc, element, node.Nodes)
        Next
    End Sub
#End Region

#Region "View state and postback"
    Protected Overrides Function SaveViewState() As Object
        Return New Object() {MyBase.SaveViewState(), NavigationNode.SaveNodes(_nodes), If(_selectedNode Is Nothing, Nothing, _selectedNode.ID)}
    End Function

    Protected Overrides Sub LoadViewState(ByVal savedState As Object)
        Dim state As Object() = TryCast(savedState, Object())
        If state Is Nothing Then
            MyBase.LoadViewState(savedState)
            Return
        End If
        MyBase.LoadViewState(state(0))
        NavigationNode.LoadNodes(Of TreeViewNode)(_nodes, CType(state(1), ArrayList))
        If state(2) IsNot Nothing Then _selectedNode = FindNodeById(CStr(state(2)))
    End Sub

    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Dim id As String = postCollection(postDataKey)
        If String.IsNullOrEmpty(id) Then Return False
        Dim node As TreeViewNode = FindNodeById(id)
        If node Is Nothing OrElse node Is _selectedNode Then Return False
        _selectedNode = node
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub
#End Region

#Region "Rendering"
    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Page IsNot Nothing Then Page.RegisterRequiresPostBack(Me)
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        Dim selectedId As String = If(_selectedNode Is Nothing, "", _selectedNode.ID)
        writer.Write("<input type=""hidden"" name=""" & UniqueID & """ id=""" & ClientID & "_selected"" value=""" & HttpUtility.HtmlAttributeEncode(selectedId) & """ />")
        writer.Write("<div id=""" & ClientID & "_div"" tabindex=""0"">")
        RenderNodes(writer, _nodes, True)
        writer.Write("</div>")
        ' The client object: the selected node, selecting by ID, and the select handler.
        writer.Write("<script type=""text/javascript"">")
        writer.Write("if(typeof ComponentArt_SetKeyboardFocusedTree=='undefined'){window.ComponentArt_SetKeyboardFocusedTree=function(){};}")
        writer.Write("window['" & ClientID & "']={SelectedNode:null,Nodes:{},")
        writer.Write("SelectNode:function(node){this.SelectedNode=node;document.getElementById('" & ClientID & "_selected').value=node.ID;")
        If ClientSideOnNodeSelect <> "" Then writer.Write("if(typeof " & ClientSideOnNodeSelect & "=='function')" & ClientSideOnNodeSelect & "(node);")
        writer.Write("},SelectNodeById:function(id){var n=this.Nodes[id];if(n){this.SelectedNode=n;document.getElementById('" & ClientID & "_selected').value=id;}return n;}};")
        For Each node As TreeViewNode In AllNodes(_nodes)
            If node.ID <> "" Then writer.Write("window['" & ClientID & "'].Nodes['" & NavigationNode.Js(node.ID) & "']=" & node.ClientObject() & ";")
        Next
        If _selectedNode IsNot Nothing AndAlso _selectedNode.ID <> "" Then
            writer.Write("window['" & ClientID & "'].SelectedNode=window['" & ClientID & "'].Nodes['" & NavigationNode.Js(_selectedNode.ID) & "'];")
        End If
        writer.Write("</script>")
    End Sub

    Private Shared Function AllNodes(ByVal nodes As TreeViewNodeCollection) As List(Of TreeViewNode)
        Dim all As New List(Of TreeViewNode)
        For Each node As TreeViewNode In nodes
            all.Add(node)
            all.AddRange(AllNodes(node.Nodes))
        Next
        Return all
    End Function

    Private Function IsOnSelectedPath(ByVal node As TreeViewNode) As Boolean
        If _selectedNode Is Nothing Then Return False
        Return node Is _selectedNode OrElse AllNodes(node.Nodes).Contains(_selectedNode)
    End Function

    Private Sub RenderNodes(ByVal writer As HtmlTextWriter, ByVal nodes As TreeViewNodeCollection, ByVal shown As Boolean)
        writer.Write("<ul style=""list-style:none;padding-left:16px;margin:0" & If(shown, "", ";display:none") & """>")
        For Each node As TreeViewNode In nodes
            If Not node.Visible Then Continue For
            Dim expanded As Boolean = node.Expanded OrElse (ExpandSelectedPath AndAlso node IsNot _selectedNode AndAlso IsOnSelectedPath(node))
            writer.Write("<li>")
            If node.Nodes.Count > 0 Then
                writer.Write("<a href=""#"" style=""text-decoration:none"" onclick=""var u=this.parentNode.getElementsByTagName('ul')[0];var o=u.style.display=='none';u.style.display=o?'':'none';this.innerHTML=o?'-':'+';return false;"">" & If(expanded, "-", "+") & "</a> ")
            End If
            Dim script As String = ""
            If node.ID <> "" Then script = "var t=window['" & ClientID & "'];if(t&&t.Nodes['" & NavigationNode.Js(node.ID) & "'])t.SelectNode(t.Nodes['" & NavigationNode.Js(node.ID) & "']);"
            If node.ClientSideCommand <> "" Then script &= node.ClientSideCommand
            writer.WriteBeginTag("a")
            If node.NavigateUrl <> "" Then
                writer.WriteAttribute("href", ResolveClientUrl(node.NavigateUrl))
                If node.Target <> "" Then writer.WriteAttribute("target", node.Target)
            Else
                writer.WriteAttribute("href", "#")
                script &= ";return false;"
            End If
            writer.WriteAttribute("onclick", script, True)
            If node Is _selectedNode Then writer.WriteAttribute("style", "font-weight:bold")
            If node.CssClass <> "" Then writer.WriteAttribute("class", node.CssClass)
            writer.Write(HtmlTextWriter.TagRightChar)
            Dim template As ClientTemplate = If(node.ClientTemplateId = "", Nothing, _clientTemplates.Find(node.ClientTemplateId))
            If template IsNot Nothing Then
                writer.Write(template.Apply(node))
            Else
                writer.WriteEncodedText(node.Text)
            End If
            writer.WriteEndTag("a")
            If node.Nodes.Count > 0 Then RenderNodes(writer, node.Nodes, expanded)
            writer.Write("</li>")
        Next
        writer.Write("</ul>")
    End Sub
#End Region
End Class
