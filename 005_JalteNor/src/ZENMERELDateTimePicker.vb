Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports PeterBlum.PetersDatePackage

''' <summary>
''' Date and time entry in one control: a DateTextBox (client id "&lt;id&gt;_DateBox") and, unless
''' DateOnly, a time box joined to it. DateTimeValue is DateTime.MinValue when no date is entered.
''' </summary>
Public Class ZENMERELDateTimePicker
    Inherits ZENMERELEntryControl

    ''' <summary>
    ''' Created in CreateChildControls, so every member calls EnsureChildControls before it touches
    ''' this field or the time box.
    ''' </summary>
    Private _dateBox As DateTextBox
    Private _timeBox As TimeOfDayTextBox

    ''' <summary>
    ''' Unlike the other entry controls, this one checks a required date in the browser unless told not to.
    ''' </summary>
    Public Sub New()
        ValidateClientSide = True
    End Sub

#Region " properties "

    Public Property DateTimeValue() As DateTime
        Get
            EnsureChildControls()
            ' The empty date is checked first, so a time entered without a date still gives
            ' DateTime.MinValue.
            If _dateBox.xIsEmpty Then Return DateTime.MinValue
            ' With DateOnly set or the time box empty, only the date box's value is returned, and
            ' the time box is not read.
            If DateOnly OrElse _timeBox.xIsEmpty Then Return _dateBox.xDate
            Return _timeBox.xDateTime
        End Get
        Set(ByVal Value As DateTime)
            EnsureChildControls()
            _dateBox.xDate = Value
            ' In DateOnly mode the time box keeps whatever it held, but ClearValue still empties
            ' both boxes.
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
            ' GetFlag returns False until the flag is set, which matches the DefaultValue
            ' attribute.
            Return GetFlag("dateonly")
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("dateonly") = Value
        End Set
    End Property

#End Region

    Public Sub ClearValue()
        EnsureChildControls()
        _dateBox.Text = String.Empty
        _timeBox.Text = String.Empty
    End Sub

    Protected Overrides Sub CreateChildControls()
        _dateBox = New DateTextBox
        _dateBox.ID = "DateBox"
        Controls.Add(_dateBox)

        _timeBox = New TimeOfDayTextBox
        _timeBox.ID = "TimeBox"
        _timeBox.xDateTextBoxControlID = "DateBox"
        Controls.Add(_timeBox)

        ' The base class turns this validator on only when IsRequired is set and IsReadOnly is
        ' not, and it checks only the date box, so an empty time passes.
        AddRequiredValidator(Of RequiredFieldValidator)("RequiredFieldValidator1", "DateBox", "A date is required.")
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        _dateBox.ReadOnly = IsReadOnly
        _timeBox.ReadOnly = IsReadOnly
        ' Visibility is set at PreRender, so a DateOnly change made in the page's event handlers
        ' still applies to this render.
        _timeBox.Visible = Not DateOnly
        ' Only a non-empty CssClass replaces the classes of the child boxes.
        If Me.CssClass <> String.Empty Then
            _dateBox.CssClass = Me.CssClass
            _timeBox.CssClass = Me.CssClass
        End If
        ' The control's attributes are copied to the date box only; the time box gets none.
        For Each key As String In Me.Attributes.Keys
            _dateBox.Attributes(key) = Me.Attributes(key)
        Next
    End Sub

End Class
