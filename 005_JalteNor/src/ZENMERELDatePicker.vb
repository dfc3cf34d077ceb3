Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports PeterBlum.PetersDatePackage

''' <summary>
''' Date entry control over a PeterBlum DateTextBox (its ID is DateTextBoxId, so a time picker
''' can join its date). The date lives in the date box, which reads back the posted text.
''' </summary>
Public Class ZENMERELDatePicker
    Inherits ZENMERELEntryControl

    Private _dateTextBox As DateTextBox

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

#End Region

    Public Overrides Sub Focus()
        DateTextBox.Focus()
    End Sub

    Protected Overrides Sub CreateChildControls()
        _dateTextBox = New DateTextBox
        _dateTextBox.ID = "DateTextBox"
        Controls.Add(_dateTextBox)

        AddRequiredValidator(Of RequiredFieldValidator)("RequiredFieldValidator1", "DateTextBox", "A date is required.")
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        _dateTextBox.ReadOnly = IsReadOnly
        ApplyLook(_dateTextBox)
    End Sub

End Class
