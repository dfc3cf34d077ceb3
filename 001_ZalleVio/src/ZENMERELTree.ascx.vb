' Lets the user pick one row of a hierarchical database table through a Telerik drop-down tree, a
' quick-code text box or an Ajax request, and shows the chosen row's full path string. Its
' settings live in ViewState under keys prefixed with the control's ClientID, so several instances
' can share one page. On the first request PreRender calls LoadTree, which may first read a
' report's saved location, then builds the root nodes and keeps an XML snapshot of the tree in
' Session; expanding a node loads its children by server callback and updates that snapshot. Ajax
' requests on Radajaxpanel3 either resolve a quick code or take a numeric value, then resolve the
' path through LocationGet and raise SelectedValueChange. PreRender repeats the path lookup
' whenever SelectedValue differs from the value seen at the previous render.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.WebControls
Imports Telerik.WebControls.RadAjaxUtils
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class ZENMERELTree
    Inherits System.Web.UI.UserControl

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Each node's Value holds the row's primary key as an integer string, and the "NO SELECTION"
    ''' node holds "-1".
    ''' </summary>
    Protected WithEvents RadTreeView1 As Global.Telerik.WebControls.RadTreeView
    ''' <summary>
    ''' This label and tbLocation both hold the full path string; lblLocation is the one shown,
    ''' styled read-only in PreRender.
    ''' </summary>
    Protected WithEvents lblLocation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tbLocation As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Shown only while IsRequired is True; PreRender sets its visibility on every request.
    ''' </summary>
    Protected WithEvents RFV1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RadAjaxPanel1 As Global.Telerik.WebControls.RadAjaxPanel
    Protected WithEvents Div1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' The quick-code entry box; it is cleared after a numeric selection and disabled and emptied
    ''' when IsReadOnly is True.
    ''' </summary>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Radajaxpanel3 As Global.Telerik.WebControls.RadAjaxPanel
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents LoadingPanel1 As Global.Telerik.WebControls.AjaxLoadingPanel
    Protected WithEvents lblHeader As Global.System.Web.UI.WebControls.Label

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
    ''' Raised after every Ajax request on Radajaxpanel3, even when the argument was not recognised,
    ''' and its argument carries the current SelectedValue rather than the text the client sent.
    ''' </summary>
    Event SelectedValueChange(ByVal o As Object, ByVal e As AjaxRequestEventArgs)

    ''' <summary>
    ''' Kept in the header label itself, so it persists through that label's own state and not
    ''' through the ViewState keys below.
    ''' </summary>
    Public Property TitleText() As String
        Get

            Return lblHeader.Text

        End Get
        Set(ByVal Value As String)

            lblHeader.Text = Value

        End Set
    End Property

    ''' <summary>
    ''' True while the tree is serving a server callback for node expansion rather than a normal
    ''' page request.
    ''' </summary>
    Public ReadOnly Property IsTreeCallBack() As Boolean
        Get
            Return RadTreeView1.IsCallBack
        End Get
    End Property

    ''' <summary>
    ''' Builds the column names the procedures return: the name column is TableName itself, the key
    ''' is "pk_" &amp; TableName and the report link is "fk_" &amp; TableName. For example
    ''' "Location" reads pk_Location.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return CStr(ViewState(Me.ClientID & "_tablename"))
        End Get
        Set(ByVal Value As String)
            ViewState(Me.ClientID & "_tablename") = Value

        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 and writes that default into ViewState on first read. PostbackCheck loads with
    ''' UseTopLevel True only when the value is above 1, and LoadRootNodes turns 0 or less into 1.
    ''' </summary>
    Public Property ParentItem() As Integer
        Get
            If Not ViewState(Me.ClientID & "_parentitem") Is Nothing Then
                Return CInt(ViewState(Me.ClientID & "_parentitem"))
            Else
                ViewState(Me.ClientID & "_parentitem") = 0
                Return CInt(ViewState(Me.ClientID & "_parentitem"))
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState(Me.ClientID & "_parentitem") = Value
        End Set
    End Property

    ''' <summary>
    ''' -1 means nothing is selected; the first read stores -1 so later reads find a value.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            If Not ViewState(Me.ClientID & "_selectedvalue") Is Nothing Then
                Return CInt(ViewState(Me.ClientID & "_selectedvalue"))
            Else
                ViewState(Me.ClientID & "_selectedvalue") = -1
                Return CInt(ViewState(Me.ClientID & "_selectedvalue"))
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState(Me.ClientID & "_selectedvalue") = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False when never set; the default is not written back.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            If Not ViewState(Me.ClientID & "_isreadonly") Is Nothing Then
                Return CBool(ViewState(Me.ClientID & "_isreadonly"))
            Else
                Return False
            End If

        End Get
        Set(ByVal Value As Boolean)
            ViewState(Me.ClientID & "_isreadonly") = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True when never set, so the validator shows unless a host turns it off.
    ''' </summary>
    Public Property IsRequired() As Boolean
        Get
            If Not ViewState(Me.ClientID & "_isrequired") Is Nothing Then
                Return CBool(ViewState(Me.ClientID & "_isrequired"))
            Else
                Return True
            End If

        End Get
        Set(ByVal Value As Boolean)
            ViewState(Me.ClientID & "_isrequired") = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the width of the display label, not of either text box.
    ''' </summary>
    Public Property [TBWidth]() As Unit
        Get
            Return lblLocation.Width
        End Get
        Set(ByVal Value As Unit)
            lblLocation.Width = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter writes both the label and tbLocation, while the getter reads only the label.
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
    ''' Nothing here means the control is not bound to a report; LoadTree tests the same ViewState
    ''' key, and any value set must parse as a Guid.
    ''' </summary>
    Public Property [ReportID]() As String
        Get
            Return ViewState(Me.ClientID & "_reportid")
        End Get
        Set(ByVal Value As String)
            ViewState(Me.ClientID & "_reportid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns -1 when never set; the stored value is returned through late-bound conversion.
    ''' </summary>
    Public Property [GroupID]() As Integer
        Get
            If Not ViewState(Me.ClientID & "_groupid") Is Nothing Then
                Return ViewState(Me.ClientID & "_groupid")
            Else
                Return -1
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState(Me.ClientID & "_groupid") = Value
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Runs on every request and reattaches client handlers whose script function names are
    ''' prefixed with ClientID, so each instance calls only its own functions.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.PreRender
        TextBox1.Attributes.Add("onkeydown", "return " & Me.ClientID & "_onEnter(); return false;")
        TextBox1.Attributes.Add("onkeypress", "return " & Me.ClientID & "_onEnter(); return false;")
        TextBox1.AutoPostBack = False
        lblLocation.CssClass = "ReadOnlyFlat"
        ImageButton1.ImageUrl = "~/images/downarrow.gif"
        RadTreeView1.AfterClientClick = Me.ClientID & "_GetClientSideNodeTextAndValue"
        ' The tree is built from the database only on the first request; after that it rebuilds
        ' from its own state and from expand callbacks.
        If Not IsPostBack Then
            LoadTree()
        End If
        ' In read-only mode the click and keypress handlers are removed so the drop-down cannot be
        ' opened, and the quick-code box is emptied.
        If IsReadOnly Then

            TextBox1.CssClass = "ReadOnlyFlat"
            TextBox1.Enabled = False
            TextBox1.Text = ""
            ImageButton1.Attributes.Remove("onclick")
            ImageButton1.Attributes.Remove("onkeypress")
        Else
            ImageButton1.Attributes.Add("onload", Me.ClientID & "_HideDropDown();return false;")
            ImageButton1.Attributes.Add("onkeypress", Me.ClientID & "_OnImageButtonKeyPress(); window.event.cancelBubble=true; return false;")
            ImageButton1.Attributes.Add("onclick", Me.ClientID & "_OnImageMouseClick();  window.event.cancelBubble=true; return false;")
            TextBox1.Enabled = True
            TextBox1.CssClass = "Edit3d"
        End If

        If IsRequired = False Then
            RFV1.Visible = False
        Else
            RFV1.Visible = True
        End If

        ' Covers a value set by the host page before any path was shown, such as on first render.
        ' In that case the check below also finds a difference from -1, so the lookup runs twice.
        If SelectedValue > -1 And lblLocation.Text = "" Then
            GetLocationPathByValue(SelectedValue)
        End If

        ' Tracks the value shown at the previous render; it starts at -1.
        If Me.ViewState("oldselectedvalue") Is Nothing Then
            Me.ViewState("oldselectedvalue") = -1
        End If

        ' Example: the last render showed 7 and the host sets SelectedValue to 42, so 7 differs
        ' from 42 and the path is looked up. After 42 is stored below, the next render skips the
        ' lookup.
        If Me.ViewState("oldselectedvalue") <> SelectedValue Then
            GetLocationPathByValue(SelectedValue)
        End If

        Me.ViewState("oldselectedvalue") = SelectedValue

    End Sub

    ''' <summary>
    ''' Only the initial, non-callback request builds the root nodes. The XML snapshot is stored in
    ''' Session under a ClientID key, and NodeExpand reads it back.
    ''' </summary>
    Private Sub PostbackCheck()
        If Me.Page.IsPostBack = False And RadTreeView1.IsCallBack = False Then

            ' A parent above 1 asks the procedure for that item's top level, while 0, 1 or
            ' negatives load from parent 1 without it.
            If Me.ParentItem > 1 Then
                LoadRootNodes(ParentItem, True)
            Else
                LoadRootNodes(ParentItem, False)
            End If
            Session(Me.ClientID & "_treeViewState") = RadTreeView1.GetXml

            ' The startup script hides Div1 on the client so the drop-down starts collapsed; it is
            ' registered only when the control is visible.
            If Me.Visible = True Then
                Me.Parent.Page.ClientScript.RegisterStartupScript(GetType(String), "ShowDiv", "<script>document.getElementById('" & Div1.ClientID & "').style.visibility='Hidden';</script>")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the children twice: into the live node, which the callback returns to the browser, and
    ''' into the Session copy. There the node is marked expanded and ClientSide so the stored tree
    ''' already holds that branch. The snapshot is written back afterwards.
    ''' </summary>
    Private Sub RadTree1_NodeExpand(ByVal o As Object, ByVal e As Telerik.WebControls.RadTreeNodeEventArgs) Handles RadTreeView1.NodeExpand

        LoadChildNodes(e.NodeClicked)
        Dim newNode As RadTreeNode
        Dim newTree As New Telerik.WebControls.RadTreeView
        Dim strXML As String
        strXML = CStr(Session(Me.ClientID & "_treeViewState"))
        newTree.LoadXmlString(strXML)
        ' The clicked node's value must exist in the session snapshot for this lookup to find it;
        ' without it (the session expired) only the tree itself gets the children.
        newNode = newTree.FindNodeByValue(e.NodeClicked.Value)
        If Not newNode Is Nothing Then
            LoadChildNodes(newNode)
            newNode.ExpandMode = Telerik.WebControls.ExpandMode.ClientSide
            newNode.Expanded = True
        End If
        Session(Me.ClientID & "_treeViewState") = newTree.GetXml
    End Sub

    ''' <summary>
    ''' Resets all three text fields and the value to -1. The stored old value is left alone, so the
    ''' next PreRender compares -1 with whatever was last rendered.
    ''' </summary>
    Public Sub ClearValue()

        lblLocation.Text = ""
        tbLocation.Text = ""
        TextBox1.Text = ""
        SelectedValue = -1

    End Sub

    ''' <summary>
    ''' An argument containing the marker &lt;*|QC|*&gt; is a quick code with the marker removed:
    ''' "&lt;*|QC|*&gt;AB1" becomes "AB1". Otherwise a numeric argument such as "15" becomes the new
    ''' value, and any other argument leaves the value unchanged.
    ''' </summary>
    Private Sub Radajaxpanel3_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles Radajaxpanel3.AjaxRequest
        If InStr(e.Argument, "<*|QC|*>") > 0 Then
            Dim code As String
            code = Replace(e.Argument, "<*|QC|*>", "") 'remove the QC tag
            If e.Argument.ToString <> "" Then
                GetQuickCodeItem(code)
            End If
        Else
            If IsNumeric(e.Argument) Then
                Me.SelectedValue = CType(e.Argument, Integer)
                GetLocationPathByValue(SelectedValue)
                TextBox1.Text = ""

            End If
        End If
        ' The event argument is built from the resolved SelectedValue, which
        ' GetLocationPathByValue may have reset to -1.
        Dim args As New AjaxRequestEventArgs(SelectedValue)
        RaiseEvent SelectedValueChange(source, args)

    End Sub

    ''' <summary>
    ''' When a report is bound, its saved location is read first so SelectedValue and ParentItem are
    ''' set before the root nodes load. PostbackCheck then builds the tree in both branches.
    ''' </summary>
    Public Sub LoadTree() 'Load just the Roots

        If Me.ViewState(Me.ClientID & "_reportid") Is Nothing Then 'Not Bound to a report, just load the root items
            PostbackCheck()
        Else
            Dim myConnection As New SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
            Dim myCommand As New SqlCommand
            Dim myReader As SqlDataReader = Nothing
            myConnection = New SqlConnection(CType(Application("SQLConnectionString"), String))
            myCommand.CommandText = "dbo.[ReportLocationGet]"
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Connection = myConnection
            Dim paramid As SqlParameter
            paramid = myCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            ' The report ID is read from the same ViewState key as ReportID and must be a valid
            ' Guid string.
            paramid.Value = New System.Guid(Me.ViewState(Me.ClientID & "_reportid").ToString)

            Try
                myConnection.Open()
                myReader = myCommand.ExecuteReader()
                If myReader.Read Then
                    ' A null fk_Location leaves the display and the value as they were.
                    If Not myReader("fk_Location") Is DBNull.Value Then
                        Me.lblLocation.Text = CStr(myReader("FullString"))
                        Me.tbLocation.Text = CStr(myReader("FullString"))

                        ' The value comes from the "fk_" & TableName column, not from fk_Location,
                        ' which is only tested for null.
                        Me.SelectedValue = CInt(myReader("fk_" & Me.TableName))
                    End If
                Else
                    'Otherwise show the user that no location is selected
                    Me.lblLocation.Text = ""
                    Me.tbLocation.Text = ""
                    ' A positive value already present is kept; 0 or less is normalised to -1.
                    If Me.SelectedValue < 1 Then Me.SelectedValue = -1
                End If
                myReader.Close()
                myConnection.Close()
                ' ParentItem is taken from JalteNor.HierarchialParentItem.GetLocationByReport for
                ' this report. An SqlException earlier in the block skips this assignment.
                Dim pi As New JalteNor.HierarchialParentItem
                Me.ParentItem = pi.GetLocationByReport(New Guid(Me.ReportID), Me.Parent.Page)
            Catch SQLexc As SqlException
            Finally
                ' Close is repeated here so the reader and connection are released whichever way
                ' the block ends; closing an already closed reader or connection is allowed.
                If Not myReader Is Nothing Then myReader.Close()
                myConnection.Close()
            End Try
            PostbackCheck()
        End If

    End Sub

    ''' <summary>
    ''' Fills a table of nodes for the current TableName and ParentItem with the top-level flag off,
    ''' using the same procedure as the tree loaders.
    ''' </summary>
    Private Function GetNodeData() As DataTable
        Dim myConnection As New System.Data.SqlClient.SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim myCommand As New SqlClient.SqlCommand
        Dim myTable As New DataTable("TreeTable")
        With myCommand
            .Connection = myConnection
            .CommandText = "dbo.[TreeLoadRootNodes]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentItem", SqlDbType.Int, 4)
            .Parameters.Add("UseTopLevel", SqlDbType.Bit, 1)

            'Add parameters
            .Parameters(0).Value = Me.TableName
            .Parameters(1).Value = Me.ParentItem
            .Parameters(2).Value = False

            Dim myAdapter As New SqlClient.SqlDataAdapter(myCommand)
            myAdapter.Fill(myTable)
        End With

        Return myTable
    End Function

    ''' <summary>
    ''' Uses a single procedure call. It first adds a "NO SELECTION" node with value "-1", then one
    ''' node per returned row. Rows with HasChildren above 0 get ServerSideCallBack, so expanding
    ''' them raises NodeExpand.
    ''' </summary>
    Private Sub LoadRootNodes(ByVal aParentId As Integer, ByVal UseTopLevel As Boolean) 'Load just the Roots

        Dim myConnection As New System.Data.SqlClient.SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim myCommand As New SqlClient.SqlCommand
        Dim myTable As New DataTable("TreeTable")
        Dim myRow As DataRow
        If aParentId <= 0 Then 'Use Locations as a default table
            aParentId = 1
        End If

        With myCommand
            .Connection = myConnection
            .CommandText = "dbo.[TreeLoadRootNodes]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentID", SqlDbType.Int, 4)
            .Parameters.Add("@UseTopLevel", SqlDbType.Bit, 1)

            'Add parameters
            .Parameters(0).Value = Me.TableName
            .Parameters(1).Value = aParentId
            .Parameters(2).Value = UseTopLevel

            Dim myAdapter As New SqlClient.SqlDataAdapter(myCommand)
            myAdapter.Fill(myTable)
            Dim dummyNode As New RadTreeNode
            dummyNode.Text = "NO SELECTION"
            dummyNode.Value = "-1"
            dummyNode.Category = "Root"
            RadTreeView1.Nodes.Add(dummyNode)

            ' The node template's Label2 shows the name and Label3 the abbreviation; the
            ' placeholder node has no abbreviation.
            Dim mylabel As Label = dummyNode.FindControl("Label2")
            Dim mylabel2 As Label = dummyNode.FindControl("Label3")

            mylabel.Text = dummyNode.Text
            mylabel2.Text = ""

            'Step1: add the first root node
            For Each myRow In myTable.Rows

                Dim startNode As New RadTreeNode
                ' A null name leaves the node text empty, but the node is still added with its
                ' key.
                If myRow(Me.TableName) Is DBNull.Value = False Then
                    startNode.Text = CType(myRow(Me.TableName), String)
                End If
                ' The key goes through Integer before ToString, so the value is a plain integer
                ' string that numeric Ajax arguments and FindNodeByValue can match.
                startNode.Value = CType(myRow("pk_" & Me.TableName), Integer).ToString
                startNode.Category = "Root"
                If CType(myRow("HasChildren"), Integer) > 0 Then
                    startNode.ExpandMode = Telerik.WebControls.ExpandMode.ServerSideCallBack
                End If
                RadTreeView1.Nodes.Add(startNode)
                Dim mylabel3 As Label = startNode.FindControl("Label2")
                Dim mylabel4 As Label = startNode.FindControl("Label3")


                mylabel3.Text = startNode.Text
                If myRow("abbreviation") Is DBNull.Value = False Then
                    mylabel4.Text = CType(myRow("abbreviation"), String)
                Else
                    mylabel4.Text = ""
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Calls the same procedure with the node's own value as the parent and the top-level flag off.
    ''' </summary>
    Private Sub LoadChildNodes(ByVal Anode As Telerik.WebControls.RadTreeNode)

        Dim myConnection As New System.Data.SqlClient.SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim myCommand As New SqlClient.SqlCommand
        Dim myTable As New DataTable("TreeTable")
        Dim myRow As DataRow

        With myCommand
            .Connection = myConnection
            .CommandText = "dbo.[TreeLoadRootNodes]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@TableName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentID", SqlDbType.Int, 4)
            .Parameters.Add("@UseTopLevel", SqlDbType.Bit, 1)

            'Add parameters
            .Parameters(0).Value = Me.TableName
            .Parameters(1).Value = Anode.Value
            .Parameters(2).Value = False

            Dim myAdapter As New SqlClient.SqlDataAdapter(myCommand)
            myAdapter.Fill(myTable)

            ' Existing children are cleared first, so expanding the same node again does not
            ' duplicate them.
            Anode.Nodes.Clear()

            'Step1: add the first root node
            For Each myRow In myTable.Rows

                Dim startNode As New RadTreeNode
                startNode.Text = CType(myRow(Me.TableName), String)
                startNode.Value = CType(myRow("pk_" & Me.TableName), Integer).ToString
                startNode.Category = "Root"
                If CType(myRow("HasChildren"), Integer) > 0 Then
                    startNode.ExpandMode = Telerik.WebControls.ExpandMode.ServerSideCallBack
                End If
                Anode.Nodes.Add(startNode)
                Dim mylabel As Label = startNode.FindControl("Label2")
                Dim mylabel2 As Label = startNode.FindControl("Label3")

                ' Only nodes whose template supplies the labels get their name and abbreviation
                ' filled in.
                If Not mylabel Is Nothing Then
                    mylabel.Text = startNode.Text
                    If myRow("abbreviation") Is DBNull.Value = False Then
                        mylabel2.Text = CType(myRow("abbreviation"), String)
                    Else
                        mylabel2.Text = ""
                    End If
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' On a found row, SelectedValue becomes the returned key and both text fields the FullString,
    ''' or empty if it is null; with no row, both are cleared and the value set to -1. Callers
    ''' therefore see a value normalised by the database.
    ''' </summary>
    Public Sub GetLocationPathByValue(ByVal Value As Integer)

        Dim myConnection As New System.Data.SqlClient.SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim myCommand As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader = Nothing
        myConnection = New SqlConnection(CType(Application("SQLConnectionString"), String))

        myCommand.CommandText = "dbo.[LocationGet]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = myConnection

        Dim paramid As SqlParameter
        paramid = myCommand.Parameters.Add(New SqlParameter("@fk_location", SqlDbType.Int, 4))

        Dim paramtablename As SqlParameter
        paramtablename = myCommand.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))

        paramid.Value = Value
        paramtablename.Value = Me.TableName

        Try
            myConnection.Open()
            myReader = myCommand.ExecuteReader()

            If myReader.Read Then
                If Not myReader("pk_" & Me.TableName) Is DBNull.Value Then
                    Me.SelectedValue = CInt(myReader("pk_" & Me.TableName))
                    ' IIf evaluates both of its arguments, and here both are plain reads of the
                    ' same column.
                    Me.lblLocation.Text = IIf(myReader("FullString") Is DBNull.Value, "", myReader("FullString"))
                    Me.tbLocation.Text = IIf(myReader("FullString") Is DBNull.Value, "", myReader("FullString"))
                End If
            Else
                'Otherwise show the user that no location is selected
                Me.lblLocation.Text = ""
                Me.SelectedValue = -1
                Me.tbLocation.Text = ""
            End If
        Catch SQLexc As SqlException
        Finally
            If Not myReader Is Nothing Then myReader.Close()
            myConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Looks the row up by its abbreviation quick code (up to 20 characters). A match sets the
    ''' value and, through Text, both path fields; no match clears them and the quick-code box.
    ''' </summary>
    Private Sub GetQuickCodeItem(ByVal QuickCode As String)

        Dim myConnection As New SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim myCommand As New SqlCommand
        Dim myReader As SqlDataReader
        myConnection = New SqlConnection(CType(Application("SQLConnectionString"), String))
        myCommand.CommandText = "dbo.[TreeGetItemByQuickCode]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = myConnection

        Dim paramTableName As SqlParameter
        paramTableName = myCommand.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))
        Dim paramQuickCode As SqlParameter
        paramQuickCode = myCommand.Parameters.Add(New SqlParameter("@AbrvQuickCode", SqlDbType.VarChar, 20))

        paramTableName.Value = Me.TableName
        paramQuickCode.Value = QuickCode

        Try
            myConnection.Open()

            myReader = myCommand.ExecuteReader()
            ' The result of Read is not checked; HasRows decides the branch, and when rows exist
            ' Read has already moved to the first one.
            myReader.Read()
            If myReader.HasRows = True Then
                Me.SelectedValue = CInt(myReader("pk_" & TableName))
                Me.Text = CStr(myReader("FullString"))
            Else
                Me.SelectedValue = -1
                Me.Text = ""
                Me.TextBox1.Text = ""
            End If

            myReader.Close()
            myConnection.Close()
            ' Runs after this connection is closed and opens its own, so the path shown always
            ' comes from LocationGet, even after a miss with -1.
            GetLocationPathByValue(Me.SelectedValue)
        Catch SQLexc As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Queues a script that the client runs when the Radajaxpanel3 Ajax response arrives; VB names
    ''' are case-insensitive, so RadAjaxPanel3 is the same panel.
    ''' </summary>
    Public Sub AddResponseScript(ByVal script As String)

        RadAjaxPanel3.ResponseScripts.Add(script)

    End Sub


End Class
