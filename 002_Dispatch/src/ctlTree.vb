''' <summary>
''' A tree of locations (Tree_Type "Location", h_Location) or outside agencies (Tree_Type
''' "External Agency", h_Agency) loaded through Tree_Helper. Enter moves the focus on.
''' </summary>
Public Class ctlTree
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents tvContent As System.Windows.Forms.TreeView

    ''' <summary>
    ''' Raised on Enter so the host form can move the focus; the control does not move it itself.
    ''' </summary>
    Public Event EnterKeyDownChangeFocus()

    ''' <summary>
    ''' Set once the nodes are built, so the Load event does not rebuild a tree Load_Agency_Location
    ''' already built.
    ''' </summary>
    Private _Loaded As Boolean

    Public Sub New()
        tvContent = New System.Windows.Forms.TreeView
        tvContent.Dock = DockStyle.Fill
        tvContent.HideSelection = False
        Me.Controls.Add(tvContent)
        Me.Size = New Size(250, 150)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Any value other than "External Agency" loads locations. It must be set before the first
    ''' load, since _Loaded stops any later rebuild.
    ''' </summary>
    Public Property Tree_Type As String = "Location"
    Public Property Selected_Agency_ID As Integer
    Public Property Selected_Location_ID As Integer
    Public Property Show_Check_Boxes As Boolean
        Get
            Return tvContent.CheckBoxes
        End Get
        Set(value As Boolean)
            tvContent.CheckBoxes = value
        End Set
    End Property
    Public Property Control_Background_Color As Color
        Get
            Return tvContent.BackColor
        End Get
        Set(value As Color)
            ' Color.Empty is ignored, so an unset value keeps the TreeView's current color.
            If Not value.IsEmpty Then tvContent.BackColor = value
        End Set
    End Property
    Public Property Control_Font_Color As Color
        Get
            Return tvContent.ForeColor
        End Get
        Set(value As Color)
            If Not value.IsEmpty Then tvContent.ForeColor = value
        End Set
    End Property
#End Region

#Region "Loading"
    Private Sub Load_Tree()
        Dim helper As New Tree_Helper
        If _Tree_Type = "External Agency" Then
            helper.TableName = "Agency"
        Else
            helper.TableName = "Location"
        End If
        helper.Load(0)
        ' The old nodes are cleared before the helper's roots are added, so a rebuild does not
        ' duplicate them.
        tvContent.Nodes.Clear()
        For Each item As DropDownTreeItem In helper.RootNodes
            tvContent.Nodes.Add(Build_Node(item))
        Next
        _Loaded = True
    End Sub
    Private Function Build_Node(ByVal item As DropDownTreeItem) As TreeNode
        ' The node shows the item's text, and Tag keeps its ID; Find_Node and AfterSelect read
        ' that Tag back with CInt.
        Dim node As New TreeNode(item.Item)
        node.Tag = item.ID
        ' Children are built recursively, so the tree keeps the helper's full nesting.
        For Each child As DropDownTreeItem In item.Children
            node.Nodes.Add(Build_Node(child))
        Next
        Return node
    End Function
    ''' <summary>
    ''' Loads the tree and selects the node with this agency (or location) id.
    ''' </summary>
    Public Sub Load_Agency_Location(ByVal id As Integer)
        ' A caller can select before the control's Load event; Load then sees _Loaded and skips
        ' the rebuild.
        If Not _Loaded Then Load_Tree()
        Dim found() As TreeNode = Find_Node(tvContent.Nodes, id)
        ' Setting SelectedNode raises AfterSelect, which already stores the id. When no node
        ' matches, the selection is unchanged, but the next line still stores the id.
        If found.Length > 0 Then tvContent.SelectedNode = found(0)
        If _Tree_Type = "External Agency" Then _Selected_Agency_ID = id Else _Selected_Location_ID = id
    End Sub
    ''' <summary>
    ''' A depth-first search that checks a node before its children and returns the first match in a
    ''' one-element array, or an empty array when no node has the id.
    ''' </summary>
    Private Function Find_Node(ByVal nodes As TreeNodeCollection, ByVal id As Integer) As TreeNode()
        For Each node As TreeNode In nodes
            If CInt(node.Tag) = id Then Return New TreeNode() {node}
            Dim inner() As TreeNode = Find_Node(node.Nodes, id)
            If inner.Length > 0 Then Return inner
        Next
        Return New TreeNode() {}
    End Function
#End Region

#Region "Event Handling"
    Private Sub ctlTree_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not _Loaded AndAlso Not DesignMode Then Load_Tree()
    End Sub
    Private Sub tvContent_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvContent.AfterSelect
        If _Tree_Type = "External Agency" Then
            _Selected_Agency_ID = CInt(e.Node.Tag)
        Else
            _Selected_Location_ID = CInt(e.Node.Tag)
        End If
    End Sub
    Private Sub tvContent_KeyDown(sender As Object, e As KeyEventArgs) Handles tvContent.KeyDown
        ' Only Enter raises the event; the key still reaches the TreeView as usual.
        If e.KeyCode = Keys.Enter Then RaiseEvent EnterKeyDownChangeFocus()
    End Sub
#End Region

End Class
