Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Time entry control over a NewTimeOfDayTextBox. xDateTextBoxControlID names the date picker
''' (or quick date range box) whose date xDateTime joins with the time entered here.
''' </summary>
Public Class ZENMERELNewTimePicker
    Inherits ZENMERELEntryControl

    Private _timeBox As NewTimeOfDayTextBox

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

#End Region

    Protected Overrides Sub CreateChildControls()
        _timeBox = New NewTimeOfDayTextBox
        _timeBox.ID = "TimeBox"
        Controls.Add(_timeBox)

        AddRequiredValidator(Of RequiredFieldValidator)("RequiredFieldValidator1", "TimeBox", "A time is required.")
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        _timeBox.ReadOnly = IsReadOnly
        ApplyLook(_timeBox)
    End Sub

End Class
