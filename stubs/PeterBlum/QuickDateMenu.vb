' Stand-in for PeterBlum.PetersDatePackage.QuickDateMenu: renders its items as a plain <select>
' that posts the form when changed. The chosen item's range is written into the DateTextBox
' named by xDateTextBoxControlID and into that box's range end box (xRangeEndControlID); All
' clears both. Blank-named items are shown as separators. An option's value is its item's name,
' since the owner may change the item list between two requests.
Public Class QuickDateMenu
    Inherits WebControl
    Implements IPostBackDataHandler

    Private ReadOnly _items As New List(Of QuickDateItem)
    Private _chosen As QuickDateItem

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Select)
    End Sub

    Public Property xDateTextBoxControlID() As String
        Get
            Return CStr(If(ViewState("xDateTextBoxControlID"), ""))
        End Get
        Set(ByVal value As String)
            ViewState("xDateTextBoxControlID") = value
        End Set
    End Property

    Public ReadOnly Property xItems() As List(Of QuickDateItem)
        Get
            Return _items
        End Get
    End Property

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Not Page Is Nothing Then
            Page.RegisterRequiresPostBack(Me)
        End If
    End Sub

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
        writer.AddAttribute("onchange", "if (this.value != '') this.form.submit();")
        MyBase.AddAttributesToRender(writer)
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Value, "")
        writer.RenderBeginTag(HtmlTextWriterTag.Option)
        writer.Write("Quick dates")
        writer.RenderEndTag()
        For Each item As QuickDateItem In _items
            If item.xName = "" Then
                writer.AddAttribute(HtmlTextWriterAttribute.Disabled, "disabled")
                writer.AddAttribute(HtmlTextWriterAttribute.Value, "")
                writer.RenderBeginTag(HtmlTextWriterTag.Option)
                writer.Write("----------")
            Else
                writer.AddAttribute(HtmlTextWriterAttribute.Value, item.xName)
                writer.RenderBeginTag(HtmlTextWriterTag.Option)
                writer.WriteEncodedText(item.xName)
            End If
            writer.RenderEndTag()
        Next
    End Sub

    Private Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Dim name As String = postCollection(postDataKey)
        _chosen = Nothing
        If Not String.IsNullOrEmpty(name) Then
            _chosen = _items.Find(Function(item) item.xName = name)
        End If
        Return Not _chosen Is Nothing
    End Function

    ' Runs after every control has loaded its posted value, so the range written here is not
    ' overwritten by the boxes' own posted text.
    Private Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        Dim startBox As DateTextBox = TryCast(NamingContainer.FindControl(xDateTextBoxControlID), DateTextBox)
        If startBox Is Nothing OrElse _chosen Is Nothing Then
            Return
        End If
        Dim endBox As DateTextBox = Nothing
        If startBox.xRangeEndControlID <> "" Then
            endBox = TryCast(startBox.NamingContainer.FindControl(startBox.xRangeEndControlID), DateTextBox)
        End If
        Dim range() As DateTime = _chosen.GetRange(startBox.xTodaysDate.Date)
        If range Is Nothing Then
            startBox.xDateBindable = Nothing
            If Not endBox Is Nothing Then endBox.xDateBindable = Nothing
        Else
            startBox.xDate = range(0)
            If Not endBox Is Nothing Then endBox.xDate = range(1)
        End If
    End Sub

End Class
