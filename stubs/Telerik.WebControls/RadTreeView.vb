' Stand-in for Telerik.WebControls.RadTreeView: a tree of RadTreeNodes rendered as nested lists.
' - DataBind builds the nodes from flat rows (DataFieldID / DataFieldParentID / DataTextField /
'   DataValueField) and raises NodeBound for each.
' - Clicking a node posts back and raises NodeClick (when handled and the node's PostBack is set);
'   expanding a ServerSide/ServerSideCallBack node that has no children yet posts back and raises
'   NodeExpand. Other nodes expand and collapse on the client.
' - AfterClientClick / BeforeClientDoubleClick name client functions called with a plain
'   {Text, Value, Category} object for the node.
' - The nodes are kept across postbacks in view state, as the XML that GetXml gives.
<ParseChildren(True), PersistChildren(False)>
Public Class RadTreeView
    Inherits WebControl
    Implements IPostBackEventHandler, IRadTreeNodeContainer

    Private ReadOnly _nodes As RadTreeNodeCollection
    Private _dataSource As Object
    Private _nodeTemplate As ITemplate

    Public Event NodeBound As RadTreeViewEventHandler
    Public Event NodeClick As RadTreeViewEventHandler
    Public Event NodeExpand As RadTreeViewEventHandler

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
        _nodes = New RadTreeNodeCollection(Me)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Nodes() As RadTreeNodeCollection Implements IRadTreeNodeContainer.Nodes
        Get
            Return _nodes
        End Get
    End Property

    <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(RadTreeNodeTemplateContainer))>
    Public Property NodeTemplate() As ITemplate
        Get
            Return _nodeTemplate
        End Get
        Set(ByVal value As ITemplate)
            _nodeTemplate = value
        End Set
    End Property

#Region "Settings kept in view state"
    Private Function GetString(ByVal key As String) As String
        Return If(CStr(ViewState(key)), "")
    End Function

    Public Property DataFieldID() As String
        Get
            Return GetString("DataFieldID")
        End Get
        Set(ByVal value As String)
            ViewState("DataFieldID") = value
        End Set
    End Property

    Public Property DataFieldParentID() As String
        Get
            Return GetString("DataFieldParentID")
        End Get
        Set(ByVal value As String)
            ViewState("DataFieldParentID") = value
        End Set
    End Property

    Public Property DataTextField() As String
        Get
            Return GetString("DataTextField")
        End Get
        Set(ByVal value As String)
            ViewState("DataTextField") = value
        End Set
    End Property

    Public Property DataValueField() As String
        Get
            Return GetString("DataValueField")
        End Get
        Set(ByVal value As String)
            ViewState("DataValueField") = value
        End Set
    End Property

    Public Property AfterClientClick() As String
        Get
            Return GetString("AfterClientClick")
        End Get
        Set(ByVal value As String)
            ViewState("AfterClientClick") = value
        End Set
    End Property

    Public Property BeforeClientDoubleClick() As String
        Get
            Return GetString("BeforeClientDoubleClick")
        End Get
        Set(ByVal value As String)
            ViewState("BeforeClientDoubleClick") = value
        End Set
    End Property

    ''' <summary>
    ''' In this stub, SkinsPath is only stored and is never read when the tree renders; in Telerik,
    ''' it points to the skin files that style the tree.
    ''' </summary>
    Public Property SkinsPath() As String
        Get
            Return GetString("SkinsPath")
        End Get
        Set(ByVal value As String)
            ViewState("SkinsPath") = value
        End Set
    End Property
#End Region

#Region "Nodes"
    Public ReadOnly Property SelectedNode() As RadTreeNode
        Get
            Return _nodes.FindNode(Function(n) n.Selected)
        End Get
    End Property

    Public Function FindNodeByValue(ByVal value As String) As RadTreeNode
        Return _nodes.FindNodeByValue(value)
    End Function

    Private Function GetAllNodes() As List(Of RadTreeNode)
        Dim all As New List(Of RadTreeNode)
        CollectNodes(_nodes, all)
        Return all
    End Function

    Private Shared Sub CollectNodes(ByVal nodes As RadTreeNodeCollection, ByVal all As List(Of RadTreeNode))
        For Each node As RadTreeNode In nodes
            all.Add(node)
            CollectNodes(node.Nodes, all)
        Next
    End Sub

    Private Sub ClearSelectedNode()
        For Each node As RadTreeNode In GetAllNodes()
            node.Selected = False
        Next
    End Sub

    ' True while the page is serving a node-expand request of this tree.
    Public ReadOnly Property IsCallBack() As Boolean
        Get
            If Page Is Nothing OrElse Not Page.IsPostBack Then Return False
            Return Page.Request.Form("__EVENTTARGET") = UniqueID AndAlso _
                Convert.ToString(Page.Request.Form("__EVENTARGUMENT")).StartsWith("expand:")
        End Get
    End Property
