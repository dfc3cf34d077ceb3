Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' What the entry controls (text box, drop-down, date, time and date-time pickers) share: the
''' IsReadOnly, IsRequired and ValidateClientSide flags kept in view state, a required validator
''' that follows them, and rendering of the child controls alone, with no outer tag.
''' </summary>
Public MustInherit Class ZENMERELEntryControl
    Inherits WebControl
    Implements INamingContainer

    Private _required As BaseValidator

#Region " properties "

    <DefaultValue(False)> _
    Public Property IsReadOnly() As Boolean
        Get
            Return GetFlag("isreadonly")
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("isreadonly") = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property IsRequired() As Boolean
        Get
            Return GetFlag("isrequired")
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("isrequired") = Value
        End Set
    End Property

    ''' <summary>
    ''' With True the validators also check in the browser before the page posts.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property ValidateClientSide() As Boolean
        Get
            Return GetFlag("validateclientside")
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("validateclientside") = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' A flag kept in view state, False until it is set.
    ''' </summary>
    Protected Function GetFlag(ByVal key As String) As Boolean
        If Not (Me.ViewState(key) Is Nothing) Then
            Return CBool(Me.ViewState(key))
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds a validator of the child controlToValidate that shows a "*" where it fails.
    ''' </summary>
    Protected Function AddValidator(Of T As {BaseValidator, New})(ByVal id As String, ByVal controlToValidate As String, ByVal errorMessage As String) As T
        Dim validator As New T
        validator.ID = id
        validator.ControlToValidate = controlToValidate
        validator.Display = ValidatorDisplay.Dynamic
        validator.CssClass = "error1"
        validator.Text = "*"
        validator.ErrorMessage = errorMessage
        Controls.Add(validator)
        Return validator
    End Function

    ''' <summary>
    ''' Adds the validator that IsRequired switches on (and IsReadOnly off).
    ''' </summary>
    Protected Function AddRequiredValidator(Of T As {BaseValidator, New})(ByVal id As String, ByVal controlToValidate As String, ByVal errorMessage As String) As T
        Dim validator As T = AddValidator(Of T)(id, controlToValidate, errorMessage)
        _required = validator
        Return validator
    End Function

    ''' <summary>
    ''' Gives the entry box the width and style set on this control, which renders no tag of its own.
    ''' </summary>
    Protected Sub ApplyLook(ByVal entry As WebControl)
        If Not Me.Width.IsEmpty Then entry.Width = Me.Width
        If Me.CssClass <> String.Empty Then entry.CssClass = Me.CssClass
    End Sub

    Private Sub ApplyRequired()
        _required.Enabled = IsRequired AndAlso Not IsReadOnly
        _required.EnableClientScript = ValidateClientSide
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        EnsureChildControls()
    End Sub

    ''' <summary>
    ''' The required validator is switched on here too, so a field made required validates on the
    ''' postback after the page that set the flag.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ApplyRequired()
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        ApplyRequired()
    End Sub

    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        EnsureChildControls()
        RenderChildren(output)
    End Sub

End Class
