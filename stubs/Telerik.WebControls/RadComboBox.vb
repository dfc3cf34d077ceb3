' Stand-in for Telerik.WebControls.RadComboBox: a drop-down list of RadComboBoxItems rendered as a
' plain <select>. Items (with their selection) are kept in view state, the posted choice is read
' back through IPostBackDataHandler and raises SelectedIndexChanged, AutoPostBack posts the page
' when the choice changes, and DataSource/DataTextField/DataValueField fill the items on DataBind.
<ParseChildren(True), PersistChildren(False), ValidationProperty("SelectedValue")>
Public Class RadComboBox
    Inherits WebControl
    Implements IPostBackDataHandler

    Private ReadOnly _items As New RadComboBoxItemCollection()
    Private _dataSource As Object
    Private _pendingValue As String

    Public Event SelectedIndexChanged As EventHandler

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Select)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Items() As RadComboBoxItemCollection
        Get
            Return _items
        End Get
    End Property

#Region "Settings kept in view state"
    Private Function GetString(ByVal key As String) As String
        Return CStr(ViewState(key))
    End Function

    Public Property AutoPostBack() As Boolean
        Get
            Return ViewState("AutoPostBack") IsNot Nothing AndAlso CBool(ViewState("AutoPostBack"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("AutoPostBack") = value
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

    ' Name of a client function called when the list is about to open (on mouse down).
    Public Property OnClientDropDownOpening() As String
        Get
            Return GetString("OnClientDropDownOpening")
        End Get
        Set(ByVal value As String)
            ViewState("OnClientDropDownOpening") = value
        End Set
    End Property

    ' Name of a client function called after the choice changed.
    Public Property OnClientSelectedIndexChanged() As String
        Get
            Return GetString("OnClientSelectedIndexChanged")
        End Get
        Set(ByVal value As String)
            ViewState("OnClientSelectedIndexChanged") = value
        End Set
    End Property

    ''' <summary>
    ''' Only kept in view state; no skin is loaded from this path, unlike Telerik's combo box, which
    ''' loads its skin files from it.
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

#Region "Selection"
    Public Property SelectedIndex() As Integer
        Get
            For i As Integer = 0 To _items.Count - 1
                If _items(i).Selected Then Return i
            Next
            ' Like a <select>, the first entry shows when none is chosen.
            Return If(_items.Count > 0, 0, -1)
        End Get
        Set(ByVal value As Integer)
            For i As Integer = 0 To _items.Count - 1
                _items(i).Selected = (i = value)
            Next
            _pendingValue = Nothing
        End Set
    End Property

    Public ReadOnly Property SelectedItem() As RadComboBoxItem
        Get
            Dim index As Integer = SelectedIndex
            If index < 0 Then Return Nothing
            Return _items(index)
        End Get
    End Property

    ' The value of the chosen item; setting a value that no item has yet is applied once items
    ' with it are added.
    Public Property SelectedValue() As String
        Get
            Dim item As RadComboBoxItem = SelectedItem
            If item Is Nothing Then Return If(_pendingValue, "")
            Return item.Value
        End Get
        Set(ByVal value As String)
            If Not SelectValue(value) Then _pendingValue = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return SelectedValue
        End Get
        Set(ByVal value As String)
            SelectedValue = value
        End Set
    End Property

    ' The text of the chosen item; setting it chooses the item with that text.
    Public Property Text() As String
        Get
            Dim item As RadComboBoxItem = SelectedItem
            If item Is Nothing Then Return If(CStr(ViewState("Text")), "")
            Return item.Text
        End Get
        Set(ByVal value As String)
            Dim item As RadComboBoxItem = _items.FindItemByText(value)
            If item IsNot Nothing Then
                SelectedIndex = _items.IndexOf(item)
            Else
                ' A text that matches no item is kept, but Text returns it only while the list is
                ' empty, because SelectedIndex falls back to the first item; Telerik's combo box
                ' returns the text set here.
                ViewState("Text") = value
            End If
        End Set
    End Property

    Private Function SelectValue(ByVal value As String) As Boolean
        Dim item As RadComboBoxItem = _items.FindItemByValue(value)
        If item Is Nothing Then Return False
        SelectedIndex = _items.IndexOf(item)
        Return True
    End Function

    Private Sub ApplyPendingValue()
        If _pendingValue IsNot Nothing AndAlso SelectValue(_pendingValue) Then _pendingValue = Nothing
    End Sub

    Public Function FindItemByValue(ByVal value As String) As RadComboBoxItem
        Return _items.FindItemByValue(value)
    End Function

    Public Function FindItemByText(ByVal text As String) As RadComboBoxItem
        Return _items.FindItemByText(text)
    End Function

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
        _items.Clear()
        Dim data As Object = _dataSource
        If TypeOf data Is IListSource Then data = CType(data, IListSource).GetList()
        If TypeOf data Is System.Data.DataSet AndAlso CType(data, System.Data.DataSet).Tables.Count > 0 Then data = CType(data, System.Data.DataSet).Tables(0).DefaultView
        For Each dataItem As Object In CType(data, IEnumerable)
            Dim text As String = FieldText(dataItem, DataTextField)
            Dim value As String = FieldText(dataItem, DataValueField)
            If String.IsNullOrEmpty(DataTextField) Then text = value
            If String.IsNullOrEmpty(DataValueField) Then value = text
            _items.Add(New RadComboBoxItem(text, value))
        Next
        ApplyPendingValue()
    End Sub

    Private Shared Function FieldText(ByVal dataItem As Object, ByVal field As String) As String
        If String.IsNullOrEmpty(field) Then Return Convert.ToString(dataItem)
        Return Convert.ToString(DataBinder.GetPropertyValue(dataItem, field))
    End Function
#End Region

#Region "View state"
    Protected Overrides Function SaveViewState() As Object
        Dim texts As New ArrayList()
        Dim values As New ArrayList()
        Dim selected As New ArrayList()
        For Each item As RadComboBoxItem In _items
            texts.Add(item.Text)
            values.Add(item.Value)
            selected.Add(item.Selected)
        Next
        Return New Object() {MyBase.SaveViewState(), texts, values, selected}
    End Function

    Protected Overrides Sub LoadViewState(ByVal savedState As Object)
        Dim state As Object() = TryCast(savedState, Object())
        If state Is Nothing Then
            MyBase.LoadViewState(savedState)
            Return
        End If
        MyBase.LoadViewState(state(0))
        Dim texts As ArrayList = CType(state(1), ArrayList)
        Dim values As ArrayList = CType(state(2), ArrayList)
        Dim selected As ArrayList = CType(state(3), ArrayList)
        _items.Clear()
        For i As Integer = 0 To texts.Count - 1
            Dim item As New RadComboBoxItem(CStr(texts(i)), CStr(values(i)))
            item.Selected = CBool(selected(i))
            _items.Add(item)
        Next
    End Sub
#End Region

#Region "Postback"
    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Dim posted As String = postCollection(postDataKey)
        If posted Is Nothing Then Return False
        ' The options carry the items' values; the chosen item keeps its place when values repeat.
        Dim current As RadComboBoxItem = SelectedItem
        If current IsNot Nothing AndAlso current.Value = posted Then Return False
        Return SelectValue(posted)
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        OnSelectedIndexChanged(EventArgs.Empty)
    End Sub

    Protected Overridable Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub
#End Region

#Region "Rendering"
    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        ApplyPendingValue()
        If Page IsNot Nothing Then Page.RegisterRequiresPostBack(Me)
    End Sub

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
        If Not IsEnabled Then writer.AddAttribute(HtmlTextWriterAttribute.Disabled, "disabled")
        Dim onChange As String = ""
        If Not String.IsNullOrEmpty(OnClientSelectedIndexChanged) Then
            onChange = "if(typeof " & OnClientSelectedIndexChanged & "=='function')" & OnClientSelectedIndexChanged & "(this,this.options[this.selectedIndex]);"
        End If
        If AutoPostBack AndAlso Page IsNot Nothing Then
            onChange &= "setTimeout(function(){" & Page.ClientScript.GetPostBackEventReference(Me, "") & "},0);"
        End If
        If onChange <> "" Then writer.AddAttribute(HtmlTextWriterAttribute.Onchange, onChange)
        If Not String.IsNullOrEmpty(OnClientDropDownOpening) Then
            ' The handler runs on every mouse down on the list, including the one that closes it,
            ' and its return value is ignored, so it cannot cancel the opening as Telerik's client
            ' event can.
            writer.AddAttribute("onmousedown", "if(typeof " & OnClientDropDownOpening & "=='function')" & OnClientDropDownOpening & "(this);")
        End If
        MyBase.AddAttributesToRender(writer)
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        Dim selected As Integer = SelectedIndex
        For i As Integer = 0 To _items.Count - 1
            writer.WriteBeginTag("option")
            writer.WriteAttribute("value", _items(i).Value)
            If i = selected Then writer.WriteAttribute("selected", "selected")
            writer.Write(HtmlTextWriter.TagRightChar)
            writer.WriteEncodedText(_items(i).Text)
            writer.WriteEndTag("option")
        Next
    End Sub
#End Region
End Class