#End Region

#Region "Data binding"
    Public Property DataSource() As Object
        Get
            Return _dataSource
        End Get
        Set(ByVal value As Object)
            _dataSource = value
        End Set
    End Property

    Public Overrides Sub DataBind()
        MyBase.DataBind()
        If _dataSource Is Nothing Then Return
        _nodes.Clear()
        Dim data As Object = _dataSource
        If TypeOf data Is System.Data.DataSet AndAlso CType(data, System.Data.DataSet).Tables.Count > 0 Then data = CType(data, System.Data.DataSet).Tables(0)
        If TypeOf data Is IListSource Then data = CType(data, IListSource).GetList()

        ' First a node per row, then each node under the node whose id is its parent id.
        Dim made As New List(Of RadTreeNode)
        Dim parentIds As New List(Of Object)
        Dim byId As New Dictionary(Of String, RadTreeNode)
        For Each dataItem As Object In CType(data, IEnumerable)
            Dim node As New RadTreeNode()
            node.DataItem = dataItem
            If DataTextField <> "" Then node.Text = FieldText(dataItem, DataTextField)
            If DataValueField <> "" Then node.Value = FieldText(dataItem, DataValueField)
            made.Add(node)
            parentIds.Add(If(DataFieldParentID <> "", DataBinder.GetPropertyValue(dataItem, DataFieldParentID), Nothing))
            If DataFieldID <> "" Then
                Dim id As String = FieldText(dataItem, DataFieldID)
                If Not byId.ContainsKey(id) Then byId.Add(id, node)
            End If
        Next
        For i As Integer = 0 To made.Count - 1
            Dim parentNode As RadTreeNode = Nothing
            Dim parentId As Object = parentIds(i)
            If parentId IsNot Nothing AndAlso Not IsDBNull(parentId) Then byId.TryGetValue(Convert.ToString(parentId), parentNode)
            If parentNode Is Nothing OrElse parentNode Is made(i) Then
                _nodes.Add(made(i))
            Else
                parentNode.Nodes.Add(made(i))
            End If
        Next
        For Each node As RadTreeNode In made
            OnNodeBound(New RadTreeNodeEventArgs(node))
        Next
    End Sub

    Private Shared Function FieldText(ByVal dataItem As Object, ByVal field As String) As String
        Dim value As Object = DataBinder.GetPropertyValue(dataItem, field)
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Convert.ToString(value)
    End Function

    Protected Overridable Sub OnNodeBound(ByVal e As RadTreeNodeEventArgs)
        RaiseEvent NodeBound(Me, e)
    End Sub
#End Region

