' Stand-in for ComponentArt.Web.UI.NavigationNode: what tree nodes, menu items and tabs share.
' The nodes are kept across postbacks by their control (SaveNodes / LoadNodes).
Public MustInherit Class NavigationNode

    Private ReadOnly _attributes As New NameValueCollection()

    Public Property ID As String = ""
    Public Property Text As String = ""
    Public Property Value As String = ""
    Public Property NavigateUrl As String = ""
    Public Property Target As String = ""
    Public Property ClientSideCommand As String = ""
    Public Property ClientTemplateId As String = ""
    Public Property CssClass As String = ""
    Public Property LookId As String = ""
    Public Property AccessKey As String = ""
    Public Property KeyboardShortcut As String = ""
    Public Property Width As Unit
    Public Property Height As Unit
    Public Property Enabled As Boolean = True
    Public Property Visible As Boolean = True

    ' Custom properties of the node, read on the client through GetProperty(name).
    Public ReadOnly Property Attributes() As NameValueCollection
        Get
            Return _attributes
        End Get
    End Property

    ' A property by name: the node's own, else one of its Attributes.
    Public Function GetProperty(ByVal name As String) As String
        Select Case name
            Case "ID" : Return ID
            Case "Text" : Return Text
            Case "Value" : Return Value
            Case "NavigateUrl" : Return NavigateUrl
        End Select
        Return _attributes(name)
    End Function

    Protected MustOverride ReadOnly Property ChildNodes() As IList

    Protected MustOverride Function CreateChild() As NavigationNode

    Friend Function Save() As Object()
        Dim keys As New ArrayList()
        Dim values As New ArrayList()
        For Each key As String In _attributes.Keys
            keys.Add(key)
            values.Add(_attributes(key))
        Next
        Dim children As New ArrayList()
        For Each child As NavigationNode In ChildNodes
            children.Add(child.Save())
        Next
        Return New Object() {ID, Text, Value, NavigateUrl, Target, ClientSideCommand, ClientTemplateId, _
            CssClass, LookId, AccessKey, KeyboardShortcut, Width.ToString(), Height.ToString(), Enabled, Visible, keys, values, children, SaveExtra()}
    End Function

    Friend Sub Load(ByVal state As Object())
        ID = CStr(state(0)) : Text = CStr(state(1)) : Value = CStr(state(2))
        NavigateUrl = CStr(state(3)) : Target = CStr(state(4)) : ClientSideCommand = CStr(state(5))
        ClientTemplateId = CStr(state(6)) : CssClass = CStr(state(7)) : LookId = CStr(state(8))
        AccessKey = CStr(state(9)) : KeyboardShortcut = CStr(state(10))
        Width = Unit.Parse(CStr(state(11))) : Height = Unit.Parse(CStr(state(12)))
        Enabled = CBool(state(13)) : Visible = CBool(state(14))
        Dim keys As ArrayList = CType(state(15), ArrayList)
        Dim values As ArrayList = CType(state(16), ArrayList)
        _attributes.Clear()
        For i As Integer = 0 To keys.Count - 1
            _attributes.Add(CStr(keys(i)), CStr(values(i)))
        Next
        Dim childStates As ArrayList = CType(state(17), ArrayList)
        If ChildNodes.Count <> childStates.Count Then
            ChildNodes.Clear()
            For i As Integer = 1 To childStates.Count
                ChildNodes.Add(CreateChild())
            Next
        End If
        For i As Integer = 0 To childStates.Count - 1
            CType(ChildNodes(i), NavigationNode).Load(CType(childStates(i), Object()))
        Next
        LoadExtra(state(18))
    End Sub

    Friend Overridable Function SaveExtra() As Object
        Return Nothing
    End Function

    Friend Overridable Sub LoadExtra(ByVal state As Object)
    End Sub

    Friend Shared Function SaveNodes(ByVal nodes As IList) As ArrayList
        Dim list As New ArrayList()
        For Each node As NavigationNode In nodes
            list.Add(node.Save())
        Next
        Return list
    End Function

    ' The nodes the markup built stay the same objects (the page's fields hold them, as the
    ' parser assigned them) when the saved list has as many: their state is loaded into them.
    Friend Shared Sub LoadNodes(Of T As {NavigationNode, New})(ByVal nodes As IList, ByVal list As ArrayList)
        If nodes.Count <> list.Count Then
            nodes.Clear()
            For i As Integer = 1 To list.Count
                nodes.Add(New T())
            Next
        End If
        For i As Integer = 0 To list.Count - 1
            CType(nodes(i), NavigationNode).Load(CType(list(i), Object()))
        Next
    End Sub

    Friend Shared Function Js(ByVal text As String) As String
        Return If(text, "").Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    ' The node as a client object: {ID, Text, Value, GetProperty(name)}.
    Friend Function ClientObject() As String
        Dim props As New System.Text.StringBuilder()
        For Each key As String In _attributes.Keys
            props.Append(",'" & Js(key) & "':'" & Js(_attributes(key)) & "'")
        Next
        Return "{ID:'" & Js(ID) & "',Text:'" & Js(Text) & "',Value:'" & Js(Value) & "',Properties:{" & props.ToString().TrimStart(","c) & _
            "},GetProperty:function(n){return this[n]!==undefined?this[n]:this.Properties[n];}}"
    End Function
End Class
