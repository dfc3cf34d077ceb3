Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Time entry control over a NewTimeOfDayTextBox. xDateTextBoxControlID names the date picker
''' (or quick date range box) whose date xDateTime joins with the time entered here.
''' </summary>
Public Class ZENMERELNewTimePicker
    Inherits WebControl
    Implements INamingContainer

    Private _timeBox As NewTimeOfDayTextBox
    Private _requiredValidator As RequiredFieldValidator

#Region " properties "

    Public ReadOnly Property TimeBox() As NewTimeOfDayTextBox
        Get
            EnsureChildControls()
            Return _timeBox
        End Get
    End Property

    Public Property xDateTextBoxControlID() As String
        Get
            Return TimeBox.xDateTextBoxControlID
        End Get
        Set(ByVal Value As String)
            TimeBox.xDateTextBoxControlID = Value
        End Set
    End Property

    ''' <summary>
    ''' The date of the joined date box plus the time entered; setting it writes the time of day.
    ''' </summary>
    Public Property xDateTime() As DateTime
        Get
            Return TimeBox.xDateTime
        End Get
        Set(ByVal Value As DateTime)
            TimeBox.xDateTime = Value
        End Set
    End Property

    Public ReadOnly Property xIsEmpty() As Boolean
        Get
            Return TimeBox.xIsEmpty
        End Get
    End Property

    Public Property Text() As String
        Get
            Return TimeBox.Text
        End Get
        Set(ByVal Value As String)
            TimeBox.Text = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property IsRequired() As Boolean
        Get
            If Not (Me.ViewState("isrequired") Is Nothing) Then
                Return CBool(Me.ViewState("isrequired"))
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("isrequired") = Value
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

    <DefaultValue(False)> _
    Public Property ValidateClientSide() As Boolean
        Get
            If Not (Me.ViewState("validateclientside") Is Nothing) Then
                Return CBool(Me.ViewState("validateclientside"))
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("validateclientside") = Value
        End Set
    End Property

#End Region

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        EnsureChildControls()
    End Sub

    Protected Overrides Sub CreateChildControls()
        _timeBox = New NewTimeOfDayTextBox
        _timeBox.ID = "TimeBox"
        Controls.Add(_timeBox)

        _requiredValidator = New RequiredFieldValidator
        _requiredValidator.ID = "RequiredFieldValidator1"
        _requiredValidator.ControlToValidate = "TimeBox"
        _requiredValidator.Display = ValidatorDisplay.Dynamic
        _requiredValidator.CssClass = "error1"
        _requiredValidator.Text = "*"
        _requiredValidator.ErrorMessage = "A time is required."
        Controls.Add(_requiredValidator)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        _requiredValidator.Enabled = IsRequired AndAlso Not IsReadOnly
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        _requiredValidator.Enabled = IsRequired AndAlso Not IsReadOnly
        _requiredValidator.EnableClientScript = ValidateClientSide
        _timeBox.ReadOnly = IsReadOnly
        If Not Me.Width.IsEmpty Then _timeBox.Width = Me.Width
        If Me.CssClass <> String.Empty Then _timeBox.CssClass = Me.CssClass
    End Sub

    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        EnsureChildControls()
        RenderChildren(output)
    End Sub

End Class
