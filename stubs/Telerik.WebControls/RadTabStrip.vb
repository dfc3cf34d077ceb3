' Stand-in for Telerik.WebControls.RadTabStrip: a row of Tabs rendered as links. A tab's
' Attributes (onclick, ...) go on its link; OnClientTabSelecting names a client function called
' with the tab's link first. Selecting a tab shows the PageView of the same index in the
' RadMultiPage named by MultiPageID (on the client); the selection is posted back in a hidden
' field.
<ParseChildren(True), PersistChildren(False)>
Public Class RadTabStrip
    Inherits WebControl
    Implements IPostBackDataHandler

    Private ReadOnly _tabs As New TabCollection()

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Tabs() As TabCollection
        Get
            Return _tabs
        End Get
    End Property

    Public Property SelectedIndex() As Integer
        Get
            If ViewState("SelectedIndex") Is Nothing Then Return 0
            Return CInt(ViewState("SelectedIndex"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SelectedIndex") = value
            Dim multiPage As RadMultiPage = FindMultiPage()
            If multiPage IsNot Nothing AndAlso value >= 0 Then multiPage.SelectedIndex = value
        End Set
    End Property

    Public ReadOnly Property SelectedTab() As Tab
        Get
            Dim index As Integer = SelectedIndex
            If index < 0 OrElse index >= _tabs.Count Then Return Nothing
            Return _tabs(index)
        End Get
    End Property

    Public Property MultiPageID() As String
        Get
            Return CStr(ViewState("MultiPageID"))
        End Get
        Set(ByVal value As String)
            ViewState("MultiPageID") = value
        End Set
    End Property

    Public Property OnClientTabSelecting() As String
        Get
            Return CStr(ViewState("OnClientTabSelecting"))
        End Get
        Set(ByVal value As String)
            ViewState("OnClientTabSelecting") = value
        End Set
    End Property

    ''' <summary>
    ''' In this stub, Skin and SkinsPath are only stored, and nothing reads them when the tab strip
    ''' renders; in Telerik, they choose the skin that styles the tab strip.
    ''' </summary>
    Public Property Skin() As String
        Get
            Return CStr(ViewState("Skin"))
        End Get
        Set(ByVal value As String)
            ViewState("Skin") = value
        End Set
    End Property

    Public Property SkinsPath() As String
        Get
            Return CStr(ViewState("SkinsPath"))
        End Get
        Set(ByVal value As String)
            ViewState("SkinsPath") = value
        End Set
    End Property

    Public Function FindTabByText(ByVal text As String) As Tab
        For Each tab As Tab In _tabs
            If tab.Text = text Then Return tab
        Next
        Return Nothing
    End Function

    Private Function FindMultiPage() As RadMultiPage
        If String.IsNullOrEmpty(MultiPageID) OrElse NamingContainer Is Nothing Then Return Nothing
        Return TryCast(NamingContainer.FindControl(MultiPageID), RadMultiPage)
    End Function

    ' The tabs are child controls, so their settings (Visible, Attributes, ...) keep their view state.
    Private Sub AddTabControls()
        For Each tab As Tab In _tabs
            If Not Controls.Contains(tab) Then Controls.Add(tab)
        Next
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        AddTabControls()
    End Sub

    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Dim index As Integer
        If Not Integer.TryParse(postCollection(postDataKey), index) OrElse index = SelectedIndex Then Return False
        SelectedIndex = index
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        AddTabControls()
        If Page IsNot Nothing Then Page.RegisterRequiresPostBack(Me)
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        Dim multiPage As RadMultiPage = FindMultiPage()
        Dim pageIds As String = ""
        If multiPage IsNot Nothing Then
            multiPage.SelectedIndex = Math.Max(SelectedIndex, 0)
            For Each view As PageView In multiPage.PageViews
                pageIds &= If(pageIds = "", "", ",") & "'" & view.ClientID & "'"
            Next
        End If
        writer.Write("<input type=""hidden"" name=""" & UniqueID & """ id=""" & ClientID & "_selected"" value=""" & SelectedIndex & """ />")
        For i As Integer = 0 To _tabs.Count - 1
            Dim tab As Tab = _tabs(i)
            If Not tab.Visible Then Continue For
            Dim script As String = ""
            If Not String.IsNullOrEmpty(OnClientTabSelecting) Then
                script &= "if(typeof " & OnClientTabSelecting & "=='function'&&" & OnClientTabSelecting & "(this)===false)return false;"
            End If
            script &= "document.getElementById('" & ClientID & "_selected').value='" & i & "';"
            If pageIds <> "" Then
                script &= "var p=[" & pageIds & "];for(var j=0;j<p.length;j++){var v=document.getElementById(p[j]);if(v)v.style.display=(j==" & i & ")?'':'none';}"
            End If
            If String.IsNullOrEmpty(tab.NavigateUrl) Then script &= "return false;"
            tab.RenderTab(writer, script, i = SelectedIndex)
            writer.Write(" ")
        Next
    End Sub
End Class

' One tab of a RadTabStrip.
Public Class Tab
    Inherits WebControl

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.A)
    End Sub

    Public Property Text() As String
        Get
            Return If(CStr(ViewState("Text")), "")
        End Get
        Set(ByVal value As String)
            ViewState("Text") = value
        End Set
    End Property

    Public Property NavigateUrl() As String
        Get
            Return CStr(ViewState("NavigateUrl"))
        End Get
        Set(ByVal value As String)
            ViewState("NavigateUrl") = value
        End Set
    End Property

    Friend Sub RenderTab(ByVal writer As HtmlTextWriter, ByVal script As String, ByVal selected As Boolean)
        writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
        writer.AddAttribute(HtmlTextWriterAttribute.Href, If(String.IsNullOrEmpty(NavigateUrl), "#", ResolveClientUrl(NavigateUrl)))
        Dim own As String = Nothing
        For Each key As String In Attributes.Keys
            If key.ToLowerInvariant() = "onclick" Then
                own = Attributes(key)
            Else
                writer.AddAttribute(key, Attributes(key))
            End If
        Next
        If own IsNot Nothing Then script = own.TrimEnd(";"c) & ";" & script
        writer.AddAttribute(HtmlTextWriterAttribute.Onclick, script)
        Dim css As String = (CssClass & If(selected, " selected", "")).Trim()
        If css <> "" Then writer.AddAttribute(HtmlTextWriterAttribute.Class, css)
        If selected Then writer.AddStyleAttribute(HtmlTextWriterStyle.FontWeight, "bold")
        If Not Enabled Then writer.AddAttribute(HtmlTextWriterAttribute.Disabled, "disabled")
        writer.RenderBeginTag(HtmlTextWriterTag.A)
        writer.WriteEncodedText(Text)
        writer.RenderEndTag()
    End Sub

    ' Rendered by its tab strip.
    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
    End Sub
End Class

Public Class TabCollection
    Inherits System.Collections.ObjectModel.Collection(Of Tab)
End Class

' Stand-in for Telerik.WebControls.RadMultiPage: shows one of its PageViews.
<ParseChildren(False), PersistChildren(True)>
Public Class RadMultiPage
    Inherits Control

    Public Property SelectedIndex() As Integer
        Get
            If ViewState("SelectedIndex") Is Nothing Then Return 0
            Return CInt(ViewState("SelectedIndex"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SelectedIndex") = value
        End Set
    End Property

    Public ReadOnly Property PageViews() As List(Of PageView)
        Get
            Dim views As New List(Of PageView)
            For Each child As Control In Controls
                If TypeOf child Is PageView Then views.Add(CType(child, PageView))
            Next
            Return views
        End Get
    End Property

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        Dim views As List(Of PageView) = PageViews
        For i As Integer = 0 To views.Count - 1
            views(i).Shown = (i = SelectedIndex)
        Next
        MyBase.Render(writer)
    End Sub
End Class

' Stand-in for Telerik.WebControls.PageView: one page of a RadMultiPage, a <div> hidden unless
' selected.
Public Class PageView
    Inherits Panel

    Friend Property Shown As Boolean = True

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        If Not Shown Then writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
    End Sub
End Class
