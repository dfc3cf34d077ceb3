Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' The location picker of the report pages: a location text box with a picker button and a
''' hidden value box holding the picked location id.
''' </summary>
Partial Class AutoTypeTextBoxLocation
    Inherits System.Web.UI.UserControl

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

    Public Property Text() As String
        Get
            Return text1.Text
        End Get
        Set(ByVal value As String)
            text1.Text = value
        End Set
    End Property

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        value.Style("display") = "none"
        RF1.Enabled = Me.IsRequired
        RF1.Visible = Me.IsRequired
    End Sub

End Class
