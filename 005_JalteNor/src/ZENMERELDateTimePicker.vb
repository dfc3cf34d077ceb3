Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports PeterBlum.PetersDatePackage

''' <summary>
''' Date and time entry in one control: a DateTextBox (client id "&lt;id&gt;_DateBox") and, unless
''' DateOnly, a time box joined to it. DateTimeValue is DateTime.MinValue when no date is entered.
''' </summary>
Public Class ZENMERELDateTimePicker
    Inherits WebControl
    Implements INamingContainer

    Private _dateBox As DateTextBox
    Private _timeBox As TimeOfDayTextBox
    Private _requiredValidator As RequiredFieldValidator

#Region " properties "

    Public Property DateTimeValue() As DateTime
        Get
            EnsureChildControls()
            If _dateBox.xIsEmpty Then Return DateTime.MinValue
            If DateOnly OrElse _timeBox.xIsEmpty Then Return _dateBox.xDate
            Return _timeBox.xDateTime
        End Get
        Set(ByVal Value As DateTime)
            EnsureChildControls()
            _dateBox.xDate = Value
            If Not DateOnly Then _timeBox.xDateTime = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            EnsureChildControls()
            Return _dateBox.Text
        End Get
        Set(ByVal Value As String)
            EnsureChildControls()
            _dateBox.Text = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property DateOnly() As Boolean
        Get
            If Not (Me.ViewState("dateonly") Is Nothing) Then
                Return CBool(Me.ViewState("dateonly"))
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("dateonly") = Value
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

#End Region

    Public Sub ClearValue()
        EnsureChildControls()
        _dateBox.Text = String.Empty
        _timeBox.Text = String.Empty
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        EnsureChildControls()
    End Sub

    Protected Overrides Sub CreateChildControls()
        _dateBox = New DateTextBox
        _dateBox.ID = "DateBox"
        Controls.Add(_dateBox)

        _timeBox = New TimeOfDayTextBox
        _timeBox.ID = "TimeBox"
        _timeBox.xDateTextBoxControlID = "DateBox"
        Controls.Add(_timeBox)

        _requiredValidator = New RequiredFieldValidator
        _requiredValidator.ID = "RequiredFieldValidator1"
        _requiredValidator.ControlToValidate = "DateBox"
        _requiredValidator.Display = ValidatorDisplay.Dynamic
        _requiredValidator.CssClass = "error1"
        _requiredValidator.Text = "*"
        _requiredValidator.ErrorMessage = "A date is required."
        Controls.Add(_requiredValidator)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        _requiredValidator.Enabled = IsRequired
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        _requiredValidator.Enabled = IsRequired
        _timeBox.Visible = Not DateOnly
        If Me.CssClass <> String.Empty Then
            _dateBox.CssClass = Me.CssClass
            _timeBox.CssClass = Me.CssClass
        End If
        For Each key As String In Me.Attributes.Keys
            _dateBox.Attributes(key) = Me.Attributes(key)
        Next
    End Sub

    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        EnsureChildControls()
        RenderChildren(output)
    End Sub

End Class
