Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' The online twin of AutoTypeTextboxOffline: a quick-code text box with a picker button that
''' opens TreeURL, a hidden value box holding the picked id, and the fine-amount field that the
''' violation picker (attViolation) fills.
''' </summary>
Partial Class AutoTypeTextbox
    Inherits System.Web.UI.UserControl

    ' The report master of the page the control sits on.
    Public MPR As MasterPageReport

    ' The client script the picker button runs; it ends with "return false;".
    Public Property TreeURL() As String
        Get
            If Not Me.ViewState("TreeURL") Is Nothing Then
                Return Me.ViewState("TreeURL").ToString()
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            Me.ViewState("TreeURL") = value
        End Set
    End Property

    Public Property NextFocusControl() As String
        Get
            Return text.Attributes("nextfocuscontrol")
        End Get
        Set(ByVal value As String)
            text.Attributes("nextfocuscontrol") = value
        End Set
    End Property

    Public Property IsRequired() As Boolean
        Get
            If Me.ViewState(Me.ClientID + "_isrequired") Is Nothing Then
                Return False
            End If
            Return CBool(Me.ViewState(Me.ClientID + "_isrequired"))
        End Get
        Set(ByVal value As Boolean)
            Me.ViewState(Me.ClientID + "_isrequired") = value
        End Set
    End Property

    ''' <summary>
    ''' Returns -1 when the hidden box is empty.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            If (value.Text <> "") Then
                Return Int32.Parse(value.Text)
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            If value = -1 Then
                Me.value.Text = ""
            Else
                Me.value.Text = value
            End If
        End Set
    End Property

    Public Property SelectedText() As String
        Get
            Return text.Text
        End Get
        Set(ByVal value As String)
            text.Text = value
        End Set
    End Property

    Public ReadOnly Property FineAmountField() As JalteNor.ZENMERELTextBox
        Get
            Return tbFineAmount
        End Get
    End Property

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        button.OnClientClick = TreeURL
        value.Style("display") = "none"
        RF1.Enabled = Me.IsRequired
        RF1.Visible = Me.IsRequired
    End Sub

End Class
