' Stand-in for Telerik.WebControls.RadGrid: a data grid rendered as a plain <table>.
' - DataSource + DataBind make a GridItem (a TableRow) per row, with the columns of
'   MasterTableView.Columns (GridBoundColumn, GridTemplateColumn, GridEditCommandColumn) or, with
'   none declared, one bound column per data field; ItemDataBound is raised for each item, the
'   header (ShowHeader) and footer (ShowFooter) included.
' - The rows are rebuilt from view state on postback, so templates keep their posted values.
' - Edit/Update/Cancel buttons raise ItemCommand and EditCommand/UpdateCommand/CancelCommand;
'   Edit puts the row in edit mode (EditItemTemplate) for the next DataBind, Update and Cancel
'   end it (before their handlers run, which rebind).
' - MasterTableView.DataKeyValues(itemIndex)(name) gives the DataKeyNames values of a row.
' There are no detail tables, so DetailTableDataBind is never raised; grouping is not done.
<ParseChildren(True), PersistChildren(False)>
Public Class RadGrid
    Inherits WebControl
    Implements INamingContainer

    Private ReadOnly _masterTableView As New GridTableView()
    Private _dataSource As Object
    Private _table As Table

    Public Event ItemDataBound As GridItemEventHandler
    Public Event ItemCommand As GridCommandEventHandler
    Public Event EditCommand As GridCommandEventHandler
    Public Event UpdateCommand As GridCommandEventHandler
    Public Event CancelCommand As GridCommandEventHandler
    Public Event DetailTableDataBind As GridDetailTableDataBindEventHandler
    Public Event DataBound As EventHandler

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property MasterTableView() As GridTableView
        Get
            Return _masterTableView
        End Get
    End Property

    Public Property DataSource() As Object
        Get
            Return _dataSource
        End Get
        Set(ByVal value As Object)
            _dataSource = value
        End Set
    End Property

    Public Property ShowHeader() As Boolean
        Get
            Return ViewState("ShowHeader") Is Nothing OrElse CBool(ViewState("ShowHeader"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("ShowHeader") = value
        End Set
    End Property

    Public Property ShowFooter() As Boolean
        Get
            Return ViewState("ShowFooter") IsNot Nothing AndAlso CBool(ViewState("ShowFooter"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("ShowFooter") = value
        End Set
    End Property

    Public Property AutoGenerateColumns() As Boolean
        Get
            Return ViewState("AutoGenerateColumns") Is Nothing OrElse CBool(ViewState("AutoGenerateColumns"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("AutoGenerateColumns") = value
        End Set
    End Property

    ' Index of the data item in edit mode, -1 for none.
    Public Property EditIndex() As Integer
        Get
            If ViewState("EditIndex") Is Nothing Then Return -1
            Return CInt(ViewState("EditIndex"))
        End Get
        Set(ByVal value As Integer)
            ViewState("EditIndex") = value
        End Set
    End Property

#Region "Building the rows"
    Public Overrides Sub DataBind()
        OnDataBinding(EventArgs.Empty)
        Controls.Clear()
        ClearChildViewState()
        CreateControlHierarchy(True)
        ChildControlsCreated = True
        RaiseEvent DataBound(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub LoadViewState(ByVal savedState As Object)
        MyBase.LoadViewState(savedState)
        Dim keys As ArrayList = CType(ViewState("DataKeys"), ArrayList)
        If keys IsNot Nothing Then
            _masterTableView.DataKeyValues.Clear()
            For Each key As Hashtable In keys
                _masterTableView.DataKeyValues.Add(key)
            Next
        End If
    End Sub

    Protected Overrides Sub CreateChildControls()
        Controls.Clear()
        If ViewState("RowCount") IsNot Nothing Then CreateControlHierarchy(False)
    End Sub

    Private Function DataRows() As IEnumerable
        Dim data As Object = _dataSource
        If data Is Nothing Then Return New Object() {}
        If TypeOf data Is System.Data.DataSet AndAlso CType(data, System.Data.DataSet).Tables.Count > 0 Then data = CType(data, System.Data.DataSet).Tables(0)
        If TypeOf data Is IListSource Then data = CType(data, IListSource).GetList()
        Return CType(data, IEnumerable)
    End Function

    ' The columns: those declared, else one per field of the data (kept in view state).
    Private Function BuildColumns(ByVal rows As List(Of Object)) As List(Of GridColumn)
        Dim columns As New List(Of GridColumn)(_masterTableView.Columns)
        If columns.Count = 0 AndAlso AutoGenerateColumns AndAlso _masterTableView.AutoGenerateColumns Then
            Dim fields As ArrayList = CType(ViewState("AutoFields"), ArrayList)
            If rows IsNot Nothing Then
                fields = New ArrayList()
                If rows.Count > 0 Then
                    For Each prop As PropertyDescriptor In TypeDescriptor.GetProperties(rows(0))
                        fields.Add(prop.Name)
                    Next
                End If
                ViewState("AutoFields") = fields
            End If
            If fields IsNot Nothing Then
                For Each field As String In fields
                    columns.Add(New GridBoundColumn() With {.DataField = field, .HeaderText = field})
                Next
            End If
        End If
        Return columns
    End Function

    Private Sub CreateControlHierarchy(ByVal useDataSource As Boolean)
        Dim rows As List(Of Object) = Nothing
        Dim rowCount As Integer
        If useDataSource Then
            rows = New List(Of Object)
            For Each row As Object In DataRows()
                rows.Add(row)
            Next
            rowCount = rows.Count
            ViewState("RowCount") = rowCount
            _masterTableView.SetDataKeys(rows)
            ViewState("DataKeys") = New ArrayList(_masterTableView.DataKeyValues)
        Else
            rowCount = CInt(ViewState("RowCount"))
        End If
        Dim columns As List(Of GridColumn) = BuildColumns(rows)

        _table = New Table()
        _table.CellSpacing = 0
        Controls.Add(_table)
        If ShowHeader Then
            AddItem(New GridItem(GridItemType.Header, -1), columns, Nothing, useDataSource)
        End If
        For i As Integer = 0 To rowCount - 1
            Dim type As GridItemType = If(i = EditIndex, GridItemType.EditItem, If(i Mod 2 = 0, GridItemType.Item, GridItemType.AlternatingItem))
            AddItem(New GridItem(type, i), columns, If(rows Is Nothing, Nothing, rows(i)), useDataSource)
        Next
        If ShowFooter Then
            AddItem(New GridItem(GridItemType.Footer, -1), columns, Nothing, useDataSource)
        End If
    End Sub

    Private Sub AddItem(ByVal item As GridItem, ByVal columns As List(Of GridColumn), ByVal dataItem As Object, ByVal useDataSource As Boolean)
        item.ID = If(item.ItemIndex >= 0, "i" & item.ItemIndex, item.ItemType.ToString())
        For Each column As GridColumn In columns
            Dim cell As TableCell = If(item.ItemType = GridItemType.Header, New TableHeaderCell(), New TableCell())
            item.Cells.Add(cell)
            column.InitializeCell(cell, item)
        Next
        _table.Rows.Add(item)
        If useDataSource Then
            item.DataItem = dataItem
            For i As Integer = 0 To columns.Count - 1
                columns(i).BindCell(item.Cells(i), item)
            Next
            item.DataBind()
            RaiseEvent ItemDataBound(Me, New GridItemEventArgs(item))
        End If
    End Sub
#End Region

#Region "Commands"
    Protected Overrides Function OnBubbleEvent(ByVal source As Object, ByVal args As EventArgs) As Boolean
        Dim command As GridCommandEventArgs = TryCast(args, GridCommandEventArgs)
        If command Is Nothing Then Return False
        RaiseEvent ItemCommand(Me, command)
        If command.Canceled Then Return True
        Select Case command.CommandName
            Case GridEditCommandColumn.EditCommandName
                EditIndex = command.Item.ItemIndex
                RaiseEvent EditCommand(Me, command)
            Case GridEditCommandColumn.UpdateCommandName
                ' The row leaves edit mode unless the handler cancels, so a rebind in the handler
                ' already shows it read-only.
                EditIndex = -1
                RaiseEvent UpdateCommand(Me, command)
                If command.Canceled Then EditIndex = command.Item.ItemIndex
            Case GridEditCommandColumn.CancelCommandName
                EditIndex = -1
                RaiseEvent CancelCommand(Me, command)
        End Select
        Return True
    End Function

    Protected Overridable Sub OnDetailTableDataBind(ByVal e As GridDetailTableDataBindEventArgs)
        RaiseEvent DetailTableDataBind(Me, e)
    End Sub
#End Region

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        If _table IsNot Nothing Then _table.RenderControl(writer)
    End Sub
End Class

' The table of a RadGrid: its columns and data keys.
<ParseChildren(True)>
Public Class GridTableView
    Private ReadOnly _columns As New GridColumnCollection()
    Private ReadOnly _dataKeyValues As New List(Of Hashtable)
    Private _dataKeyNames As String() = New String() {}

    <TypeConverter(GetType(StringArrayConverter))>
    Public Property DataKeyNames() As String()
        Get
            Return _dataKeyNames
        End Get
        Set(ByVal value As String())
            _dataKeyNames = If(value, New String() {})
        End Set
    End Property

    Public Property AutoGenerateColumns As Boolean = True

    Public Property DataSource As Object

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Columns() As GridColumnCollection
        Get
            Return _columns
        End Get
    End Property

    ' For each data item (by ItemIndex), its DataKeyNames values by name.
    Public ReadOnly Property DataKeyValues() As List(Of Hashtable)
        Get
            Return _dataKeyValues
        End Get
    End Property

    Friend Sub SetDataKeys(ByVal rows As List(Of Object))
        _dataKeyValues.Clear()
        For Each row As Object In rows
            Dim keys As New Hashtable()
            For Each name As String In _dataKeyNames
                keys(name) = DataBinder.GetPropertyValue(row, name)
            Next
            _dataKeyValues.Add(keys)
        Next
    End Sub
End Class

Public Class GridColumnCollection
    Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
End Class

' A column of a RadGrid.
Public MustInherit Class GridColumn
    Public Property HeaderText As String = ""
    Public Property UniqueName As String = ""

    Friend Overridable Sub InitializeCell(ByVal cell As TableCell, ByVal item As GridItem)
        If item.ItemType = GridItemType.Header Then cell.Text = HttpUtility.HtmlEncode(HeaderText)
    End Sub

    Friend Overridable Sub BindCell(ByVal cell As TableCell, ByVal item As GridItem)
    End Sub
End Class

' Shows one field of the data item.
Public Class GridBoundColumn
    Inherits GridColumn

    Public Property DataField As String = ""
    Public Property DataFormatString As String = ""

    Friend Overrides Sub BindCell(ByVal cell As TableCell, ByVal item As GridItem)
        If item.DataItem Is Nothing OrElse DataField = "" Then Return
        Dim value As Object = DataBinder.GetPropertyValue(item.DataItem, DataField)
        Dim text As String
        If value Is Nothing OrElse IsDBNull(value) Then
            text = ""
        ElseIf DataFormatString <> "" Then
            text = String.Format(DataFormatString, value)
        Else
            text = Convert.ToString(value)
        End If
        cell.Text = If(text = "", "&nbsp;", HttpUtility.HtmlEncode(text))
    End Sub
End Class

' Shows its templates, EditItemTemplate for the row in edit mode.
Public Class GridTemplateColumn
    Inherits GridColumn

    <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridItem))>
    Public Property HeaderTemplate As ITemplate
    <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridItem))>
    Public Property ItemTemplate As ITemplate
    <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridItem))>
    Public Property EditItemTemplate As ITemplate
    <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridItem))>
    Public Property FooterTemplate As ITemplate

    Friend Overrides Sub InitializeCell(ByVal cell As TableCell, ByVal item As GridItem)
        Dim template As ITemplate = Nothing
        Select Case item.ItemType
            Case GridItemType.Header
                template = HeaderTemplate
                If template Is Nothing Then MyBase.InitializeCell(cell, item)
            Case GridItemType.Footer
                template = FooterTemplate
            Case GridItemType.EditItem
                template = If(EditItemTemplate, ItemTemplate)
            Case Else
                template = ItemTemplate
        End Select
        If template IsNot Nothing Then template.InstantiateIn(cell)
    End Sub
