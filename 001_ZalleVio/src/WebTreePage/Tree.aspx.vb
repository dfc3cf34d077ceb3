Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports Telerik.WebControls
Imports JalteNor

Namespace WebTreePage
''' <summary>
''' The page is a picker dialog. It loads a hierarchical table into a tree and a dropdown, and the
''' chosen row is saved as the group's location or incident type. It then emits a CloseDialog script
''' with the chosen value.
''' </summary>
Public Class Tree
    Inherits System.Web.UI.Page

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

    Public Property TableName() As String
        Get
            ' Stored in view state so the table name set on the first request is still there on
            ' postbacks.
            Return CStr(ViewState("tablename"))
        End Get
        Set(ByVal value As String)
            ViewState("tablename") = value
        End Set
    End Property

    Public Property ParentItem() As Integer
        Get
            ' An unset entry converts to 0, which LoadTree treats as "no parent node" and sends as
            ' NULL.
            Return CInt(ViewState("parentitem"))
        End Get
        Set(ByVal value As Integer)
            ViewState("parentitem") = value
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on every request so the client script always receives the current dropdown's client
        ' ID.
        dd1.DropDown.OnClientDropDownOpening = "OnDropDownOpening(" + dd1.DropDown.ClientID + ");"

        If Not IsPostBack Then
            If Request.Params("tablename") IsNot Nothing Then
                TableName = Request.Params("tablename")
                ' When parentitem is absent, Request.Params returns Nothing, and VB compares
                ' Nothing equal to "", so ParentItem stays 0; a non-numeric value makes CInt
                ' throw.
                If Request.Params("parentitem") <> "" Then
                    ParentItem = CInt(Request.Params("parentitem"))
                End If
                dd1.SetFocus()
            End If
            Response.Cache.SetCacheability(System.Web.HttpCacheability.ServerAndPrivate)
        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' The tree is loaded in PreRender on every request, after any click handlers have run. The
        ' check uses the query string, not the TableName property.
        If Request.Params("tablename") IsNot Nothing Then
            LoadTree()
        End If
    End Sub

    Private Sub RadTreeView1_NodeBound(ByVal o As Object, ByVal e As Telerik.WebControls.RadTreeNodeEventArgs) Handles RadTreeView1.NodeBound
        ' Column 0 is taken as the row ID, column 4 as the inactive flag and column 6 as the
        ' dropdown text. Inactive rows are hidden in the tree and left out of the dropdown.
        Dim newNode As Telerik.WebControls.RadTreeNode = e.NodeBound
        Dim sName As String
        newNode.Value = CStr(newNode.DataItem(0))
        If newNode.DataItem(4) = True Then
            'inactive
            newNode.Visible = False
        End If
        If newNode.DataItem(6) IsNot DBNull.Value Then
            sName = CStr(newNode.DataItem(6))
        End If

        If newNode.DataItem(4) = False Then
            dd1.DropDown.Items.Add(New RadComboBoxItem(sName, CStr(newNode.DataItem(0))))
        End If
    End Sub

    Private Sub RadTreeView1_NodeClick(ByVal o As Object, ByVal e As Telerik.WebControls.RadTreeNodeEventArgs) Handles RadTreeView1.NodeClick
        ' The tablename query value decides which procedure runs. The node's Value holds the row
        ' ID set in NodeBound, and it is also passed back to the client.
        If Request.Params("tablename") = "location" Then
            LocationUpdate(CInt(RadTreeView1.SelectedNode.Value))
        Else
            IncidentUpdate(CInt(RadTreeView1.SelectedNode.Value))
        End If
        Me.RegisterStartupScript("", "<script>CloseDialog(" + "'" + RadTreeView1.SelectedNode.Value + "'" + ");</script>")
    End Sub

    Private Sub dd1_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles dd1.SelectedIndexChanged
        If Request.Params("tablename") = "location" Then
            ' "-1" is the blank item LoadTree adds, and an empty value means nothing was chosen;
            ' neither writes to the database, but the dialog is still closed with that value.
            If dd1.DropDown.SelectedValue <> "-1" And dd1.DropDown.SelectedValue <> "" Then
                LocationUpdate(CInt(dd1.DropDown.Value))
            End If
        Else
            If dd1.DropDown.SelectedValue <> "-1" And dd1.DropDown.SelectedValue <> "" Then
                IncidentUpdate(CInt(dd1.DropDown.Value))
            End If
        End If

        Me.RegisterStartupScript("", "<script>CloseDialog(" + "'" + dd1.DropDown.SelectedValue + "'" + ");</script>")
    End Sub

    ''' <summary>
    ''' The group comes from the groupid request value. A selection of 0 or less is written as NULL,
    ''' which is how Button1 clears the assignment. A SqlException is rethrown unchanged after
    ''' Finally closes the connection.
    ''' </summary>
    Public Sub IncidentUpdate(ByVal aSelectedValue As Integer)
        SqlConnection1 = New System.Data.SqlClient.SqlConnection(CType(Application.Item("SQLConnectionString"), String))
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[GroupIncidentTypeUpdate]"
        cmd.CommandType = System.Data.CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add((New SqlParameter("@fk_Group", SqlDbType.Int, 4)))
        cmd.Parameters.Add((New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4)))
        cmd.Parameters(0).Value = CType(Request.Params("groupid"), Integer)
        If aSelectedValue > 0 Then
            cmd.Parameters(1).Value = aSelectedValue
        Else
            cmd.Parameters(1).Value = System.DBNull.Value
        End If
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()

        Catch ex As System.Data.SqlClient.SqlException
            Throw
        Finally
            SqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors IncidentUpdate for the location column, with the same NULL rule for values of 0 or
    ''' less.
    ''' </summary>
    Private Sub LocationUpdate(ByVal aSelectedValue As Integer)
        SqlConnection1 = New System.Data.SqlClient.SqlConnection(CType(Application.Item("SQLConnectionString"), String))
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[GroupLocationUpdate]"
        cmd.CommandType = System.Data.CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add((New SqlParameter("@fk_Group", SqlDbType.Int, 4)))
        cmd.Parameters.Add((New SqlParameter("@fk_Location", SqlDbType.Int, 4)))
        cmd.Parameters(0).Value = CType(Request.Params("groupid"), Integer)
        If aSelectedValue > 0 Then
            cmd.Parameters(1).Value = aSelectedValue
        Else
            cmd.Parameters(1).Value = System.DBNull.Value
        End If
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()

        Catch ex As System.Data.SqlClient.SqlException
            Throw
        Finally
            SqlConnection1.Close()
        End Try
    End Sub

    Private Sub LoadTree()
        ' A flat table is turned into a tree through the ID/ParentID columns. ParentItem 0 is sent
        ' as NULL, and inactive rows are requested off via @IsInactive.
        Dim connection As New SqlClient.SqlConnection(CStr(Page.Application("SQLConnectionString")))
        Dim cmd As New SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim dt As Data.DataTable
        With cmd
            .Connection = connection
            .CommandText = "dbo.[HierarchicalTABLEListLoad]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentNode", SqlDbType.Int)
            .Parameters.Add("@IsInactive", SqlDbType.Int)
            .Parameters(0).Value = TableName
            If ParentItem <> 0 Then
                .Parameters(1).Value = ParentItem
            Else
                .Parameters(1).Value = DBNull.Value
            End If
            .Parameters(2).Value = False
            Try
            connection.Open()
            da = New SqlClient.SqlDataAdapter(cmd)
            dt = New Data.DataTable("TreeTable")
            da.Fill(dt)

            RadTreeView1.DataFieldID = "ID"
            RadTreeView1.DataTextField = "Item"
            RadTreeView1.DataFieldParentID = "ParentID"
            RadTreeView1.DataSource = dt
            RadTreeView1.DataBind()
            ' The blank "-1" item is added after DataBind, so it follows the items NodeBound added
            ' for active rows.
            dd1.DropDown.Items.Add(New RadComboBoxItem("", "-1"))

            Finally
            connection.Close()
            End Try
        End With
    End Sub

    Public Sub PerformDragAndDrop(ByVal dropPosition As RadTreeViewDropPosition, _
        ByVal sourceNode As RadTreeNode, ByVal destNode As RadTreeNode, ByVal NodePropertySharing As Boolean)
        'DropPosition represents the position of the element being dragged, in relation to the drop target
        'SourceNode is the node that is being dragged
        ' DestNode is -where- the node is being dragged

        If sourceNode.Equals(destNode) Or sourceNode.IsAncestorOf(destNode) Then
            Exit Sub
        End If

        ' The node is detached first so it can be re-added under or beside the target.
        sourceNode.Owner.Nodes.Remove(sourceNode)

        LoopNodeChildren(sourceNode, destNode, NodePropertySharing)

        Select Case dropPosition
            Case RadTreeViewDropPosition.Over
                If Not sourceNode.IsAncestorOf(destNode) Then
                    destNode.Nodes.Add(sourceNode)
                End If

            Case RadTreeViewDropPosition.Above
                destNode.InsertBefore(sourceNode)

            Case RadTreeViewDropPosition.Below
                destNode.InsertAfter(sourceNode)
        End Select

    End Sub

    ''' <summary>
    ''' Walks the subtree depth first and, when sharing is on, gives every node the target's CSS
    ''' classes.
    ''' </summary>
    Private Sub LoopNodeChildren(ByVal SourceNode As RadTreeNode, ByVal DestNode As RadTreeNode, ByVal NodePropertySharing As Boolean)
        If NodePropertySharing Then
            SourceNode.CssClass = DestNode.CssClass
            SourceNode.CssClassOver = DestNode.CssClassOver
        End If
        Dim CurrentNode As RadTreeNode
        For Each CurrentNode In SourceNode.Nodes
            LoopNodeChildren(CurrentNode, DestNode, NodePropertySharing)
        Next

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clears the selection by passing -1, which the update methods turn into NULL. It branches
        ' on the TableName property rather than the query string.
        If TableName = "location" Then
            LocationUpdate(-1)
        Else
            IncidentUpdate(-1)
        End If
        Me.RegisterStartupScript("", "<script>CloseDialog(" + "'" + "-1" + "'" + ");</script>")
    End Sub
End Class
End Namespace
