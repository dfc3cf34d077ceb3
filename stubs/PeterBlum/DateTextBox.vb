' Stand-in for PeterBlum.PetersDatePackage.DateTextBox: the date box with its popup calendar
' settings. Here it renders as a plain text box; the calendar settings are only kept.
Public Class DateTextBox
    Inherits BaseDateTextBox

    Private ReadOnly _popupCalendar As New PopupCalendarSettings()
    Private ReadOnly _trueBrowser As New TrueBrowserSettings()

    ' The date the calendar treats as today.
    Public Property xTodaysDate() As DateTime
        Get
            If ViewState("xTodaysDate") Is Nothing Then
                Return DateTime.Today
            End If
            Return CDate(ViewState("xTodaysDate"))
        End Get
        Set(ByVal value As DateTime)
            ViewState("xTodaysDate") = value
        End Set
    End Property

    Public Property xEnableContextMenuB() As Boolean
        Get
            Return CBool(If(ViewState("xEnableContextMenuB"), True))
        End Get
        Set(ByVal value As Boolean)
            ViewState("xEnableContextMenuB") = value
        End Set
    End Property

    Public Property xTodayCommandKeys() As String
        Get
            Return CStr(If(ViewState("xTodayCommandKeys"), ""))
        End Get
        Set(ByVal value As String)
            ViewState("xTodayCommandKeys") = value
        End Set
    End Property

    Public ReadOnly Property xPopupCalendar() As PopupCalendarSettings
        Get
            Return _popupCalendar
        End Get
    End Property

    Public ReadOnly Property xTrueBrowser() As TrueBrowserSettings
        Get
            Return _trueBrowser
        End Get
    End Property

End Class

' Stand-in: settings of the popup calendar (kept, not rendered).
Public Class PopupCalendarSettings

    Private ReadOnly _calendar As New CalendarSettings()

    Public Property xAutoSharedCalendarB() As Boolean
    Public Property xPressedCssClass() As String = ""

    Public ReadOnly Property xCalendar() As CalendarSettings
        Get
            Return _calendar
        End Get
    End Property

End Class

' Stand-in: settings of the calendar inside the popup (kept, not rendered).
Public Class CalendarSettings

    Public Property CssClass() As String = ""
    Public Property xSelectedCSSClass() As String = "CalendarSelected"

End Class

' Stand-in: browser capability switches (kept, not used).
Public Class TrueBrowserSettings

    Public Property xSupportsMonthYearPickerB() As Boolean = True

End Class
