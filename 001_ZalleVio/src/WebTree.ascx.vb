Imports System.Text
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls.Unit
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports ComponentArt.Web.UI
Imports SoftekBarcodeMakerLib2


''' <summary>
''' User control made of a text box, a drop arrow and a hidden Div1 that holds a tree view. Picking
''' a node copies its text into the text box and its ID into the hidden input tbSelectedNodeID2.
''' Every client function is suffixed with ClientID so that several instances can share a page.
''' </summary>
Public Class WebTree
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' One-shot flag: SetFocus sets it, PreRender reads it and then clears it.
    ''' </summary>
    Private EnableFocus As Boolean = False

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the width under a custom "poswidth" style key on Div1, converting between Double and
    ''' the style string implicitly.
    ''' </summary>
    Public Property WidthDropDownWindow() As Double
        Get
            Dim c As HtmlControl

            c = Me.FindControl("Div1")
            Return c.Style("poswidth")

        End Get
        Set(ByVal Value As Double)
            Dim c As HtmlControl
            c = Me.FindControl("Div1")
            c.Style("poswidth") = Value

        End Set
    End Property

    ''' <summary>
    ''' The total covers the text box plus the arrow image, so the setter subtracts the image width.
    ''' For example, a value of 200 with a 20-pixel image gives the text box 180. The image width
    ''' therefore has to be set first.
    ''' </summary>
    Public Property Width() As Double
        Get
            Width = TextBox1.Width.Value + Image1.Width.Value
        End Get
        Set(ByVal Value As Double)
            TextBox1.Width = New Unit(Value - Image1.Width.Value)
        End Set
    End Property
    ''' <summary>
    ''' An unset ViewState entry converts to False, so the field is optional by default.
    ''' </summary>
    Public Property IsRequired() As Boolean
        Get
            IsRequired = Me.ViewState("isrequired")
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("isrequired") = Value
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            IsReadOnly = ViewState("isreadonly")
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isreadonly") = Value
        End Set
    End Property

    ''' <summary>
    ''' The hidden input is filled client-side by HideDropDown when a node is picked. An empty value
    ''' or "-1" both read as -1, and a non-numeric value throws on conversion. Setting -1 also
    ''' clears the visible text.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            Dim selectedNodeId As HtmlInputText
            selectedNodeId = Me.FindControl("tbSelectedNodeID2")
            If selectedNodeId.Value = "-1" Or selectedNodeId.Value = "" Then
                SelectedValue = "-1"
            Else
                SelectedValue = selectedNodeId.Value
            End If

        End Get
        Set(ByVal Value As Integer)
            Dim selectedNodeId As HtmlInputText

            selectedNodeId = Me.FindControl("tbSelectedNodeID2")
            selectedNodeId.Value = Value
            If Value = -1 Then
                Me.TextBox1.Text = ""
                selectedNodeId.Value = -1
            End If

        End Set
    End Property

    Public Property TableName() As String
        Get
            Return Me.ViewState("tablename")

        End Get
        Set(ByVal Value As String)
            Me.ViewState("tablename") = Value

        End Set
    End Property

    Public Property ParentItem() As Integer
        Get
            Return Me.ViewState("parentitem")
        End Get
        Set(ByVal Value As Integer)
            Me.ViewState("parentitem") = Value
        End Set
    End Property

    ''' <summary>
    ''' Collects the ClientIDs of direct siblings whose runtime type name is WebTree_ascx, including
    ''' this instance. Instances placed under a different parent are not found.
    ''' </summary>
    Private Function GetParentPageInstances() As ArrayList
        Dim arr As New ArrayList
        Dim i As Integer
        For i = 0 To Me.Parent.Controls.Count - 1
            If Me.Parent.Controls(i).GetType.Name.ToString = "WebTree_ascx" Then
                arr.Add(Me.Parent.Controls(i).ClientID)
            End If
        Next
        Return arr
    End Function

    ''' <summary>
    ''' Emits the per-instance script. HideAllDropDownWindows closes every sibling's drop-down.
    ''' HideDropDown copies the picked node into the text box and hidden input. KeypressHandler
    ''' opens the window on the down arrow (key code 40) and focuses the tree. ShowDropDown closes
    ''' the siblings, then positions and shows this window.
    ''' </summary>
    Private Sub GenerateScript()
        Dim i As Integer

        Dim arr As ArrayList
        Dim s As New System.Text.StringBuilder
        Dim newLine As String


        newLine = Environment.NewLine
        s.Append("<script language='javascript' type='text/javascript'>" + newLine)

        ' Every instance assigns document.onclick, so the last one wins. Each version lists all
        ' siblings, so whichever one runs closes them all.
        s.Append("document.onclick = HideAllDropDownWindows;")
        s.Append("function HideAllDropDownWindows()" + newLine)
        s.Append("{" + newLine)

        arr = GetParentPageInstances()

        For i = 0 To arr.Count - 1
            s.Append("document.getElementById('" & arr(i) & "_Div1').style.visibility='Hidden';" & newLine)
        Next


        s.Append("}" + newLine)
        s.Append("function HideDropDown" + Me.ClientID + "(node)" + newLine)
        s.Append("{" + newLine)

        s.Append("document.getElementById('" + Me.ClientID + "_Div1').style.visibility='Hidden';" + newLine)
        s.Append("document.getElementById('" + Me.ClientID + "_TextBox1').value = node.Text;" + newLine)
        s.Append(Me.ClientID + "_TreeView1.SelectedNode=node;")
        s.Append("document.getElementById('" + Me.ClientID + "_tbSelectedNodeID2').value = node.ID;" + newLine)
        s.Append("}")
        s.Append("function KeypressHandler" + Me.ClientID + "()" + newLine)
        s.Append("{" + newLine)
        s.Append("e = window.event;" + newLine)
        s.Append("var unicode=e.keyCode? e.keyCode : e.charCode" + newLine)
        s.Append("if (unicode == 40) { if  (document.getElementById('" & Me.ClientID & "_Div1').style.visibility=='hidden') { ShowDropDown" & Me.ClientID & "();document.getElementById('" & Me.ClientID & "_TreeView1_div').focus();}}" & newLine)

        s.Append("}" & newLine & newLine)
        s.Append("function ShowDropDown" + Me.ClientID + "()" + newLine)
        s.Append("{" + newLine)


        For i = 0 To arr.Count - 1
            s.Append("document.getElementById('" & arr(i) & "_Div1').style.visibility='Hidden';" & newLine)
        Next


        s.Append("var ddImageWidth = document.getElementById('" + Me.ClientID + "_Image1').style.posWidth;" + newLine)
        s.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posTop = findPosY" + Me.ClientID + "(document.getElementById('" + Me.ClientID + "_TextBox1')) + 24;" & newLine)
        s.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posLeft = findPosX" + Me.ClientID + "(document.getElementById('" + Me.ClientID + "_TextBox1'));" & newLine)
        s.Append("var OffsetXTB = findPosX" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_TextBox1'));" & newLine)
        s.Append("var OffsetXDiv = findPosX" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_Div1'));" & newLine)
        s.Append("var Dif = OffsetXDiv - OffsetXTB;" & newLine)
        s.Append("var OffsetYTB = findPosY" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_TextBox1'));" & newLine)
        s.Append("var OffsetYDiv = findPosY" & Me.ClientID & "(document.getElementById('" & Me.ClientID & "_Div1'));" & newLine)
        s.Append("var DifY = OffsetYDiv - OffsetYTB;" & newLine)
        s.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posTop=document.getElementById('" & Me.ClientID & "_TextBox1').style.posTop+3;" & newLine)
        s.Append("document.getElementById('" & Me.ClientID & "_Div1').style.posLeft=document.getElementById('" & Me.ClientID & "_TextBox1').style.posLeft;" & newLine)

        s.Append("document.getElementById('" + Me.ClientID + "_Div1').style.visibility='Visible';" + newLine)
        s.Append("}" + newLine)
        s.Append("function findPosX" & Me.ClientID & "(obj)" & newLine)
        s.Append("{" & newLine)
        s.Append("var curleft = 0;" & newLine)
        ' The loop starts at obj's offsetParent, so the sum covers only ancestor offsets and
        ' leaves out obj's own offset.
        s.Append("while ((obj=obj.offsetParent) != null)" & newLine)
        s.Append("{" & newLine)
        s.Append("curleft += obj.offsetLeft" & newLine)
        s.Append("}" & newLine)
        s.Append("return curleft;")
        s.Append("}" & newLine)
        s.Append("function findPosY" & Me.ClientID & "(obj)" & newLine)
        s.Append("{" & newLine)
        s.Append("var curtop = 0;" & newLine)
        s.Append("while ((obj=obj.offsetParent) != null)" & newLine)
        s.Append("{" & newLine)
        s.Append("curtop += obj.offsetTop" & newLine)
        s.Append("}" & newLine)
        s.Append("return curtop;")
        s.Append("}" & newLine)
        s.Append("</script>" & newLine)
        ' The key includes ClientID, so each instance registers its own block exactly once.
        Me.Parent.Page.RegisterClientScriptBlock("ScriptFor" + Me.ClientID, s.ToString)
    End Sub

    ''' <summary>
    ''' Div1 is reset to hidden on every load, so the drop-down starts closed after a postback.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MyBase.Load
        Dim he As HtmlControls.HtmlControl

        he = Me.FindControl("Div1")
        he.Style("visibility") = "Hidden"
        Me.TextBox1.TabIndex = 0

        ' ZENMERELTextBoxToUpper and VerifyTextBoxKeypress are not emitted by this control; the
        ' host page must define them.
        Me.TextBox1.Attributes.Add("onkeypress", "ZENMERELTextBoxToUpper(event); return VerifyTextBoxKeypress(event,'" & Me.ClientID & "');")
    End Sub


    ''' <summary>
    ''' Runs after the event handlers, so SetFocus, IsReadOnly and IsRequired values set during load
    ''' or postback events still take effect.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles MyBase.PreRender
        If Me.EnableFocus = True Then
            Me.Parent.Page.RegisterStartupScript("Focus" + Me.TextBox1.ClientID, "<script>document.all('" + Me.TextBox1.ClientID + "').focus();</script>")
        End If

        Me.EnableFocus = False

        ' cancelBubble stops the click on the arrow from reaching document.onclick. Without it,
        ' the window would open and then close again straight away.
        If Me.IsReadOnly = False Then
            Me.TextBox1.Attributes.Add("onkeydown", "KeypressHandler" + Me.ClientID + "();window.event.cancelBubble=true;")
            Me.TextBox1.Attributes.Add("ondblclick", "ShowDropDown" + Me.ClientID + "();")
            Me.TextBox1.ReadOnly = False
            Me.TextBox1.CssClass = "edit3d"
            Me.Image1.Visible = True
            Me.Image1.Attributes.Add("onClick", "ShowDropDown" + Me.ClientID + "(); window.event.cancelBubble=true;")
            Me.Image1.ImageUrl = "../RadControls/ComboBox/Skins/Zenmerel/DropArrow.gif"
            Me.Image1.BorderWidth = New Unit(1)
            Me.Image1.BorderStyle = BorderStyle.Inset
        Else
            Me.TextBox1.CssClass = "ReadOnlyFlat"
            Me.TextBox1.ReadOnly = True
            Me.Image1.Visible = False
            Me.Image1.ImageUrl = "../Images/downarrow1.gif"
            Me.Image1.BorderWidth = New Unit(1)
            Me.Image1.BorderStyle = BorderStyle.Solid
            Me.Image1.BorderColor = System.Drawing.Color.FromArgb(13421789)
            Me.Image1.CssClass = "ReadOnlyFlat"
        End If


        If Me.IsRequired = True Then
            Me.RequiredFieldValidator2.Enabled = True
            Me.RequiredFieldValidator2.Visible = True
        Else
            Me.RequiredFieldValidator2.Enabled = False
            Me.RequiredFieldValidator2.Visible = False
        End If

        ' Forwards focus from the control's outer element to its text box.
        Me.Attributes.Add("onfocus", "document.getElementById('" + Me.ClientID + "_TextBox1').focus();")

        ' Generated last, so the script reflects the sibling set as it stands at render time.
        Me.GenerateScript()
    End Sub


    ''' <summary>
    ''' Depth-first recursion that copies TreeItem children into TreeViewNodes. It also appends
    ''' "'FullName'," to the autocompletearray ViewState entry, building the body of a JavaScript
    ''' array literal with a trailing comma. The entry is never cleared here, so repeated calls keep
    ''' adding to it.
    ''' </summary>
    Private Sub FillTopLevelTree(ByVal TreeItem As TreeItem, ByRef treeViewNode As TreeViewNode)

        Dim tNode As TreeViewNode

        Dim autoCompleteItem As String
        For Each t As TreeItem In TreeItem.Children

            tNode = New TreeViewNode

            tNode.Text = t.Name
            tNode.ID = t.Id
            autoCompleteItem = "'" + t.FullName + "',"
            treeViewNode.Nodes.Add(tNode)
            Me.ViewState("autocompletearray") = Me.ViewState("autocompletearray") & autoCompleteItem
            FillTopLevelTree(t, tNode)
        Next

    End Sub
    ''' <summary>
    ''' Page_Load has already set Div1 to "Hidden" on this postback, so this handler takes the
    ''' Visible branch.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As Object, _
            ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim c As HtmlControls.HtmlControl
        c = Me.FindControl("Div1")
        If c.Style("visibility") = "Hidden" Then
            c.Style("visibility") = "Visible"
        Else
            c.Style("visibility") = "Hidden"
        End If
    End Sub


    Public Sub SetFocus()
        Me.EnableFocus = True
    End Sub

    ''' <summary>
    ''' The procedure returns a flattened tree, with each row's level in column 3, where 1 means top
    ''' level. referenceItem and i track the current parent and its depth. Trace for levels 1,2,2,1:
    ''' row 1 goes under the top; row 2 descends into row 1 (i=2); row 3 also goes under row 1; row
    ''' 4 climbs back to the top (i=1). A deeper row descends only one level at a time.
    ''' </summary>
    Private Function GetTreeStruct() As TreeItem
        Dim conn As New SqlConnection(Page.Application("SQLConnectionString"))
        Dim sqlCmd As New SqlCommand
        With sqlCmd
            .Connection = conn
            .CommandText = "dbo.[HierarchicalTableList2]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentNode", SqlDbType.Int)
            .Parameters(0).Value = TableName()
            If Me.ParentItem > 0 Then
                .Parameters(1).Value = Me.ParentItem
            End If
        End With

        Dim dr As SqlDataReader
        Dim newItem As TreeItem
        Dim topItem As New TreeItem
        Dim referenceItem As TreeItem
        Dim i, reference As Integer

        Try
            conn.Open()
            dr = sqlCmd.ExecuteReader()
            i = 1

            referenceItem = topItem

            While dr.Read()
                reference = dr.GetInt32(3)
                If reference < i Then

                    While reference <> i
                        i = i - 1
                        ' The upward walk stops at topItem, so a level below 1 still attaches rows
                        ' to the root.
                        If referenceItem.Parent IsNot Nothing Then
                            referenceItem = referenceItem.Parent
                        End If
                    End While
                    AddChild(dr, referenceItem)
                ElseIf reference = i Then
                    AddChild(dr, referenceItem)
                Else
                    referenceItem = CType(referenceItem.Children.Item(referenceItem.Children.Count - 1), TreeItem)
                    AddChild(dr, referenceItem)
                    i = i + 1
                End If
            End While
            dr.Close()

            topItem.Sort()

        Finally
            ' The connection is closed here even when reading throws.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        End Try


        Return topItem

    End Function

    ''' <summary>
    ''' Columns 0, 1 and 2 are read as Id, Name and Abbrev, and a DBNull in any of them throws.
    ''' Setting Parent is what lets GetTreeStruct climb back up the tree.
    ''' </summary>
    Private Sub AddChild(ByVal dr As SqlDataReader, ByVal parent As TreeItem)
        Dim item As New TreeItem()
        item.Parent = parent
        item.Id = dr.GetInt32(0)
        item.Name = dr.GetString(1)
        item.Abbrev = dr.GetString(2)

        parent.Children.Add(item)

    End Sub

End Class