End Class

' The Edit button, or Update and Cancel on the row in edit mode.
Public Class GridEditCommandColumn
    Inherits GridColumn

    Public Const EditCommandName As String = "Edit"
    Public Const UpdateCommandName As String = "Update"
    Public Const CancelCommandName As String = "Cancel"

    Public Property EditText As String = "Edit"
    Public Property UpdateText As String = "Update"
    Public Property CancelText As String = "Cancel"

    Friend Overrides Sub InitializeCell(ByVal cell As TableCell, ByVal item As GridItem)
        Select Case item.ItemType
            Case GridItemType.Item, GridItemType.AlternatingItem
                cell.Controls.Add(New LinkButton() With {.ID = "EditButton", .Text = EditText, .CommandName = EditCommandName, .CausesValidation = False})
            Case GridItemType.EditItem
                cell.Controls.Add(New LinkButton() With {.ID = "UpdateButton", .Text = UpdateText, .CommandName = UpdateCommandName})
                cell.Controls.Add(New LiteralControl(" "))
                cell.Controls.Add(New LinkButton() With {.ID = "CancelButton", .Text = CancelText, .CommandName = CancelCommandName, .CausesValidation = False})
            Case Else
                MyBase.InitializeCell(cell, item)
        End Select
    End Sub
End Class

