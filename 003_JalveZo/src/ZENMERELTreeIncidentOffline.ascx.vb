' Provides a drop-down style picker over a hierarchical lookup table: a tree view is filled from a
' stored procedure, and the chosen item's full path is shown in a label and mirrored into a text
' box. Settings such as the table name, group and selection live in ViewState under keys prefixed
' with the control's ClientID, so several instances on one page keep separate values. PreRender
' drives the work: it wires client-side scripts, calls LoadTree on the first request, applies
' read-only and required settings, and resolves the path through GetLocationPathByValue when a
' selection exists but no path text is shown. LoadTree settles the parent item, then PostbackCheck
' binds the root nodes and caches the tree XML in Session.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports Telerik.WebControls

Public Class ZENMERELTreeIncidentOffline
    Inherits System.Web.UI.UserControl

#Region " Local Attributes ********************************************************************************"

#End Region

#Region " Exposed Attributes ******************************************************************************"
    ''' <summary>
    ''' True when the current request is the tree's own callback rather than a full page request.
    ''' </summary>
    Public ReadOnly Property IsTreeCallBack() As Boolean
        Get
            Return RadTreeView2.IsCallBack
        End Get
    End Property


    ''' <summary>
    ''' Name of the lookup table. It is sent to every stored procedure here and also forms the key
    ''' column name, "pk_" followed by this value, read back from results.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return ViewState(ClientID & "_tablename")
        End Get
        Set(ByVal Value As String)
            ViewState(ClientID & "_tablename") = Value
        End Set
    End Property

    ''' <summary>
    ''' Node the tree is rooted at. When unset, the getter stores and returns 0, which LoadRootNodes
    ''' later raises to 1.
    ''' </summary>
    Public Property ParentItem() As Integer
        Get
            If Not ViewState(ClientID & "_parentitem") Is Nothing Then
                Return CInt(ViewState(ClientID & "_parentitem"))
            Else
                ViewState(ClientID & "_parentitem") = 0
                Return CInt(ViewState(ClientID & "_parentitem"))
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState(ClientID & "_parentitem") = Value
        End Set
    End Property

    ''' <summary>
    ''' Key of the chosen item, with -1 meaning nothing is selected. An unset value is written back
    ''' as -1 on first read.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            If Not ViewState(ClientID & "_selectedvalue") Is Nothing Then
                Return CInt(ViewState(ClientID & "_selectedvalue"))
            Else
                ViewState(ClientID & "_selectedvalue") = -1
                Return CInt(ViewState(ClientID & "_selectedvalue"))
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState(ClientID & "_selectedvalue") = Value
        End Set
    End Property


    ''' <summary>
    ''' False unless it has been set to True.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return (Not ViewState(ClientID & "_isreadonly") Is Nothing) AndAlso CBool(ViewState(ClientID & "_isreadonly"))
        End Get
        Set(ByVal value As Boolean)
            ViewState(ClientID & "_isreadonly") = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike IsReadOnly, this defaults to True when never set, so the required validator is shown
    ''' unless a caller turns it off.
    ''' </summary>
    Public Property IsRequired() As Boolean
        Get
            If ViewState(ClientID & "_isrequired") Is Nothing Then
                Return True
            Else
                Return CBool(ViewState(ClientID & "_isrequired"))
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState(ClientID & "_isrequired") = value
        End Set
    End Property


    Public Property TBWidth() As System.Web.UI.WebControls.Unit
        Get
            Return lblLocation.Width
        End Get
        Set(ByVal Value As Unit)
            lblLocation.Width = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads only from the label, but writes both the label and tbLocation so the two stay in step.
    ''' </summary>
    Public Property Text() As String
        Get
            Return lblLocation.Text
        End Get
        Set(ByVal Value As String)
            lblLocation.Text = Value
            tbLocation.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' LoadTree checks the same ViewState key directly, so any non-null value here switches it to
    ''' deriving the parent from GroupID.
    ''' </summary>
    Public Property ReportID() As String
        Get
            Return ViewState(ClientID & "_reportid")
        End Get
        Set(ByVal value As String)
            ViewState(ClientID & "_reportid") = value
        End Set
    End Property

    ''' <summary>
    ''' Returns -1 when unset without storing it, so reading it leaves ViewState unchanged.
    ''' </summary>
    Public Property GroupID() As Integer
        Get
            If Not ViewState(ClientID & "_groupid") Is Nothing Then
                Return CInt(ViewState(ClientID & "_groupid"))
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            ViewState(ClientID & "_groupid") = value
        End Set
    End Property
#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


    ''' <summary>
    ''' Fills the two labels inside each node's template from the bound row. Label2 gets the Item
    ''' column, and Label3 gets the abbrev column, or blank when that column is database null.
    ''' </summary>
    Private Sub RadTreeView2_NodeBound(ByVal o As Object, ByVal e As Telerik.WebControls.RadTreeNodeEventArgs) Handles RadTreeView2.NodeBound
        Dim l As Label = CType(e.NodeBound.FindControl("Label2"), Label)
        Dim l2 As Label = CType(e.NodeBound.FindControl("Label3"), Label)
        l.Text = e.NodeBound.DataItem("Item")
        If Not e.NodeBound.DataItem("abbrev") Is DBNull.Value Then
            l2.Text = e.NodeBound.DataItem("abbrev").ToString
        Else
            l2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Setup runs here rather than in Page_Load, so properties the host page sets during its own
    ''' Load or event handlers are already in place.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        TextBox1.Attributes.Add("onkeydown", "return onEnterB(); return false;")
        TextBox1.Attributes.Add("onkeypress", "return onEnterB(); return false;")
        TextBox1.AutoPostBack = False
        lblLocation.CssClass = "ReadOnlyFlat"
        ' The drop arrow image path depends on the skin name held in Session.
        ImageButton1.ImageUrl = "~/Skins/" & Session("skinname") & "/Tree/DropArrow.gif"
        RadTreeView2.BeforeClientDoubleClick = "GetClientSideNodeTextAndValueB"
        ' The tree is bound only on the first request; later postbacks do not rebind it here.
        If Not IsPostBack Then LoadTree()
        If Me.IsReadOnly Then
            TextBox1.CssClass = "ReadOnlyFlat"
            TextBox1.Enabled = False
            TextBox1.Text = ""
            ' In read-only mode the client handlers are removed, so clicking or pressing a key on
            ' the drop button no longer runs the client script.
            ImageButton1.Attributes.Remove("onclick")
            ImageButton1.Attributes.Remove("onkeypress")
        Else
            ImageButton1.Attributes.Add("onkeypress", "OnImageButtonKeyPressB(); return false;")
            ' Both handlers return false, and the click also cancels event bubbling, so the image
            ' button does not post the page back.
            ImageButton1.Attributes.Add("onclick", "OnImageMouseClickB(); window.event.cancelBubble=true; return false;")
            TextBox1.Enabled = True
            TextBox1.CssClass = "Edit3d"
        End If
        If IsRequired = False Then
            RFV1.Visible = False
        Else
            RFV1.Visible = True
        End If
        ' Fills the path text only when a value is selected and no text is shown yet. For example,
        ' SelectedValue 42 with an empty label queries LocationGet once, while -1 skips the
        ' lookup.
        If SelectedValue > -1 And lblLocation.Text = "" Then GetLocationPathByValue(SelectedValue)
    End Sub

    ''' <summary>
    ''' Acts only on the initial, non-callback request. A ParentItem above 1 passes True as the
    ''' second argument, while 0 or 1 passes False; for example, ParentItem 5 gives LoadRootNodes(5,
    ''' True) and 0 gives LoadRootNodes(0, False).
    ''' </summary>
    Private Sub PostbackCheck()
        If Not Page.IsPostBack And Not RadTreeView2.IsCallBack Then
            If Me.ParentItem > 1 Then
                LoadRootNodes(Me.ParentItem, True)
            Else
                LoadRootNodes(Me.ParentItem, False)
            End If

            ' Stores the bound tree's XML in Session under a ClientID-based key, so each instance
            ' on the page keeps its own copy.
            Session(ClientID & "_treeViewState") = RadTreeView2.GetXml
        End If
    End Sub

    ''' <summary>
    ''' Resets every display field and returns the selection to the unselected value -1.
    ''' </summary>
    Public Sub ClearValue()
        lblLocation.Text = ""
        tbLocation.Text = ""
        TextBox1.Text = ""
        SelectedValue = -1
    End Sub


    ''' <summary>
    ''' When a report ID is in ViewState, the root comes from the group's incident type and any
    ''' earlier text is cleared. Otherwise the current ParentItem is used as it stands.
    ''' </summary>
    Public Sub LoadTree()

        If Not ViewState(ClientID & "_reportid") Is Nothing Then
            Dim hpi As JalteNor.HierarchialParentItem
            hpi = New JalteNor.HierarchialParentItem
            Me.ParentItem = hpi.GetIncidentTypeByGroup(GroupID, Parent.Page)
            lblLocation.Text = ""
            tbLocation.Text = ""
            ' Folds 0 and other values below 1 into -1, so PreRender's path lookup, which runs for
            ' anything above -1, skips them.
            If SelectedValue < 1 Then SelectedValue = -1
            PostbackCheck()
        Else

            PostbackCheck()

        End If
    End Sub

    ''' <summary>
    ''' Fetches rows through TreeLoadRootNodes with the third flag always False. The adapter's Fill
    ''' opens and closes the connection itself.
    ''' </summary>
    Private Function GetNodeData() As DataTable

        Dim cn As SqlConnection = New SqlConnection(Page.Application("SQLConnectionString"))

        Dim cmd As New SqlCommand
        Dim dt As New DataTable("TreeTable")

        With cmd
            .Connection = cn
            .CommandText = "dbo.[TreeLoadRootNodes]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentItem", SqlDbType.Int, 4)
            .Parameters.Add("UseTopLevel", SqlDbType.Bit, 1)
            .Parameters(0).Value = Me.TableName
            .Parameters(1).Value = Me.ParentItem
            .Parameters(2).Value = False
            Dim da As New SqlClient.SqlDataAdapter(cmd)

            da.Fill(dt)
        End With

        Return dt

    End Function

    ''' <summary>
    ''' Binds a flat result set as a hierarchy: each row's ID becomes the node key and value,
    ''' ParentID links it to its parent node, and Item gives its text.
    ''' </summary>
    Private Sub LoadRootNodes(ByVal aParentId As Integer, ByVal UseTopLevel As Boolean)
        Dim cn As SqlConnection = New SqlConnection(Page.Application("SQLConnectionString"))

        Dim cmd As New SqlCommand
        Dim dt As New DataTable("TreeTable")

        ' Non-positive parents are raised to 1, so the default ParentItem of 0 loads from node 1.
        If aParentId <= 0 Then aParentId = 1

        With cmd
            .Connection = cn
            .CommandText = "dbo.[HierarchicalTABLEListLoadUser]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentNode", SqlDbType.Int)
            .Parameters.Add("@IsInactive", SqlDbType.Int)
            .Parameters(0).Value = Me.TableName
            .Parameters(1).Value = aParentId
            .Parameters(2).Value = UseTopLevel
            Dim da As New SqlClient.SqlDataAdapter(cmd)

            da.Fill(dt)
            RadTreeView2.DataFieldID = "ID"
            RadTreeView2.DataTextField = "Item"
            RadTreeView2.DataValueField = "ID"
            RadTreeView2.DataFieldParentID = "ParentID"
            RadTreeView2.DataSource = dt
            RadTreeView2.DataBind()
        End With
    End Sub

    ''' <summary>
    ''' Looks up a key through LocationGet and, on a hit, sets the selection and both text fields
    ''' from pk_&lt;TableName&gt; and FullString. A row whose key is null changes nothing, while no
    ''' row clears the text and resets the selection to -1.
    ''' </summary>
    Public Sub GetLocationPathByValue(ByVal Value As Integer)
        Dim cn As SqlConnection = New SqlConnection(Page.Application("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing

        cn = New SqlConnection(Application("SQLConnectionString"))

        cmd.CommandText = "dbo.[LocationGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn
        cmd.Parameters.Add(New SqlParameter("@fk_location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))

        cmd.Parameters(0).Value = Value
        cmd.Parameters(1).Value = TableName

        Try
            cn.Open()
            dr = cmd.ExecuteReader()
            With dr
                If dr.Read() Then
                    If dr("pk_" & TableName) IsNot DBNull.Value Then
                        SelectedValue = CInt(dr("pk_" & TableName))
                        lblLocation.Text = CStr(dr("FullString"))
                        tbLocation.Text = CStr(dr("FullString"))
                    End If
                Else
                    lblLocation.Text = ""
                    SelectedValue = -1
                    tbLocation.Text = ""
                End If
            End With
        Catch myerror As SqlException

        Finally
            ' Runs after both success and a caught SqlException. The reader is closed only if
            ' ExecuteReader returned one, and the connection is closed either way.
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Resolves an abbreviation quick code through TreeGetItemByQuickCode. A match sets the
    ''' selection and text, and no match clears the selection and every text field. In both cases
    ''' the result is then refreshed through GetLocationPathByValue, and any exception is caught and
    ''' discarded.
    ''' </summary>
    Private Sub GetQuickCodeItem(ByVal QuickCode As String)
        Dim cn As SqlConnection = New SqlConnection(Page.Application("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        cn = New SqlConnection(Application("SQLConnectionString"))

        cmd.CommandText = "dbo.[TreeGetItemByQuickCode]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn
        cmd.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@AbrvQuickCode", SqlDbType.VarChar, 20))
        cmd.Parameters(0).Value = TableName
        cmd.Parameters(1).Value = QuickCode
        Try
            cn.Open()
            dr = cmd.ExecuteReader()
            With dr
                dr.Read()
                ' HasRows reports whether the result set has any row at all, independent of what
                ' the preceding Read returned.
                If dr.HasRows Then
                    SelectedValue = CInt(dr("pk_" & TableName))
                    Text = CStr(dr("FullString"))
                Else
                    SelectedValue = -1
                    Text = ""
                    TextBox1.Text = ""
                End If
            End With
            dr.Close()
            cn.Close()
            ' Runs only after this reader and connection are closed; GetLocationPathByValue opens
            ' its own connection.
            GetLocationPathByValue(SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

End Class