#Region "XML"
    ' The nodes as XML: <Tree><Node Text=".." Value=".." ...><Node .../></Node></Tree>.
    Public Function GetXml() As String
        Dim doc As New System.Xml.XmlDocument()
        Dim root As System.Xml.XmlElement = doc.CreateElement("Tree")
        doc.AppendChild(root)
        WriteNodes(doc, root, _nodes)
        Return doc.OuterXml
    End Function

    Private Shared Sub WriteNodes(ByVal doc As System.Xml.XmlDocument, ByVal parent As System.Xml.XmlElement, ByVal nodes As RadTreeNodeCollection)
        For Each node As RadTreeNode In nodes
            Dim element As System.Xml.XmlElement = doc.CreateElement("Node")
            element.SetAttribute("Text", node.Text)
            element.SetAttribute("Value", node.Value)
            If node.Category <> "" Then element.SetAttribute("Category", node.Category)
            If node.CssClass <> "" Then element.SetAttribute("CssClass", node.CssClass)
            If node.CssClassOver <> "" Then element.SetAttribute("CssClassOver", node.CssClassOver)
            If node.Expanded Then element.SetAttribute("Expanded", "True")
            If node.Selected Then element.SetAttribute("Selected", "True")
            If Not node.Visible Then element.SetAttribute("Visible", "False")
            If Not node.PostBack Then element.SetAttribute("PostBack", "False")
            If node.ExpandMode <> ExpandMode.ClientSide Then element.SetAttribute("ExpandMode", node.ExpandMode.ToString())
            Dim html As String = node.TemplateHtml
            If node.HasTemplateContainer Then html = RenderTemplate(node)
            If html IsNot Nothing Then element.SetAttribute("TemplateHtml", html)
            parent.AppendChild(element)
            WriteNodes(doc, element, node.Nodes)
        Next
    End Sub

    ' Replaces the nodes with those of XML that GetXml gave.
    Public Sub LoadXmlString(ByVal xml As String)
        _nodes.Clear()
        If String.IsNullOrEmpty(xml) Then Return
        Dim doc As New System.Xml.XmlDocument()
        doc.LoadXml(xml)
        ReadNodes(doc.DocumentElement, _nodes)
    End Sub

    Private Shared Sub ReadNodes(ByVal parent As System.Xml.XmlElement, ByVal nodes As RadTreeNodeCollection)
        For Each element As System.Xml.XmlElement In parent.SelectNodes("Node")
            Dim node As New RadTreeNode()
            node.Text = element.GetAttribute("Text")
            node.Value = element.GetAttribute("Value")
            node.Category = element.GetAttribute("Category")
            node.CssClass = element.GetAttribute("CssClass")
            node.CssClassOver = element.GetAttribute("CssClassOver")
            node.Expanded = element.GetAttribute("Expanded") = "True"
            node.Selected = element.GetAttribute("Selected") = "True"
            node.Visible = element.GetAttribute("Visible") <> "False"
            node.PostBack = element.GetAttribute("PostBack") <> "False"
            If element.HasAttribute("ExpandMode") Then node.ExpandMode = CType([Enum].Parse(GetType(ExpandMode), element.GetAttribute("ExpandMode")), ExpandMode)
            If element.HasAttribute("TemplateHtml") Then node.TemplateHtml = element.GetAttribute("TemplateHtml")
            nodes.Add(node)
            ReadNodes(element, node.Nodes)
        Next
    End Sub

    Private Shared Function RenderTemplate(ByVal node As RadTreeNode) As String
        Using text As New System.IO.StringWriter()
            Using writer As New HtmlTextWriter(text)
                node.TemplateContainer.RenderControl(writer)
            End Using
            Return text.ToString()
        End Using
    End Function
#End Region

#Region "View state"
    Protected Overrides Function SaveViewState() As Object
        Return New Pair(MyBase.SaveViewState(), GetXml())
    End Function

    Protected Overrides Sub LoadViewState(ByVal savedState As Object)
        Dim state As Pair = TryCast(savedState, Pair)
        If state Is Nothing Then
            MyBase.LoadViewState(savedState)
            Return
        End If
        MyBase.LoadViewState(state.First)
        LoadXmlString(CStr(state.Second))
    End Sub
#End Region

#Region "Postback"
    ' Arguments: "click:<path>" or "expand:<path>", the path being the node's indexes from the
    ' root, joined by "_".
    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        If String.IsNullOrEmpty(eventArgument) Then Return
        Dim colon As Integer = eventArgument.IndexOf(":"c)
        If colon < 0 Then Return
        Dim node As RadTreeNode = NodeAtPath(eventArgument.Substring(colon + 1))
        If node Is Nothing Then Return
        Select Case eventArgument.Substring(0, colon)
            Case "click"
                ClearSelectedNode()
                node.Selected = True
                RaiseEvent NodeClick(Me, New RadTreeNodeEventArgs(node))
            Case "expand"
                node.Expanded = True
                RaiseEvent NodeExpand(Me, New RadTreeNodeEventArgs(node))
        End Select
    End Sub

    Private Function NodeAtPath(ByVal path As String) As RadTreeNode
        Dim nodes As RadTreeNodeCollection = _nodes
        Dim node As RadTreeNode = Nothing
        For Each part As String In path.Split("_"c)
            Dim index As Integer
            If Not Integer.TryParse(part, index) OrElse index < 0 OrElse index >= nodes.Count Then Return Nothing
            node = nodes(index)
            nodes = node.Nodes
        Next
        Return node
    End Function
#End Region