''' <summary>
''' Telerik's GridItemType also has members such as Pager and CommandItem, which this stub leaves
''' out, and no row here is ever given the GroupHeader type.
''' </summary>
Public Enum GridItemType
    Item
    AlternatingItem
    EditItem
    Header
    Footer
    GroupHeader
End Enum

' A row of a RadGrid.
Public Class GridItem
    Inherits TableRow
    Implements INamingContainer, IDataItemContainer

    Private ReadOnly _itemType As GridItemType
    Private ReadOnly _itemIndex As Integer

    Public Sub New(ByVal itemType As GridItemType, ByVal itemIndex As Integer)
        _itemType = itemType
        _itemIndex = itemIndex
    End Sub

    Public ReadOnly Property ItemType() As GridItemType
        Get
            Return _itemType
        End Get
    End Property

    ' Index of the data item, -1 for header and footer.
    Public ReadOnly Property ItemIndex() As Integer
        Get
            Return _itemIndex
        End Get
    End Property

    Public Property DataItem() As Object Implements IDataItemContainer.DataItem

    Public ReadOnly Property DataItemIndex() As Integer Implements IDataItemContainer.DataItemIndex
        Get
            Return _itemIndex
        End Get
    End Property

    Public ReadOnly Property DisplayIndex() As Integer Implements IDataItemContainer.DisplayIndex
        Get
            Return _itemIndex
        End Get
    End Property

    Protected Overrides Function OnBubbleEvent(ByVal source As Object, ByVal args As EventArgs) As Boolean
        Dim command As CommandEventArgs = TryCast(args, CommandEventArgs)
        If command Is Nothing Then Return False
        RaiseBubbleEvent(Me, New GridCommandEventArgs(Me, source, command))
        Return True
    End Function
