Imports Microsoft.VisualBasic

''' <summary>
''' Formats dates and times the way the site is set up: the date pattern that Main.aspx stores in
''' Application("DateFormatOverride") and the time mode (MILITARY or AMPM) in
''' Application("TimeMode"). A null or empty value gives an empty string.
''' </summary>
Public Module ZENMERELTimeFormat

    ''' <summary>
    ''' The .NET date pattern chosen in the settings, or the culture's short date pattern when
    ''' none is set.
    ''' </summary>
    Public Function GetDateFormatOverride() As String
        Dim pattern As String = Nothing
        If HttpContext.Current IsNot Nothing Then
            pattern = CType(HttpContext.Current.Application("DateFormatOverride"), String)
        End If
        If pattern = Nothing Then
            pattern = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        End If
        Return pattern
    End Function

    Private Function GetTimeFormat() As String
        Dim mode As String = Nothing
        If HttpContext.Current IsNot Nothing Then
            mode = CType(HttpContext.Current.Application("TimeMode"), String)
        End If
        If mode <> Nothing AndAlso mode.ToUpper = "MILITARY" Then
            Return "HH:mm"
        Else
            Return "h:mm tt"
        End If
    End Function

    Private Function ToDate(ByVal value As Object, ByRef result As DateTime) As Boolean
        If value Is Nothing OrElse value Is DBNull.Value Then Return False
        If TypeOf value Is DateTime Then
            result = CType(value, DateTime)
            Return True
        End If
        Return DateTime.TryParse(value.ToString, result)
    End Function

    Public Function FormatDate(ByVal value As Object) As String
        Return formatZENMERELDate(value, False)
    End Function

    ''' <summary>
    ''' longFormat gives the long date (printed reports), otherwise the date pattern of the settings.
    ''' </summary>
    Public Function formatZENMERELDate(ByVal value As Object, ByVal longFormat As Boolean) As String
        Dim d As DateTime
        If Not ToDate(value, d) Then Return String.Empty
        If longFormat Then Return d.ToLongDateString
        Return d.ToString(GetDateFormatOverride())
    End Function

    Public Function formatZENMERELTime(ByVal value As Object, ByVal longFormat As Boolean) As String
        Dim d As DateTime
        If Not ToDate(value, d) Then Return String.Empty
        Return d.ToString(GetTimeFormat())
    End Function

    Public Function formatZENMERELDateTime(ByVal value As Object, ByVal longFormat As Boolean) As String
        Dim d As DateTime
        If Not ToDate(value, d) Then Return String.Empty
        Return formatZENMERELDate(d, longFormat) & " " & formatZENMERELTime(d, longFormat)
    End Function

End Module
