' Stand-in for PeterBlum.PetersDatePackage.BaseDateTextBox: a plain TextBox whose Text holds a
' date. The date is read from and written to Text with xDateTimeFormatInfo (the current
' culture's when not set), so it survives postbacks as the TextBox's own posted value.
Public Class BaseDateTextBox
    Inherits TextBox

    Private _dateTimeFormatInfo As DateTimeFormatInfo

    ' The format used to read and write the date; set on each request by the page.
    Public Property xDateTimeFormatInfo() As DateTimeFormatInfo
        Get
            If _dateTimeFormatInfo Is Nothing Then
                Return CultureInfo.CurrentCulture.DateTimeFormat
            End If
            Return _dateTimeFormatInfo
        End Get
        Set(ByVal value As DateTimeFormatInfo)
            _dateTimeFormatInfo = value
        End Set
    End Property

    ' The date in Text; DateTime.MinValue when Text holds no date.
    Public Property xDate() As DateTime
        Get
            Dim value As DateTime
            If TryParseText(value) Then
                Return value.Date
            End If
            Return DateTime.MinValue
        End Get
        Set(ByVal value As DateTime)
            Text = value.ToString(xDateTimeFormatInfo.ShortDatePattern, xDateTimeFormatInfo)
        End Set
    End Property

    ' The date for data binding: Nothing when empty. Setting Nothing (or DBNull) clears Text.
    Public Property xDateBindable() As Object
        Get
            If xIsEmpty Then
                Return Nothing
            End If
            Return xDate
        End Get
        Set(ByVal value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                Text = ""
            Else
                xDate = CDate(value)
            End If
        End Set
    End Property

    ' True when Text holds no valid date.
    Public ReadOnly Property xIsEmpty() As Boolean
        Get
            Dim value As DateTime
            Return Not TryParseText(value)
        End Get
    End Property

    ' ID of the DateTextBox that holds the end of a range starting in this box.
    Public Property xRangeEndControlID() As String
        Get
            Return CStr(If(ViewState("xRangeEndControlID"), ""))
        End Get
        Set(ByVal value As String)
            ViewState("xRangeEndControlID") = value
        End Set
    End Property

    Public Property xAutoPostBackB() As Boolean
        Get
            Return AutoPostBack
        End Get
        Set(ByVal value As Boolean)
            AutoPostBack = value
        End Set
    End Property

    Private Function TryParseText(ByRef value As DateTime) As Boolean
        Dim s As String = Text.Trim()
        If s = "" Then
            Return False
        End If
        Return DateTime.TryParseExact(s, xDateTimeFormatInfo.ShortDatePattern, xDateTimeFormatInfo, DateTimeStyles.AllowWhiteSpaces, value) _
            OrElse DateTime.TryParse(s, xDateTimeFormatInfo, DateTimeStyles.AllowWhiteSpaces, value)
    End Function

End Class
