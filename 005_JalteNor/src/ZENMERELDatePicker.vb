Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports PeterBlum.PetersDatePackage

''' <summary>
''' Date entry control over a PeterBlum DateTextBox (its ID is DateTextBoxId, so a time picker
''' can join its date). The date lives in the date box, which reads back the posted text.
''' </summary>
Public Class ZENMERELDatePicker
    Inherits WebControl
    Implements INamingContainer

    Private _dateTextBox As DateTextBox
    Private _requiredValidator As RequiredFieldValidator

#Region " properties "

    Public ReadOnly Property DateTextBox() As DateTextBox
        Get
            EnsureChildControls()
            Return _dateTextBox
        End Get
    End Property

    Public ReadOnly Property DateTextBoxId() As String
        Get
            Return DateTextBox.ID
        End Get
    End Property

    ''' <summary>
    ''' The date entered, DateTime.MinValue when the box is empty.
    ''' </summary>
    Public Property xDate() As DateTime
        Get
            Return DateTextBox.xDate
        End Get
        Set(ByVal Value As DateTime)
            DateTextBox.xDate = Value
        End Set
    End Property

    Public ReadOnly Property xIsEmpty() As Boolean
        Get
            Return DateTextBox.xIsEmpty
        End Get
    End Property

    Public Property Text() As String
        Get
            Return DateTextBox.Text
        End Get
        Set(ByVal Value As String)
            DateTextBox.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The earliest date the database takes, 1/1/1753 unless set.
    ''' </summary>
    Public Property MinDate() As DateTime
        Get
            If Not (Me.ViewState("mindate") Is Nothing) Then
                Return CDate(Me.ViewState("mindate"))
            End If
            Return New DateTime(1753, 1, 1)
        End Get
        Set(ByVal Value As DateTime)
            Me.ViewState("mindate") = Value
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

    Public Overrides Sub Focus()
        DateTextBox.Focus()
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        EnsureChildControls()
    End Sub

    Protected Overrides Sub CreateChildControls()
        _dateTextBox = New DateTextBox
        _dateTextBox.ID = "DateTextBox"
        Controls.Add(_dateTextBox)

        _requiredValidator = New RequiredFieldValidator
        _requiredValidator.ID = "RequiredFieldValidator1"
        _requiredValidator.ControlToValidate = "DateTextBox"
        _requiredValidator.Display = ValidatorDisplay.Dynamic
        _requiredValidator.CssClass = "error1"
        _requiredValidator.Text = "*"
        _requiredValidator.ErrorMessage = "A date is required."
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
        _dateTextBox.ReadOnly = IsReadOnly
        If Not Me.Width.IsEmpty Then _dateTextBox.Width = Me.Width
        If Me.CssClass <> String.Empty Then _dateTextBox.CssClass = Me.CssClass
    End Sub

    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        EnsureChildControls()
        RenderChildren(output)
    End Sub

End Class
