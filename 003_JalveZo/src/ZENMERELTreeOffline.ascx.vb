' Shows a picker for one hierarchical table, location or violation, as a tree. Rows are loaded
' through stored procedures, and settings are kept in view state keyed by ClientID. On load,
' LoadTree reads the report's current selection and parent when a reportid is in the request.
' PostbackCheck then fetches rows on the first request only, and buildTree nests them into nodes.
' The tree XML goes into a hidden field on every request, and savexml=true returns it as the whole
' response. TableName and the flags must be set before load and pre-render use them.
Imports Telerik.WebControls
Imports ComponentArt.Web.UI
Imports System.Web

Partial Public Class ZENMERELTreeOffline
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Filled from ParentItem at the end of pre-render.
    ''' </summary>
    Protected ParentNodeId As String = String.Empty
    ''' <summary>
    ''' Stays "0" unless the request carries a groupid parameter, read at pre-render.
    ''' </summary>
    Protected strGroupId As String = "0"
    ''' <summary>
    ''' Set at pre-render to TableName followed by "Xml", for example "LocationXml".
    ''' </summary>
    Protected XMLFile As String = String.Empty

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Put user code to initialize the page here
        Dim ds As Data.DataSet = LoadTree()
        ' On postback ds is Nothing, because PostbackCheck returns no data set then, so nodes are
        ' only built on the first request.
        If Not IsPostBack Then buildTree(ds)
        Me.hdnTreeXML.Value = TreeView1.GetXml()
        ' Comparison ignores case. The response is cleared and ended, so pre-render and the rest
        ' of the page never run for this request.
        If Not Request.Params("savexml") Is Nothing Then
            If Request.Params("savexml").ToString.ToUpper = "TRUE" Then
                Response.Clear()
                Response.ClearContent()
                Response.ClearHeaders()
                Response.Write(hdnTreeXML.Value)
                Response.End()
            End If
        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        If Not Request.Params("groupid") Is Nothing Then Me.strGroupId = Request.Params("groupid").ToString
        XMLFile = Me.TableName & "Xml"
        ' Client functions carry the ClientID prefix, so several instances on one page call their
        ' own scripts.
        Me.TextBox1.Attributes.Add("onkeypress", "return " & Me.ClientID & "_onEnter(); return false;")
        TextBox1.AutoPostBack = False
        Me.lblLocation.BorderWidth = "1"
        Me.lblLocation.CssClass = "Edit3d"
        Me.ImageButton1.ImageUrl = "~/Skins/" & Session("skinname") & "/Tree/DropArrow.gif"
        ' Read-only clears the text and removes the image button handlers, so the drop-down cannot
        ' be opened from the browser.
        If Me.IsReadOnly Then
            Me.TextBox1.CssClass = "ReadOnlyFlat"
            Me.TextBox1.Enabled = False
            Me.TextBox1.Text = ""
            Me.ImageButton1.Attributes.Remove("onclick")
            Me.ImageButton1.Attributes.Remove("onkeypress")
        Else
            ' Each handler returns false and cancels bubbling, so a click or key press neither
            ' submits the form nor reaches outer handlers.
            Me.ImageButton1.Attributes.Add("onload", Me.ClientID & "_HideDropDown();return false;")
            Me.ImageButton1.Attributes.Add("onkeypress", Me.ClientID & "_OnImageButtonKeyPress(); window.event.cancelBubble=true; return false;")
            Me.ImageButton1.Attributes.Add("onclick", Me.ClientID & "_OnImageMouseClick(); window.event.cancelBubble=true; return false;")
            Me.TextBox1.Enabled = True
            Me.TextBox1.CssClass = "Edit3d"
        End If

        ' IsRequired defaults to True, so the validator is active unless turned off; it joins this
        ' control's validation group.
        If Not Me.IsRequired Then
            RFV1.Visible = False
        Else
            RFV1.Visible = True
            RFV1.ValidationGroup = Me.ValidationGroup
        End If
        ' Reading ParentItem here stores 1 in view state when no parent was set.
        Me.ParentNodeId = ParentItem
    End Sub

#Region "Treeview Code"
    Public Property TitleText() As String
        Get
            Return Me.lblHeader.Text
        End Get
        Set(ByVal Value As String)
            Me.lblHeader.Text = Value
        End Set
    End Property

#Region "Persistant Data Layer"

    ''' <summary>
    ''' Persisted values use keys prefixed with ClientID, so two instances on a page keep separate
    ''' values. ValidationGroup is the only one with a fixed key.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return CType(Me.ViewState(Me.ClientID & "_tablename"), String)
        End Get
        Set(ByVal Value As String)
            Me.ViewState(Me.ClientID & "_tablename") = Value
        End Set
    End Property

    ''' <summary>
    ''' When unset, the getter writes 1 into view state and returns it, so the tree falls back to
    ''' root 1.
    ''' </summary>
    Public Property ParentItem() As Integer
        Get
            If Not Me.ViewState(Me.ClientID & "_parentitem") Is Nothing Then
                Return CType(Me.ViewState(Me.ClientID & "_parentitem"), Integer)
            End If
            Me.ViewState(Me.ClientID & "_parentitem") = 1
            Return CType(Me.ViewState(Me.ClientID & "_parentitem"), Integer)

        End Get
        Set(ByVal Value As Integer)
            Me.ViewState(Me.ClientID & "_parentitem") = Value
        End Set
    End Property

    ''' <summary>
    ''' When unset, the getter stores and returns -1, meaning nothing is selected.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            If Not Me.ViewState(Me.ClientID & "_selectedvalue") Is Nothing Then
                Return CType(Me.ViewState(Me.ClientID & "_selectedvalue"), Integer)
            End If
            Me.ViewState(Me.ClientID & "_selectedvalue") = -1
            Return CType(Me.ViewState(Me.ClientID & "_selectedvalue"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.ViewState(Me.ClientID & "_selectedvalue") = Value
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            ' Defaults to False when never set.
            If Me.ViewState(Me.ClientID & "_isreadonly") Is Nothing Then Return False
            Return CType(Me.ViewState(Me.ClientID & "_isreadonly"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState(Me.ClientID & "_isreadonly") = Value
        End Set
    End Property

    Public Property IsRequired() As Boolean
        Get
            ' Defaults to True when never set.
            If Me.ViewState(Me.ClientID & "_isrequired") Is Nothing Then Return True
            Return CType(Me.ViewState(Me.ClientID & "_isrequired"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState(Me.ClientID & "_isrequired") = Value
        End Set
    End Property

    Public Property ValidationGroup() As String
        Get
            Return CType(Me.ViewState("validationgroup"), String)
        End Get
        Set(ByVal Value As String)
            Me.ViewState("validationgroup") = Value
        End Set
    End Property
#End Region

    Public Property TBWidth() As System.Web.UI.WebControls.Unit
        Get
            Return Me.lblLocation.Width
        End Get
        Set(ByVal Value As System.Web.UI.WebControls.Unit)
            Me.lblLocation.Width = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return Me.lblLocation.Text
        End Get
        Set(ByVal Value As String)
            ' The setter writes both the label and tbLocation, while the getter reads only the
            ' label.
            Me.lblLocation.Text = Value
            Me.tbLocation.Text = Value
        End Set
    End Property

    Public Property ReportID() As String
        Get
            Return CType(Me.ViewState(Me.ClientID & "_reportid"), String)
        End Get
        Set(ByVal Value As String)
            Me.ViewState(Me.ClientID & "_reportid") = Value
        End Set
    End Property

    Public Property GroupID() As Integer
        Get
            If Not Me.ViewState(Me.ClientID & "_groupid") Is Nothing Then Return CType(Me.ViewState(Me.ClientID & "_groupid"), Integer)
            ' Returns -1 when unset, without storing it.
            Return -1
        End Get
        Set(ByVal Value As Integer)
            Me.ViewState(Me.ClientID & "_groupid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Without a reportid the method just loads the rows. With one, it calls the table's report
    ''' procedure to recover the current selection and parent. Any other table name skips the
    ''' database read.
    ''' </summary>
    Private Function LoadTree() As Data.DataSet

        Dim objReportCon As SqlClient.SqlConnection
        Dim objReportCmd As SqlClient.SqlCommand
        Dim Category As Integer
        If Not Request.Params("reportid") Is Nothing Then
            objReportCon = New SqlClient.SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
            objReportCmd = New SqlClient.SqlCommand
            objReportCon = New SqlClient.SqlConnection(Application("SQLConnectionString"))

            If TableName.ToUpper = "LOCATION" Then
                objReportCmd.CommandText = "dbo.[ReportLocationGet]"
            ElseIf TableName.ToUpper = "VIOLATION" Then
                objReportCmd.CommandText = "dbo.[ReportViolationGet]"
            Else
                Return PostbackCheck()
            End If

            objReportCmd.CommandType = CommandType.StoredProcedure
            objReportCmd.Connection = objReportCon

            objReportCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            ' The reportid must be a GUID string, or the Guid constructor throws before the query
            ' runs.
            objReportCmd.Parameters(0).Value = New Guid(Request.Params("reportid").ToString)

            Dim objReportReader As SqlClient.SqlDataReader = Nothing
            Try
                objReportCon.Open()
                objReportReader = objReportCmd.ExecuteReader()
                ' Violation reads two result sets. The first row's fk_Statute becomes
                ' SelectedValue, and the first column of the second set is the category later used
                ' as ParentItem.
                If TableName.ToUpper = "VIOLATION" Then
                    If objReportReader.Read Then
                        If Not objReportReader("fk_Statute") Is DBNull.Value Then
                            SelectedValue = CInt(objReportReader("fk_Statute"))
                        End If
                        objReportReader.NextResult()
                        objReportReader.Read()
                        If Not objReportReader(0) Is DBNull.Value Then
                            Category = CInt(objReportReader(0))
                        End If

                    Else
                        ' Only values below 1 are reset, so a stored 0 becomes -1 while 7 stays 7.
                        Select Case SelectedValue
                            Case Is < 1
                                SelectedValue = -1
                        End Select

                        ' The category is still read when the report has no statute row.
                        objReportReader.NextResult()
                        objReportReader.Read()
                        If Not objReportReader(0) Is DBNull.Value Then
                            Category = CInt(objReportReader(0))
                        End If
                    End If
                ElseIf TableName.ToUpper = "LOCATION" Then
                    If objReportReader.Read Then
                        If Not objReportReader("fk_Location") Is DBNull.Value Then
                            SelectedValue = CInt(objReportReader("fk_" & TableName))
                        End If
                    Else
                        Select Case SelectedValue
                            Case Is < 1
                                SelectedValue = -1
                        End Select

                    End If
                End If
                objReportReader.Close()
                objReportCon.Close()
                If TableName.ToUpper = "location".ToUpper Then
                    ' For locations the parent is looked up by report id through
                    ' HierarchialParentItem.
                    ParentItem = New JalteNor.HierarchialParentItem().GetLocationByReport(New Guid(Request.Params("reportid").ToString), Me.Parent.Page)
                End If
                If TableName.ToUpper = "violation".ToUpper Then
                    ParentItem = Category
                End If
                ' A null category leaves Category at 0, so ParentItem would be 0; this turns it
                ' into root 1.
                If ParentItem = 0 Then ParentItem = 1

            Catch excp As SqlClient.SqlException
            Finally
                ' SQL errors are caught and ignored. SelectedValue and ParentItem keep their
                ' earlier or default values, and the tree still loads.
                If Not objReportReader Is Nothing Then objReportReader.Close()
                objReportCon.Close()
            End Try
            Return PostbackCheck()
        Else
            Return PostbackCheck()
        End If

    End Function
    ''' <summary>
    ''' Returns Nothing on postback. A parent above 1 requests top-level loading of that branch.
    ''' </summary>
    Private Function PostbackCheck() As Data.DataSet
        If Not Page.IsPostBack Then
            If ParentItem > 1 Then
                Return LoadRootNodes(ParentItem, True)
            Else
                Return LoadRootNodes(ParentItem)
            End If
        End If
    End Function
    Private Function LoadRootNodes(ByVal aParentId As Integer, Optional ByVal UseTopLevel As Boolean = False) As Data.DataSet
        Dim dbConnection As New System.Data.SqlClient.SqlConnection(CType(Me.Page.Application("SQLConnectionString"), String))
        Dim dbCmd As New System.Data.SqlClient.SqlCommand
        Dim DataTable As New DataTable("TreeTable")
        Dim DataSet As New DataSet

        ' Zero or negative parents fall back to root 1, so the procedure always gets a parent.
        If aParentId <= 0 Then aParentId = 1

        With dbCmd
            .Connection = dbConnection
            .CommandText = "dbo.[HierarchicalTABLEListLoadUser]"
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@TABLEName", SqlDbType.VarChar, 50)
            .Parameters.Add("@ParentNode", SqlDbType.Int)
            .Parameters.Add("@IsInactive", SqlDbType.Bit, 0)


            .Parameters(0).Value = Me.TableName

            If aParentId <> 0 Then .Parameters(1).Value = aParentId


            ' Inactive rows are not requested.
            .Parameters(2).Value = False

        End With
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(dbCmd)


        ' Fill opens the closed connection itself and closes it again afterwards.
        DataAdapter.Fill(DataSet)

        Return DataSet

    End Function
    Private Sub buildTree(ByVal ds As DataSet)
        ' Links each row's ParentID to another row's ID in table 0. The result needs ID and
        ' ParentID columns, and ID values must be unique for the relation to be added.
        ds.Relations.Add("NodeRelation", ds.Tables(0).Columns("ID"), ds.Tables(0).Columns("ParentID"))

        Dim dbRow As Data.DataRow
        Dim strXML As String = ds.GetXml()

        For Each dbRow In ds.Tables(0).Rows
            ' Top nodes are rows with no ParentID. With ParentItem 1 every such row is added. With
            ' ParentItem 5 only the row whose ID is 5 is added, together with its descendants.
            If dbRow.IsNull("ParentID") And (dbRow("ID").ToString = (ParentItem.ToString) Or ParentItem.ToString = "1") Then
                Dim NodeObj As ComponentArt.Web.UI.TreeViewNode
                Dim FineAmount As Double
                If TableName.ToUpper = "VIOLATION" Then
                    ' Only violations read FineAmount, so other tables need no such column. A null
                    ' or blank fine becomes 0.
                    If dbRow("FineAmount") Is DBNull.Value Or dbRow("FineAmount").ToString.Trim = "" Then
                        FineAmount = 0
                    Else
                        FineAmount = dbRow("FineAmount")
                    End If
                    NodeObj = CreateNode(dbRow("Item").ToString, dbRow("Abbrev").ToString, FineAmount, dbRow("ID").ToString)
                Else
                    NodeObj = CreateNode(dbRow("Item").ToString, dbRow("Abbrev").ToString, 0, dbRow("ID").ToString)
                End If
                TreeView1.Nodes.Add(NodeObj)
                PopulateSubTree(dbRow, NodeObj)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks depth-first through the relation, adding each child under its parent node and then
    ''' recursing into that child's own children.
    ''' </summary>
    Private Sub PopulateSubTree(ByVal dbRow As DataRow, ByVal node As ComponentArt.Web.UI.TreeViewNode)
        Dim foundRow As DataRow
        Dim NodeObj As ComponentArt.Web.UI.TreeViewNode
        Dim FineAmount As Double
        For Each foundRow In dbRow.GetChildRows("NodeRelation")
            If TableName.ToUpper = "VIOLATION" Then
                If foundRow("FineAmount") Is DBNull.Value Or foundRow("FineAmount").ToString.Trim = "" Then
                    FineAmount = 0
                Else
                    FineAmount = foundRow("FineAmount")
                End If
                NodeObj = CreateNode(foundRow("Item").ToString, foundRow("Abbrev").ToString, FineAmount, foundRow("ID").ToString)
            Else

                NodeObj = CreateNode(foundRow("Item").ToString, foundRow("Abbrev").ToString, 0, foundRow("ID").ToString)
            End If
            node.Nodes.Add(NodeObj)
            PopulateSubTree(foundRow, NodeObj)
        Next
    End Sub

    ''' <summary>
    ''' ID is an Integer, so the string IDs passed by callers are converted and must be numeric.
    ''' </summary>
    Private Function CreateNode(ByVal text As String, ByVal Abbrev As String, ByVal FineAmount As Double, ByVal ID As Integer) As ComponentArt.Web.UI.TreeViewNode

        Dim node As New ComponentArt.Web.UI.TreeViewNode

        ' Nodes render through the client template named AdminNodeTemplate.
        node.ClientTemplateId = "AdminNodeTemplate"
        node.Text = text
        node.ID = ID
        node.Attributes.Add("Abbrev", Abbrev)
        ' The fine is formatted with two decimals, so 12.5 becomes "12.50" and a missing fine
        ' becomes "0.00".
        node.Attributes.Add("FineAmount", FineAmount.ToString("0.00"))
        node.Attributes.Add("ID", ID)

        Return node

    End Function

#End Region


End Class