#Region "Rendering"
    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Page IsNot Nothing Then Page.ClientScript.GetPostBackEventReference(Me, "")
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        RenderNodes(writer, _nodes, "", True)
    End Sub

    Private Sub RenderNodes(ByVal writer As HtmlTextWriter, ByVal nodes As RadTreeNodeCollection, ByVal path As String, ByVal shown As Boolean)
        writer.Write("<ul style=""list-style:none;padding-left:16px;margin:0" & If(shown, "", ";display:none") & """>")
        For i As Integer = 0 To nodes.Count - 1
            Dim node As RadTreeNode = nodes(i)
            If Not node.Visible Then Continue For
            Dim nodePath As String = If(path = "", "", path & "_") & i
            writer.Write("<li>")
            RenderToggle(writer, node, nodePath)
            RenderNode(writer, node, nodePath)
            If node.Nodes.Count > 0 Then RenderNodes(writer, node.Nodes, nodePath, node.Expanded OrElse HoldsSelectedNode(node))
            writer.Write("</li>")
        Next
        writer.Write("</ul>")
    End Sub

    ' True where the selected node is below the node, so its branch is shown open.
    Private Shared Function HoldsSelectedNode(ByVal node As RadTreeNode) As Boolean
        Return node.Nodes.FindNode(Function(n) n.Selected) IsNot Nothing
    End Function

    Private Sub RenderToggle(ByVal writer As HtmlTextWriter, ByVal node As RadTreeNode, ByVal nodePath As String)
        ' In this stub, a ServerSideCallBack node gets the same full-page postback as a ServerSide
        ' node; in Telerik, ServerSideCallBack loads the children through a callback without
        ' posting the whole page.
        If node.Nodes.Count > 0 Then
            ' Children are here: show or hide them on the client.
            writer.Write("<a href=""#"" style=""text-decoration:none"" onclick=""var u=this.parentNode.getElementsByTagName('ul')[0];var o=u.style.display=='none';u.style.display=o?'':'none';this.innerHTML=o?'-':'+';return false;"">" & If(node.Expanded OrElse HoldsSelectedNode(node), "-", "+") & "</a> ")
        ElseIf node.ExpandMode <> ExpandMode.ClientSide AndAlso Page IsNot Nothing Then
            ' Children are loaded by the server.
            writer.Write("<a href=""#"" style=""text-decoration:none"" onclick=""" & HttpUtility.HtmlAttributeEncode(Page.ClientScript.GetPostBackEventReference(Me, "expand:" & nodePath)) & ";return false;"">+</a> ")
        Else
            writer.Write("<span>&nbsp;&nbsp;</span> ")
        End If
    End Sub

    Private Sub RenderNode(ByVal writer As HtmlTextWriter, ByVal node As RadTreeNode, ByVal nodePath As String)
        Dim clientNode As String = "{Text:'" & Js(node.Text) & "',Value:'" & Js(node.Value) & "',Category:'" & Js(node.Category) & "'}"
        Dim onClick As String = ""
        If AfterClientClick <> "" Then onClick &= "if(typeof " & AfterClientClick & "=='function')" & AfterClientClick & "(" & clientNode & ");"
        If node.PostBack AndAlso NodeClickEvent IsNot Nothing AndAlso Page IsNot Nothing Then
            onClick &= Page.ClientScript.GetPostBackEventReference(Me, "click:" & nodePath) & ";"
        End If
        writer.WriteBeginTag("a")
        writer.WriteAttribute("href", "#")
        onClick &= "return false;"
        writer.WriteAttribute("onclick", onClick, True)
        If BeforeClientDoubleClick <> "" Then
            writer.WriteAttribute("ondblclick", "if(typeof " & BeforeClientDoubleClick & "=='function')" & BeforeClientDoubleClick & "(" & clientNode & ");", True)
        End If
        Dim css As String = node.CssClass
        If node.Selected Then css = (css & " selected").Trim()
        If css <> "" Then writer.WriteAttribute("class", css)
        If node.Selected Then writer.WriteAttribute("style", "font-weight:bold")
        writer.Write(HtmlTextWriter.TagRightChar)
        If node.HasTemplateContainer Then
            node.TemplateContainer.RenderControl(writer)
        ElseIf node.TemplateHtml IsNot Nothing Then
            writer.Write(node.TemplateHtml)
        Else
            writer.WriteEncodedText(node.Text)
        End If
        writer.WriteEndTag("a")
    End Sub

    Private Shared Function Js(ByVal text As String) As String
        Return If(text, "").Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function
#End Region
End Class
