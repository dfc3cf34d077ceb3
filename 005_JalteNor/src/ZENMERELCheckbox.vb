Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Check box that keeps its state across postbacks and can be shown read-only. HiddenTag carries
''' an id the page puts on each box of a list and reads back for the checked ones.
''' </summary>
Public Class ZENMERELCheckbox
    Inherits WebControl
    Implements INamingContainer

    Private _checkbox As CheckBox

    Public Event CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public ReadOnly Property CheckBox1() As CheckBox
        Get
            EnsureChildControls()
            Return _checkbox
        End Get
    End Property

    Public Property Checked() As Boolean
        Get
            Return CheckBox1.Checked
        End Get
        Set(ByVal Value As Boolean)
            CheckBox1.Checked = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return CheckBox1.Text
        End Get
        Set(ByVal Value As String)
            CheckBox1.Text = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property IsReadOnly() As Boolean
        Get
            If Not (Me.ViewState("isreadonly") Is Nothing) Then
                Return CBool(Me.ViewState("isreadonly"))
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("isreadonly") = Value
        End Set
    End Property

    Public Property AutoPostBack() As Boolean
        Get
            Return CheckBox1.AutoPostBack
        End Get
        Set(ByVal Value As Boolean)
            CheckBox1.AutoPostBack = Value
        End Set
    End Property

    Public Property HiddenTag() As String
        Get
            Return CStr(Me.ViewState("hiddentag"))
        End Get
        Set(ByVal Value As String)
            Me.ViewState("hiddentag") = Value
        End Set
    End Property

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        EnsureChildControls()
    End Sub

    Protected Overrides Sub CreateChildControls()
        _checkbox = New CheckBox
        _checkbox.ID = "CheckBox1"
        AddHandler _checkbox.CheckedChanged, AddressOf checkbox_CheckedChanged
        Controls.Add(_checkbox)
    End Sub

    Private Sub checkbox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CheckedChanged(Me, e)
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        ' A disabled box posts nothing, so a read-only box keeps its value from view state.
        _checkbox.Enabled = Me.Enabled AndAlso Not IsReadOnly
        If Me.CssClass <> String.Empty Then _checkbox.CssClass = Me.CssClass
        For Each key As String In Me.Attributes.Keys
            _checkbox.InputAttributes(key) = Me.Attributes(key)
        Next
    End Sub

    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        EnsureChildControls()
        RenderChildren(output)
    End Sub

End Class
