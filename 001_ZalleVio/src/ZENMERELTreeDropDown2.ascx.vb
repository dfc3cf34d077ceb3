' Renders a text box with a drop-down arrow that opens a floating div holding a ComponentArt
' TreeView, so the user can pick one item from a hierarchy. GetTreeStruct reads the hierarchy for
' TableName from a stored procedure into a TreeItem tree, which is cached in view state and copied
' into tree nodes by LoadTable and FillTopLevelTree. The chosen id lives in the hidden input
' tbSelectedNodeID2, with "-1" meaning none, and client script keeps it in step with the text box.
' Page_Load hides the popup; Page_PreRender applies the read-only and required settings, loads the
' tree if it is still empty and registers the per-instance script.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Web.UI

Public Class ZENMERELTreeDropDown
    Inherits System.Web.UI.UserControl


#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Set by SetFocus and consumed in Page_PreRender, which resets it; it is not kept in view
    ''' state, so a focus request lasts only for the current request.
    ''' </summary>
    Dim EnableFocus As Boolean = False

    ''' <summary>
    ''' Kept as a custom "poswidth" style entry on Div1 rather than in a field, so the value travels
    ''' with the rendered element; the getter converts that style string back to a Double.
    ''' </summary>
    Public Property WidthDropDownWindow() As Double
        Get
            Dim DropTable As Web.UI.HtmlControls.HtmlControl
            DropTable = CType(Me.FindControl("Div1"), Web.UI.HtmlControls.HtmlControl)
            Return CType(DropTable.Style.Item("poswidth"), Double)
        End Get
        Set(ByVal Value As Double)
            Dim DropTable As Web.UI.HtmlControls.HtmlControl
            DropTable = CType(Me.FindControl("Div1"), Web.UI.HtmlControls.HtmlControl)
            DropTable.Style.Item("poswidth") = CStr(Value)
        End Set
    End Property

    ''' <summary>
    ''' The overall width is split between the text box and the arrow image: setting 200 with a
    ''' 16-pixel image gives the text box 184 pixels, and the getter adds them back to 200.
    ''' </summary>
    Public Property Width() As Double
        Get
            Return (TextBox1.Width.Value + Image1.Width.Value)
        End Get
        Set(ByVal Value As Double)
            TextBox1.Width = New Web.UI.WebControls.Unit(Value - Image1.Width.Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored in view state so it survives postbacks; an unset entry converts to False.
    ''' </summary>
    Public Property IsRequired() As Boolean
        Get
            Return CBool(ViewState("isrequired"))
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isrequired") = Value

        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            Return CBool(ViewState("isreadonly"))
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isreadonly") = Value

        End Set
    End Property

    ''' <summary>
    ''' The getter maps both "-1" and an empty hidden field to -1. The setter writes the id first,
    ''' builds the tree if needed so deeper nodes can be found, then shows the matching node's text;
    ''' an id with no node, say 7 when the tree has none, clears the text and stores "-1".
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            Dim tb As HtmlControls.HtmlInputText
            tb = CType(Me.FindControl("tbSelectedNodeID2"), HtmlControls.HtmlInputText)
            If tb.Value = "-1" Or tb.Value = "" Then Return -1
            Return CInt(tb.Value)
        End Get
        Set(ByVal Value As Integer)
            Dim tb As HtmlControls.HtmlInputText
            tb = CType(Me.FindControl("tbSelectedNodeID2"), HtmlControls.HtmlInputText)
            tb.Value = CStr(Value)
            If Value <> -1 Then
                'first be sure to build the tree if it hasn't already. Otherwise, we can select only the first level entries 
                If Me.Visible And Not TableName = "" And TreeView1.Nodes.Count = 0 Then LoadTable()
                Dim curNode As ComponentArt.Web.UI.TreeViewNode = TreeView1.FindNodeById(CStr(Value))
                If Not curNode Is Nothing Then
                    TreeView1.SelectedNode = curNode
                    TextBox1.Text = TreeView1.SelectedNode.Text
                Else
                    TextBox1.Text = ""
                    tb.Value = "-1"
                End If
            Else
                TextBox1.Text = ""
                tb.Value = "-1"
            End If
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return CStr(ViewState("tablename"))
        End Get
        Set(ByVal Value As String)
            ViewState("tablename") = Value
        End Set
    End Property

    Public Property ParentItem() As Integer
        Get
            Return CInt(ViewState("parentitem"))
        End Get
        Set(ByVal Value As Integer)
            ViewState("parentitem") = Value
        End Set
    End Property

    ''' <summary>
    ''' Collects the client ids of sibling controls whose runtime type name is exactly
    ''' "ZENMERELDropDownTree2_ascx". Instances in other containers, or with another type name, are
    ''' not included, so the generated scripts do not hide their popups.
    ''' </summary>
    Private Function GetParentPageInstances() As ArrayList
        Dim pageInstances As New ArrayList
        Dim i As Integer
        For i = 0 To Me.Parent.Controls.Count - 1
            If Me.Parent.Controls(i).GetType.Name.ToString = "ZENMERELDropDownTree2_ascx" Then
                pageInstances.Add(Me.Parent.Controls(i).ClientID)
            End If
        Next
        Return pageInstances
    End Function


    ''' <summary>
    ''' Builds this instance's client script; every function name except HideAllDropDownWindows
    ''' carries the ClientID as a suffix, so several instances on one page do not overwrite each
    ''' other's functions.
    ''' </summary>
    Private Sub GenerateScript()
        Dim pageInstances As ArrayList
        Dim i As Integer
        Dim sb As New StringBuilder
        Dim nl As String = Environment.NewLine

        sb.Append("<script language='javascript' type='text/javascript'>" & nl)
        ' Any click on the document hides every sibling popup; the arrow image's click handler
        ' sets cancelBubble, so the click that opens a popup does not reach this handler and close
        ' it again.
        sb.Append("document.onclick = HideAllDropDownWindows;")
        sb.Append("function HideAllDropDownWindows()" & nl)
        sb.Append("{" & nl)
        pageInstances = GetParentPageInstances()
        For i = 0 To pageInstances.Count - 1
            sb.Append("document.getElementById('" & pageInstances(i) & "_Div1').style.visibility='Hidden';" & nl)
        Next
        sb.Append("}" & nl)

        ' Wired as the tree's client node-select handler in Page_PreRender: it closes the popup
        ' and copies the node's text and ID into the text box and the hidden field, which is how a
        ' client-side choice reaches SelectedValue on the next postback.
        sb.Append("function HideDropDown" & Me.ClientID & "(node)" & nl)
        sb.Append("{" & nl)
        sb.Append("document.getElementById('" & Me.ClientID & "_Div1').style.visibility='Hidden';" & nl)
        sb.Append("document.getElementById('" & Me.ClientID & "_TextBox1').value = node.Text;" & nl)
        sb.Append(Me.ClientID & "_TreeView1.SelectedNode=node;")
        sb.Append("document.getElementById('" & Me.ClientID & "_tbSelectedNodeID2').value = node.ID;" & nl)
        sb.Append("}")


        ' Key code 40 (down arrow) opens a hidden popup and moves focus into the tree, and key
        ' code 9 (Tab) closes it; each call also attaches this handler to the tree div's key
        ' events, so keys pressed inside the tree are handled the same way.
        sb.Append("function KeypressHandler" & Me.ClientID & "()" & nl)
        sb.Append("{" & nl)
        sb.Append("e = window.event;" & nl)
        sb.Append("var unicode=e.keyCode? e.keyCode : e.charCode" & nl)
        sb.Append("if (unicode == 40) { if  (document.getElementById('" & Me.ClientID & "_Div1').style.visibility=='hidden') { ShowDropDown" & Me.ClientID & "();document.getElementById('" & Me.ClientID & "_TreeView1_div').focus();}}" & nl)
        sb.Append("if (unicode == 9) {document.getElementById('" & Me.ClientID & "_Div1').style.visibility='Hidden';}" & nl)
        sb.Append("document.getElementById('" & Me.ClientID & "_TreeView1_div').onkeydown = KeypressHandler" & Me.ClientID & ";" & nl)
        sb.Append("document.getElementById('" & Me.ClientID & "_TreeView1_div').onMouseMove = KeypressHandler" & Me.ClientID & ";" & nl)

        sb.Append("}" & nl & nl)

        ' Closes every sibling popup first, so only one is open, then preselects the node whose id
        ' is in the hidden field before showing this one.
        sb.Append("function ShowDropDown" & Me.ClientID & "()" & nl)
        sb.Append("{" & nl)
        For i = 0 To pageInstances.Count - 1
            sb.Append("document.getElementById('" & pageInstances(i) & "_Div1').style.visibility='Hidden';" & nl)
        Next
        sb.Append(Me.ClientID & "_TreeView1.SelectNodeById(document.getElementById('" & Me.ClientID & "_tbSelectedNodeID2').value);")
        sb.Append("var ddImageWidth = document.getElementById('" & Me.ClientID & "_Image1').style.posWidth;" & nl)
        ' A first position is set from the text box's offset ancestors plus 24 pixels down; the
        ' lines after it measure how far the div's offset ancestors differ from the text box's and
        ' correct by that amount.
        sb.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posTop = findPosY" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_TextBox1')) + 24;" & nl)
        sb.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posLeft = findPosX" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_TextBox1'));" & nl)

        sb.Append("var OffsetXTB = findPosX" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_TextBox1'));" & nl)
        sb.Append("var OffsetXDiv = findPosX" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_Div1'));" & nl)
        sb.Append("var Dif = OffsetXDiv - OffsetXTB;" & nl)

        sb.Append("var OffsetYTB = findPosY" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_TextBox1'));" & nl)
        sb.Append("var OffsetYDiv = findPosY" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_Div1'));" & nl)
        sb.Append("var DifY = OffsetYDiv - OffsetYTB;" & nl)

        sb.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posTop=document.getElementById('" & Me.ClientID & "_TextBox1').style.posTop-DifY+24+3;" & nl)
        sb.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posLeft=document.getElementById('" & Me.ClientID & "_TextBox1').style.posLeft-Dif;" & nl)

        sb.Append("document.getElementById('" & Me.ClientID & "_Div1').style.visibility='Visible';" & nl)
        sb.Append("ComponentArt_SetKeyboardFocusedTree(document.getElementById('" & Me.ClientID & "_TreeView1')," & Me.ClientID & "_TreeView1);" & nl)
        sb.Append("}" & nl)

        ' findPosX and findPosY add up the offsets of the element's offset parents only, because
        ' the loop moves to offsetParent before adding; the element's own offset is never counted.
        sb.Append("function findPosX" & Me.ClientID & "(obj)" & nl)
        sb.Append("{" & nl)
        sb.Append("var curleft = 0;" & nl)
        sb.Append("while ((obj=obj.offsetParent) != null)" & nl)
        sb.Append("{" & nl)
        sb.Append("curleft += obj.offsetLeft" & nl)
        sb.Append("}" & nl)
        sb.Append("return curleft;")
        sb.Append("}" & nl)

        sb.Append("function findPosY" & Me.ClientID & "(obj)" & nl)
        sb.Append("{" & nl)
        sb.Append("var curtop = 0;" & nl)
        sb.Append("while ((obj=obj.offsetParent) != null)" & nl)
        sb.Append("{" & nl)
        sb.Append("curtop += obj.offsetTop" & nl)
        sb.Append("}" & nl)
        sb.Append("return curtop;")
        sb.Append("}" & nl)


        sb.Append("</script>" & nl)
        ' Registered under a key unique to this instance, so the block is emitted once per page
        ' for it.
        Me.Parent.Page.RegisterClientScriptBlock("ScriptFor" & Me.ClientID, sb.ToString)
    End Sub


    ''' <summary>
    ''' Runs on every request and before any postback event handler, so the popup renders hidden
    ''' unless a later handler changes it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim DropTable As Web.UI.HtmlControls.HtmlControl
        DropTable = CType(Me.FindControl("Div1"), Web.UI.HtmlControls.HtmlControl)
        DropTable.Style.Item("visibility") = "Hidden"

        TextBox1.TabIndex = 0
        TextBox1.Attributes.Add("onkeypress", "ZENMERELTextBoxToUpper(event); return VerifyTextBoxKeypress(event,'" & Me.ClientID & "');")

        TreeView1.ExpandNodeOnSelect = False
        TreeView1.ExpandSelectedPath = False
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        If EnableFocus Then
            Me.Parent.Page.RegisterStartupScript("Focus" & TextBox1.ClientID, "<script>document.all('" & TextBox1.ClientID & "').focus();</script>")
        End If
        EnableFocus = False


        ' The editable branch wires the keyboard, double-click and arrow-click entry points to
        ' ShowDropDown, plus the node-select callback; the read-only branch hides the arrow and
        ' sets none of these, so the popup cannot be opened.
        If Not Me.IsReadOnly Then
            TextBox1.Attributes.Add("onkeydown", "KeypressHandler" & Me.ClientID & "();window.event.cancelBubble=true;")
            TextBox1.Attributes.Add("ondblclick", "ShowDropDown" & Me.ClientID & "();")
            TextBox1.ReadOnly = False
            TextBox1.CssClass = "edit3d"

            Image1.Visible = True
            Image1.Attributes.Add("onClick", "ShowDropDown" & Me.ClientID & "(); window.event.cancelBubble=true;")
            Image1.ImageUrl = "../RadControls/ComboBox/Skins/Zenmerel/DropArrow.gif"
            Image1.BorderWidth = New Web.UI.WebControls.Unit(CDbl(1))
            Image1.BorderStyle = Web.UI.WebControls.BorderStyle.Inset

            TreeView1.EnableViewState = True
            TreeView1.KeyboardEnabled = True

            TreeView1.ClientSideOnNodeSelect = "HideDropDown" & Me.ClientID
            TreeView1.LineImagesFolderUrl = "Images/Tree/lines"
            TreeView1.ImagesBaseUrl = "Images/Tree/"
        Else
            TextBox1.CssClass = "ReadOnlyFlat"
            TextBox1.ReadOnly = True

            Image1.Visible = False
            Image1.ImageUrl = "../Images/downarrow1.gif"
            Image1.BorderWidth = New Web.UI.WebControls.Unit(CDbl(1))
            Image1.BorderStyle = Web.UI.WebControls.BorderStyle.Solid
            Image1.BorderColor = Drawing.Color.FromArgb(13421789)
            Image1.CssClass = "ReadOnlyFlat"
        End If

        If Me.IsRequired = True Then
            RequiredFieldValidator2.Enabled = True
            RequiredFieldValidator2.Visible = True
        Else
            RequiredFieldValidator2.Enabled = False
            RequiredFieldValidator2.Visible = False
        End If

        Me.Attributes.Add("onfocus", "document.getElementById('" & Me.ClientID & "_TextBox1').focus();")


        ' Loads only when nothing is selected and the tree is still empty. Setting SelectedValue
        ' to a real id has already loaded the tree, and on a postback the nodes come from
        ' TreeView1's own view state, so they are not appended twice.
        If Not TableName = "" And Me.Visible = True And SelectedValue = -1 And TreeView1.Nodes.Count = 0 Then
            LoadTable()
        End If

        GenerateScript()

    End Sub

    ''' <summary>
    ''' Appends nodes without clearing first, so callers check that the tree is empty, as
    ''' SelectedValue and Page_PreRender do, or call Clear beforehand. The database is read only
    ''' when view state holds no tree, so later loads reuse the cached structure even if TableName
    ''' changes.
    ''' </summary>
    Public Sub LoadTable()
        Dim TreeStruct As TreeItem
        Dim topLevelItem As ComponentArt.Web.UI.TreeViewNode
        Dim treeItem As TreeItem
        Dim newNode As ComponentArt.Web.UI.TreeViewNode
        Dim nullNode As ComponentArt.Web.UI.TreeViewNode
        Dim tb As HtmlControls.HtmlInputText
        Dim oldSelectedNode As ComponentArt.Web.UI.TreeViewNode

        newNode = New ComponentArt.Web.UI.TreeViewNode()
        treeItem = New TreeItem()


        'Create the blank first item
        nullNode = New ComponentArt.Web.UI.TreeViewNode()
        ' The blank node with ID "-1" comes first so the user can pick nothing, matching the -1
        ' that SelectedValue uses for no selection.
        nullNode.ID = "-1"
        nullNode.Text = ""
        TreeView1.Nodes.Add(nullNode)
        TreeView1.EnableViewState = True


        oldSelectedNode = TreeView1.SelectedNode
        If ViewState("tree") Is Nothing Then
            TreeStruct = Me.GetTreeStruct
            ViewState("tree") = TreeStruct
        Else
            TreeStruct = CType(ViewState("tree"), TreeItem)
        End If

        For Each treeItem In TreeStruct.Children
            topLevelItem = New ComponentArt.Web.UI.TreeViewNode()
            topLevelItem.Text = treeItem.Name
            topLevelItem.ID = treeItem.Id
            ' Every loaded item adds its quoted full path and a comma, e.g. "'A','A : B'," for A
            ' and its child B; this view state string is only ever appended to.
            ViewState("autocompletearray") = ViewState("autocompletearray") & "'" & treeItem.FullName & "',"
            FillTopLevelTree(treeItem, topLevelItem)
            TreeView1.Nodes.Add(topLevelItem)
        Next
        TreeView1.SelectedNode = oldSelectedNode

        tb = CType(Me.FindControl("tbSelectedNodeID2"), HtmlControls.HtmlInputText)
        ' After building, the selection is taken from the hidden field; an id with no matching
        ' node clears the text box and resets the field to "-1", as the SelectedValue setter does.
        If CDbl(tb.Value) <> -1 Then
            Dim curNode As ComponentArt.Web.UI.TreeViewNode = TreeView1.FindNodeById(tb.Value)
            If Not curNode Is Nothing Then
                TreeView1.SelectedNode = curNode
                TextBox1.Text = TreeView1.SelectedNode.Text
            Else
                TextBox1.Text = ""
                tb.Value = "-1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties only the tree nodes; the cached structure in view state and the hidden selection are
    ''' kept, so the next LoadTable rebuilds from the cache.
    ''' </summary>
    Public Sub Clear()
        TreeView1.Nodes.Clear()
    End Sub


    ''' <summary>
    ''' Recursively copies each TreeItem's descendants into the matching tree node, depth first, so
    ''' the node nesting mirrors the TreeItem tree.
    ''' </summary>
    Private Sub FillTopLevelTree(ByVal TreeItem As TreeItem, ByRef treeViewNode As ComponentArt.Web.UI.TreeViewNode)
        Dim subnode As ComponentArt.Web.UI.TreeViewNode
        Dim autoCompleteString As String
        For Each childItem As TreeItem In TreeItem.Children
            subnode = New ComponentArt.Web.UI.TreeViewNode()
            subnode.Text = childItem.Name
            subnode.ID = childItem.Id
            autoCompleteString = "'" & childItem.FullName & "',"
            treeViewNode.Nodes.Add(subnode)
            ViewState("autocompletearray") = ViewState("autocompletearray") & autoCompleteString
            FillTopLevelTree(childItem, subnode)
        Next
    End Sub

    ''' <summary>
    ''' Page_Load has already reset the style to "Hidden" earlier in the same request, so a click on
    ''' this button takes the first branch and the popup renders visible.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim DropTable As Web.UI.HtmlControls.HtmlControl
        DropTable = CType(Me.FindControl("Div1"), Web.UI.HtmlControls.HtmlControl)
        If DropTable.Style.Item("visibility") = "Hidden" Then
            DropTable.Style.Item("visibility") = "Visible"
        Else
            DropTable.Style.Item("visibility") = "Hidden"
        End If
    End Sub


    Public Sub SetFocus()
        EnableFocus = True 'can't set here - registerstartupscript has to be called from the page itself after the page is loaded
    End Sub

    ''' <summary>
    ''' Expects the stored procedure's rows in depth-first order, with id, name, abbreviation, level
    ''' and deleted flag in columns 0 to 4; the level column places each row under its parent.
    ''' </summary>
    Private Function GetTreeStruct() As TreeItem
        Dim sqlConnection As New SqlConnection(CType(Page.Application("SQLConnectionString"), String))

        Dim sqlCommand As New SqlCommand()


        With sqlCommand
            .Connection = sqlConnection
            .CommandText = "dbo.[HierarchicalTableList2]"
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentNode", SqlDbType.Int)

            .Parameters(0).Value = TableName
            If ParentItem > 0 Then
                .Parameters(1).Value = ParentItem
            End If

            Dim root As New TreeItem

            Try
                sqlConnection.Open()
                Dim dr As SqlDataReader

                dr = .ExecuteReader

                ' curLevel is the depth of CurParent's children, starting at 1 for the root's
                ' children. Levels 1, 2, 2, 1 trace as: add to root; go down into that item and
                ' add; add beside it; climb back to root and add. A deeper row goes down only one
                ' level, into the last child added.
                Dim curLevel As Integer = 1
                Dim CurParent As TreeItem
                CurParent = root
                Do While dr.Read
                    Dim Level As Integer = dr.GetInt32(3)
                    If Level < curLevel Then
                        While Not Level = curLevel
                            curLevel = curLevel - 1
                            If Not CurParent.Parent Is Nothing Then
                                CurParent = CurParent.Parent
                            End If
                        End While
                        AddChild(dr, CurParent)
                    ElseIf Level = curLevel Then
                        AddChild(dr, CurParent)
                    Else
                        CurParent = CType(CurParent.Children.Item(CurParent.Children.Count - 1), TreeItem)
                        AddChild(dr, CurParent)
                        curLevel = curLevel + 1
                    End If
                Loop
                dr.Close()

                ' Only the root's direct children are sorted; deeper levels keep the row order
                ' from the procedure.
                root.Sort()

                Return root

            Finally
                ' The Finally block runs even after the Return above, so the connection is closed
                ' both on success and on failure.
                If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
            End Try

        End With

    End Function

    ''' <summary>
    ''' Sets Parent and adds to Children together, keeping both links of the TreeItem tree in step;
    ''' the row's column 4 becomes isDeleted.
    ''' </summary>
    Private Sub AddChild(ByVal dr As SqlDataReader, ByVal parent As TreeItem)
        'declaring a newmember of class TreeItem so as to append nodes to the parent passed to this proc
        Dim item As New TreeItem
        item.Parent = parent
        item.Id = dr.GetInt32(0)
        item.Name = dr.GetString(1)
        item.Abbrev = dr.GetString(2)
        item.isDeleted = CBool(dr(4))
        parent.Children.Add(item)

    End Sub


End Class