End Class

Public Class GridItemEventArgs
    Inherits EventArgs

    Private ReadOnly _item As GridItem

    Public Sub New(ByVal item As GridItem)
        _item = item
    End Sub

    Public ReadOnly Property Item() As GridItem
        Get
            Return _item
        End Get
    End Property
End Class

Public Class GridCommandEventArgs
    Inherits CommandEventArgs

    Private ReadOnly _item As GridItem
    Private ReadOnly _commandSource As Object

    Public Sub New(ByVal item As GridItem, ByVal commandSource As Object, ByVal originalArgs As CommandEventArgs)
        MyBase.New(originalArgs)
        _item = item
        _commandSource = commandSource
    End Sub

    Public ReadOnly Property Item() As GridItem
        Get
            Return _item
        End Get
    End Property

    Public ReadOnly Property CommandSource() As Object
        Get
            Return _commandSource
        End Get
    End Property

    Public Property Canceled As Boolean
End Class

Public Class GridDetailTableDataBindEventArgs
    Inherits EventArgs

    Private ReadOnly _detailTableView As GridTableView

    Public Sub New(ByVal detailTableView As GridTableView)
        _detailTableView = detailTableView
    End Sub

    Public ReadOnly Property DetailTableView() As GridTableView
        Get
            Return _detailTableView
        End Get
    End Property

    Public Property Canceled As Boolean
End Class

Public Delegate Sub GridItemEventHandler(ByVal sender As Object, ByVal e As GridItemEventArgs)
Public Delegate Sub GridCommandEventHandler(ByVal source As Object, ByVal e As GridCommandEventArgs)
Public Delegate Sub GridDetailTableDataBindEventHandler(ByVal source As Object, ByVal e As GridDetailTableDataBindEventArgs)
