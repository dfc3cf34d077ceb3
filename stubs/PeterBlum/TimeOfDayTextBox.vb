' Stand-in for PeterBlum.PetersDatePackage.TimeOfDayTextBox: a plain TextBox whose Text holds a
' time of day. When linked to a DateTextBox (xDateTextBoxControlID) xDateTime joins that box's
' date with this time.
Public Class TimeOfDayTextBox
    Inherits TextBox

    Public Property xDateTextBoxControlID() As String
        Get
            Return CStr(If(ViewState("xDateTextBoxControlID"), ""))
        End Get
        Set(ByVal value As String)
            ViewState("xDateTextBoxControlID") = value
        End Set
    End Property

    ' True when Text holds no valid time.
    Public ReadOnly Property xIsEmpty() As Boolean
        Get
            Dim value As DateTime
            Return Not TryParseTime(value)
        End Get
    End Property

    ' The date of the linked DateTextBox (when it has one) plus the time in Text (midnight when
    ' Text is blank). Setting it writes the time of day to Text, and the date to the linked DateTextBox
    ' only when that box holds no date, so a date the page set stays.
    Public Property xDateTime() As DateTime
        Get
            Dim time As DateTime
            Dim hasTime As Boolean = TryParseTime(time)
            Dim tb As DateTextBox = GetDateTextBox()
            If Not tb Is Nothing AndAlso Not tb.xIsEmpty Then
                Return If(hasTime, tb.xDate.Date.Add(time.TimeOfDay), tb.xDate.Date)
            End If
            If Not hasTime Then
                Return DateTime.MinValue
            End If
            Return DateTime.MinValue.Add(time.TimeOfDay)
        End Get
        Set(ByVal value As DateTime)
            Text = value.ToString(CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern, CultureInfo.CurrentCulture)
            If xDateTextBoxControlID <> String.Empty AndAlso Not Page Is Nothing Then
                Dim tb As DateTextBox = GetDateTextBox()
                If Not tb Is Nothing AndAlso tb.xIsEmpty Then tb.xDate = value.Date
            End If
        End Set
    End Property

    ' Returns the DateTextBox that this time box is associated with, looked up by
    ' xDateTextBoxControlID in this control's naming container; Nothing when there is none.
    Public Overridable Function GetDateTextBox() As DateTextBox
        If xDateTextBoxControlID = String.Empty OrElse NamingContainer Is Nothing Then
            Return Nothing
        End If
        Return TryCast(NamingContainer.FindControl(xDateTextBoxControlID), DateTextBox)
    End Function

    Private Function TryParseTime(ByRef value As DateTime) As Boolean
        Dim s As String = Text.Trim()
        If s = "" Then
            Return False
        End If
        Return DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.NoCurrentDateDefault Or DateTimeStyles.AllowWhiteSpaces, value)
    End Function

End Class
