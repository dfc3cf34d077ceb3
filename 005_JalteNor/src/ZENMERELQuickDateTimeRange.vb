' A composite ASP.NET control for picking a date range: a quick-date menu, start and end date
' boxes, a time picker for each, and required and range validators. CreateChildControls builds and
' wires the children. The Init handler forces them into existence and applies the application's
' "DateFormatOverride" setting. PreRender copies postback, required and validator settings onto
' the children, and RenderChildren writes them out in a fixed layout. SelectedQuickDate turns a
' named range into box values using server time shifted by a client offset kept in Session and
' ViewState. StartDate and EndDate merge each time picker with its date box, and several of these
' members switch the current thread's culture when an override is set.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports PeterBlum.PetersDatePackage

''' <summary>
''' As a naming container, this control scopes the IDs of its children, which are built from Me.ID
''' plus a suffix, so two instances on one page do not clash.
''' </summary>
Public Class ZENMERELQuickDateTimeRange
    Inherits WebControl
    Implements INamingContainer

#Region "Member Variables"
    ''' <summary>
    ''' Unlike the other children, the menu is created with the instance; its ID and items are
    ''' filled in by CreateChildControls.
    ''' </summary>
    Private _quickDateMenu As New QuickDateMenu()
    Private _startDate As DateTextBox
    ''' <summary>
    ''' Each time picker is tied to its date box through xDateTextBoxControlID in
    ''' CreateChildControls.
    ''' </summary>
    Private _startTime As ZENMERELNewTimePicker
    Private _endTime As ZENMERELNewTimePicker
    Private _startValidator As RequiredFieldValidator
    Private _endDate As DateTextBox
    Private _endValidator As RequiredFieldValidator
    ''' <summary>
    ''' Held only in a field, so it starts again at None on each request unless a page sets it
    ''' again.
    ''' </summary>
    Private _selectedQuickDate As QuickDateType
    ''' <summary>
    ''' When False, OnPreRender removes the menu item named "All".
    ''' </summary>
    Private _includeAll As Boolean
    Private _isStartDateBoxRequired As Boolean = False
    Private _isEndDateBoxRequired As Boolean = False
    Private _isStartTimeBoxRequired As Boolean = False
    Private _isEndTimeBoxRequired As Boolean = False
    ''' <summary>
    ''' When True, OnPreRender applies it to all four start and end date and time requirements, and
    ''' the four individual flags are ignored.
    ''' </summary>
    Private _isAllRequired As Boolean = False
    Private _EndRangeValidator As RangeValidator
    Private _StartRangeValidator As RangeValidator
    ''' <summary>
    ''' Raised by dates_TextChanged, at most once per request because of _rangeChangedRaised.
    ''' </summary>
    Event SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Only the ThisWeek case of SelectedQuickDate reads this, and it is not persisted, so it must
    ''' be set on every request before that case runs.
    ''' </summary>
    Private firstDayOfWeek As DayOfWeek = DayOfWeek.Monday
    ''' <summary>
    ''' A new control instance is created on each request, so this guard starts False each time.
    ''' </summary>
    Private _rangeChangedRaised As Boolean = False
#End Region



#Region "Properties"
    ''' <summary>
    ''' CurrentMonth has the same value as ThisMonth (5), so it selects the ThisMonth case. None and
    ''' Custom have no case in SelectedQuickDate, so setting them only records the value.
    ''' </summary>
    Enum QuickDateType
        None = 0
        Custom = 1
        Today = 2
        Yesterday = 3
        ThisWeek = 4
        ThisMonth = 5
        LastMonth = 6
        ThisYear = 7
        LastYear = 8
        January = 9
        February = 10
        March = 11
        April = 12
        May = 13
        June = 14
        July = 15
        August = 16
        September = 17
        October = 18
        November = 19
        December = 20
        All = 21
        LastWeek = 22
        Next90Days = 23
        CurrentMonth = ThisMonth
    End Enum
    ''' <summary>
    ''' Kept in ViewState under "postback" so the value survives postbacks; OnPreRender passes it to
    ''' both date boxes.
    ''' </summary>
    Public Property AutoPostBack() As Boolean
        Get
            ' When the key is missing, the getter stores False before returning it, so the first
            ' read records the default.
            If Not ViewState("postback") Is Nothing Then
                Return ViewState("postback")
            Else
                ViewState("postback") = False
                Return ViewState("postback")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("postback") = Value
        End Set
    End Property
    ''' <summary>
    ''' The ThisWeek range is computed inside the SelectedQuickDate setter, so this must be assigned
    ''' before that setter runs.
    ''' </summary>
    Public Property FirstDayWeek() As DayOfWeek
        Get
            Return firstDayOfWeek
        End Get
        Set(ByVal value As DayOfWeek)
            firstDayOfWeek = value
        End Set
    End Property
    ''' <summary>
    ''' The range is computed when this is set, not when it is read; the getter only returns the
    ''' stored enum value.
    ''' </summary>
    <DefaultValue(GetType(QuickDateType), "None")> _
    Public Property SelectedQuickDate() As QuickDateType
        Get
            Return _selectedQuickDate
        End Get
        Set(ByVal Value As QuickDateType)
            ' The setter writes to _startDate and _endDate, which exist only after
            ' CreateChildControls, so child creation is forced first.
            Me.EnsureChildControls()
            ' The Session offset is copied into ViewState, so a later postback without it in
            ' Session still uses the last known offset. If neither holds a value, the ViewState
            ' item is Nothing, which converts to 0, and plain server time is used.
            If Not HttpContext.Current.Session("clientoffsetseconds") Is Nothing Then
                ViewState.Item("clientoffsetseconds") = HttpContext.Current.Session("clientoffsetseconds")
            End If
            Dim intTimeZoneOffsetSeconds As Double = ViewState.Item("clientoffsetseconds")
            Dim clientDateTime As DateTime
            ' For example, with an offset of -18000 seconds and a server clock at 03:00, the
            ' client time is 22:00 on the previous day, and that earlier day drives every case
            ' below.
            clientDateTime = DateTime.Now().AddSeconds(intTimeZoneOffsetSeconds)
            Dim end_of_today As New DateTime(clientDateTime.Year, clientDateTime.Month, clientDateTime.Day, 23, 59, 59)

            ' Each case writes both boxes; any value without a case leaves the boxes untouched.
            Select Case Value
                ' The start keeps the client's current clock time rather than midnight, while the
                ' end is fixed at 23:59:59.
                Case QuickDateType.Today
                    'only need to rebuild the date range
                    'rebuild the date range
                    Me._startDate.xDate = clientDateTime
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, clientDateTime.Month, clientDateTime.Day, 23, 59, 59)
                    'see if we have a date on the screen then we'll use that to recalculate our range. Day might have rolled
                    'over from midnight or sumtin. People may want to zoom back to this date, not today.
                    If Not Me.Page Is Nothing Then
                        ' The boxes' own notion of today is moved to the range just set, but only
                        ' when the control is on a page.
                        Me._startDate.xTodaysDate = Me._startDate.xDate
                        Me._endDate.xTodaysDate = Me._endDate.xDate
                    End If
                ' Like Today, the start keeps the current clock time, moved back one day, and the
                ' end is 23:59:59 of that previous day.
                Case QuickDateType.Yesterday
                    'only need to rebuild the date range
                    'rebuild the date range
                    Me._startDate.xDate = clientDateTime.AddDays(-1)
                    Me._endDate.xDate = New DateTime(clientDateTime.AddDays(-1).Year, clientDateTime.AddDays(-1).Month, clientDateTime.AddDays(-1).Day, 23, 59, 59)

                Case QuickDateType.ThisWeek
                    'need to rebuild the date range because things have changed a little bit
                    'Go back to the first day of this week
                    Dim day_of_week As DayOfWeek = clientDateTime.DayOfWeek

                    Dim first_day_of_this_week As DateTime
                    ' DayOfWeek numbers run Sunday=0 to Saturday=6. This steps back to the most
                    ' recent FirstDayWeek, counting today. For example, with Monday first,
                    ' Wednesday gives (7+3-1) Mod 7 = 2 days back.
                    first_day_of_this_week = clientDateTime.AddDays(-((7 + CInt(day_of_week) - CInt(firstDayOfWeek)) Mod 7))

                    ' The range covers seven days from FirstDayWeek, and both ends keep the
                    ' client's current time of day.
                    Dim return_value() As DateTime = {first_day_of_this_week, first_day_of_this_week.AddDays(6)}

                    Me._startDate.xDate = return_value(0)
                    Me._endDate.xDate = return_value(1)

                ' The Monday offset is worked out directly from DayOfWeek, so FirstDayWeek is not
                ' consulted here.
                Case QuickDateType.LastWeek
                    ' Monday to Sunday of the week before the client's current week.
                    Dim monday_of_last_week As DateTime = clientDateTime.Date.AddDays(-((clientDateTime.DayOfWeek + 6) Mod 7) - 7)
                    Me._startDate.xDate = monday_of_last_week
                    ' The end is the Sunday six days later, also at 00:00.
                    Me._endDate.xDate = monday_of_last_week.AddDays(6)

                ' Both ends are at midnight. Starting from the 1st of January in a non-leap year,
                ' day 90 is the 1st of April.
                Case QuickDateType.Next90Days
                    ' From today to 90 days ahead.
                    Me._startDate.xDate = clientDateTime.Date
                    Me._endDate.xDate = clientDateTime.Date.AddDays(90)

                Case QuickDateType.ThisYear
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 1, 1)
                    ' DaysInMonth for December is always 31, so the end is midnight on the 31st of
                    ' December.
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 12, DateTime.DaysInMonth(clientDateTime.Year, 12))

                Case QuickDateType.LastYear
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.AddYears(-1).Year, 1, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.AddYears(-1).Year, 12, DateTime.DaysInMonth(clientDateTime.AddYears(-1).Year, 12))

                Case QuickDateType.ThisMonth
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, clientDateTime.Month, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, clientDateTime.Month, DateTime.DaysInMonth(clientDateTime.Year, clientDateTime.Month))

                Case QuickDateType.LastMonth
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.AddMonths(-1).Year, clientDateTime.AddMonths(-1).Month, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.AddMonths(-1).Year, clientDateTime.AddMonths(-1).Month, DateTime.DaysInMonth(clientDateTime.AddMonths(-1).Year, clientDateTime.AddMonths(-1).Month))

                ' The month cases always use the client's current year. In March, choosing
                ' December gives December of this year, which lies ahead of today.
                Case QuickDateType.January
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 1, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 1, DateTime.DaysInMonth(clientDateTime.Year, 1))

                Case QuickDateType.February
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 2, 1)
                    ' DaysInMonth gives 29 in a leap year, so the end follows the calendar.
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 2, DateTime.DaysInMonth(clientDateTime.Year, 2))

                Case QuickDateType.March
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 3, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 3, DateTime.DaysInMonth(clientDateTime.Year, 3))

                Case QuickDateType.April
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 4, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 4, DateTime.DaysInMonth(clientDateTime.Year, 4))
                Case QuickDateType.May
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 5, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 5, DateTime.DaysInMonth(clientDateTime.Year, 5))
                Case QuickDateType.June
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 6, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 6, DateTime.DaysInMonth(clientDateTime.Year, 6))
                Case QuickDateType.July
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 7, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 7, DateTime.DaysInMonth(clientDateTime.Year, 7))
                Case QuickDateType.August
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 8, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 8, DateTime.DaysInMonth(clientDateTime.Year, 8))
                Case QuickDateType.September
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 9, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 9, DateTime.DaysInMonth(clientDateTime.Year, 9))
                Case QuickDateType.October
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 10, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 10, DateTime.DaysInMonth(clientDateTime.Year, 10))
                Case QuickDateType.November
                    'rebuild the date range
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 11, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 11, DateTime.DaysInMonth(clientDateTime.Year, 11))
                Case QuickDateType.December
                    Me._startDate.xDate = New DateTime(clientDateTime.Year, 12, 1)
                    Me._endDate.xDate = New DateTime(clientDateTime.Year, 12, DateTime.DaysInMonth(clientDateTime.Year, 12))
                ' Both boxes are set to the client's current time, and that value becomes their
                ' today reference before xDateBindable is set to Nothing on each.
                Case QuickDateType.All

                    Dim serversOffset As Integer = HttpContext.Current.Application("TimeZoneOffset")

                    Me._startDate.xDate = clientDateTime
                    Me._endDate.xDate = clientDateTime
                    'if user clicks arrows then make sure to use that date
                    Me._startDate.xTodaysDate = Me._startDate.xDate
                    Me._endDate.xTodaysDate = Me._endDate.xDate
                    Me._startDate.xDateBindable = Nothing
                    Me._endDate.xDateBindable = Nothing

            End Select
            ' The value is stored after the boxes are updated, including for None and Custom,
            ' which change nothing.
            _selectedQuickDate = Value
        End Set
    End Property
    ''' <summary>
    ''' The same text goes to both boxes. This does not call EnsureChildControls, so the children
    ''' must already exist, which the Init handler ensures.
    ''' </summary>
    Public WriteOnly Property DateEmpty() As String

        Set(ByVal str As String)
            Me._startDate.Text = str
            Me._endDate.Text = str
        End Set

    End Property
    ''' <summary>
    ''' Returns the box's raw xDate, with no time picker, sentinel or time-of-day adjustment, unlike
    ''' StartDate.
    ''' </summary>
    Public ReadOnly Property xStartDate() As DateTime
        Get
            Return Me._startDate.xDate
        End Get
    End Property
    Public ReadOnly Property xEndDate() As DateTime
        Get
            Return Me._endDate.xDate
        End Get
    End Property
    ''' <summary>
    ''' The text as held by the box, with no parsing or culture handling.
    ''' </summary>
    Public ReadOnly Property StartDateText() As String
        Get
            Return Me._startDate.Text
        End Get
    End Property
    Public ReadOnly Property EndDateText() As String
        Get
            Return Me._endDate.Text
        End Get
    End Property
    ''' <summary>
    ''' Reads the picker directly, without the precedence or fallback used by StartDate.
    ''' </summary>
    Public ReadOnly Property xStartTime() As DateTime
        Get
            Return Me._startTime.xDateTime
        End Get
    End Property
    Public ReadOnly Property xEndTime() As DateTime
        Get
            Return Me._endTime.xDateTime
        End Get
    End Property
    Public ReadOnly Property StartTimeText() As String
        Get
            Return Me._startTime.Text
        End Get
    End Property
    Public ReadOnly Property EndTimeText() As String
        Get
            Return Me._endTime.Text
        End Get
    End Property
    ''' <summary>
    ''' The time picker wins when it has a value. Otherwise the date box is used, and an empty
    ''' box gives the 1965 sentinel. If the date box has a value but no DateFormatOverride is
    ''' set, the box's date is returned at 00:00.
    ''' </summary>
    Public Property StartDate() As System.DateTime
        Get
            ' The picker's value is returned whole, date included, so the date box is not
            ' consulted at all when a time is present.
            If Me._startTime.xIsEmpty = False Then
                Return Me._startTime.xDateTime
            ElseIf Me._startDate.xIsEmpty = False Then
                'check for DateFormatOverride
                If Not Page.Application("DateFormatOverride") Is Nothing Then
                    Dim dateFormat As String = Page.Application("DateFormatOverride").ToString
                    Dim culture As String = String.Empty
                    ' "d/M/yyyy" maps to en-AU, and the other three listed patterns map to en-US.
                    If dateFormat = "d/M/yyyy" Then
                        culture = "en-AU"
                    ElseIf (dateFormat = "M/d/yyyy" Or dateFormat = "yyyy/MM/dd" Or dateFormat = "yyyy/M/d") Then
                        culture = "en-US"
                    End If

                    Dim newCulture As New System.Globalization.CultureInfo(culture)
                    ' This changes the culture of the current thread, not just this control, so
                    ' any later culture-dependent formatting or parsing on that thread in the same
                    ' request sees it.
                    Threading.Thread.CurrentThread().CurrentCulture = newCulture
                    Threading.Thread.CurrentThread().CurrentUICulture = newCulture


                    ' The date is formatted with the override pattern and then converted back
                    ' to a Date on the next line. That conversion reads the text with the same
                    ' pattern and culture, so day and month keep their places.
                    Dim dateSubString As String = Convert.ToDateTime(Me._startDate.xDate).ToString(Page.Application("DateFormatOverride"))
                    Dim fixedDate As Date = Date.ParseExact(dateSubString, dateFormat, newCulture)
                    ' The time is cleared to midnight, as in the path without an override.
                    fixedDate = New Date(fixedDate.Year, fixedDate.Month, fixedDate.Day, 0, 0, 0)

                    Return fixedDate
                End If
                Dim boxDate As Date = Me._startDate.xDate
                ' For example, a box date of the 15th at 14:30 is returned as the 15th at 00:00.
                Return New Date(boxDate.Year, boxDate.Month, boxDate.Day, 0, 0, 0)
            Else
                'default of 1965 returned so that when time arg is empty then ranges use 1965 as their start date 'start of all time
                Return New Date(1965, 1, 1, 0, 0, 0)
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            ' The time of day goes to the picker as TimeSpan text, so 14:30 becomes "14:30:00",
            ' and the date part goes to the box.
            Me.EnsureChildControls()
            Me._startTime.xDateTime = Value.TimeOfDay.ToString
            'if DateFOrmatOVerride then use XMl value for date
            If Not Page.Application("DateFormatOverride") Is Nothing And Page.Application("DateFormatOverride") <> "" Then
                If Not Page.Application("DateFormatOverride") Is Nothing Then
                    Dim dateFormat As String = Page.Application("DateFormatOverride").ToString
                    Dim culture As String = String.Empty
                    If dateFormat = "d/M/yyyy" Then
                        culture = "en-AU"
                    ElseIf (dateFormat = "M/d/yyyy" Or dateFormat = "yyyy/MM/dd" Or dateFormat = "yyyy/M/d") Then
                        culture = "en-US"
                    End If

                    Dim newCulture As New System.Globalization.CultureInfo(culture)
                    Threading.Thread.CurrentThread().CurrentCulture = newCulture
                    Threading.Thread.CurrentThread().CurrentUICulture = newCulture
                End If

                ' For example, with "d/M/yyyy", the 5th day of the 3rd month is stored as text
                ' starting "5/3/".
                ViewState.Add("xdate", Value.Date.ToString(Page.Application("DateFormatOverride")))
                ' The box is given the date itself, so no culture can swap day and month.
                Me._startDate.xDate = Value.Date
            Else
                ' Without an override the ViewState text is always M/d/yyyy, and the box is
                ' given the date itself.
                ViewState.Add("xdate", Value.Date.ToString("M/d/yyyy"))
                Me._startDate.xDate = Value.Date
            End If
        End Set
    End Property
    ''' <summary>
    ''' This follows the same precedence as StartDate: time picker first, then date box, then
    ''' the 2078-12-30 23:59 sentinel. A date with no override likewise returns the box's
    ''' date, here at 23:59:00.
    ''' </summary>
    Public Property EndDate() As System.DateTime
        Get
            ' The end-of-range time is 23:59:00 on both date paths, not 23:59:59 as in the Today
            ' case of SelectedQuickDate.
            If Me._endTime.xIsEmpty = False Then
                Return Me._endTime.xDateTime
            ElseIf Me._endDate.xIsEmpty = False Then
                'check for DateFormatOverride
                If Not Page.Application("DateFormatOverride") Is Nothing Then


                    Dim dateFormat As String = Page.Application("DateFormatOverride").ToString
                    Dim culture As String = String.Empty

                    If dateFormat = "d/M/yyyy" Then
                        culture = "en-AU"
                    ElseIf (dateFormat = "M/d/yyyy" Or dateFormat = "yyyy/MM/dd" Or dateFormat = "yyyy/M/d") Then
                        culture = "en-US"
                    End If

                    Dim newCulture As New System.Globalization.CultureInfo(culture)
                    Threading.Thread.CurrentThread().CurrentCulture = newCulture
                    Threading.Thread.CurrentThread().CurrentUICulture = newCulture

                    Dim dateSubString As String = Convert.ToDateTime(Me._endDate.xDate).ToString(Page.Application("DateFormatOverride"))

                    Dim fixedDate As Date = Date.ParseExact(dateSubString, dateFormat, newCulture)
                    ' The parsed date's time is replaced with 23:59:00.
                    fixedDate = New Date(fixedDate.Year, fixedDate.Month, fixedDate.Day, 23, 59, 0)

                    Return fixedDate
                End If
                Dim boxDate As Date = Me._endDate.xDate
                Return New Date(boxDate.Year, boxDate.Month, boxDate.Day, 23, 59, 0)
            Else
                'default of 2078 returned so that when time arg is empty then ranges use an end of all time
                Return New Date(2078, 12, 30, 23, 59, 0)
            End If

        End Get
        Set(ByVal Value As System.DateTime)
            ' Mirrors the StartDate setter, sending the time to the end picker and the date to the
            ' end box.
            Me.EnsureChildControls()
            Me._endTime.xDateTime = Value.TimeOfDay.ToString
            'if DateFOrmatOVerride then use XML value for date

            If Not Page.Application("DateFormatOverride") Is Nothing And Page.Application("DateFormatOverride") <> "" Then
                If Not Page.Application("DateFormatOverride") Is Nothing Then

                    Dim dateFormat As String = Page.Application("DateFormatOverride").ToString
                    Dim culture As String = String.Empty
                    If dateFormat = "d/M/yyyy" Then
                        culture = "en-AU"
                    ElseIf (dateFormat = "M/d/yyyy" Or dateFormat = "yyyy/MM/dd" Or dateFormat = "yyyy/M/d") Then
                        culture = "en-US"
                    End If

                    Dim newCulture As New System.Globalization.CultureInfo(culture)
                    Threading.Thread.CurrentThread().CurrentCulture = newCulture
                    Threading.Thread.CurrentThread().CurrentUICulture = newCulture
                End If

                ' This writes the same "xdate" key as the StartDate setter, so whichever setter
                ' runs last leaves its date text there.
                ViewState.Add("xdate", Value.Date.ToString(Page.Application("DateFormatOverride")))
                Me._endDate.xDate = Value.Date
            Else
                ViewState.Add("xdate", Value.Date.ToString("M/d/yyyy"))
                Me._endDate.xDate = Value.Date
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read only in OnPreRender, where False removes the "All" menu item.
    ''' </summary>
    Public Property IncludeAll() As Boolean
        Get
            Return _includeAll
        End Get
        Set(ByVal Value As Boolean)
            _includeAll = Value
        End Set
    End Property
    ''' <summary>
    ''' Each of the four flags is copied to its validator or time picker in OnPreRender, unless
    ''' IsAllRequired is True.
    ''' </summary>
    Public Property IsStartDateBoxRequired() As Boolean
        Get
            Return _isStartDateBoxRequired
        End Get
        Set(ByVal Value As Boolean)
            _isStartDateBoxRequired = Value
        End Set
    End Property
    Public Property IsEndDateBoxRequired() As Boolean
        Get
            Return _isEndDateBoxRequired
        End Get
        Set(ByVal Value As Boolean)
            _isEndDateBoxRequired = Value
        End Set
    End Property
    Public Property IsStartTimeBoxRequired() As Boolean
        Get
            Return _isStartTimeBoxRequired
        End Get
        Set(ByVal Value As Boolean)
            _isStartTimeBoxRequired = Value
        End Set
    End Property
    Public Property IsEndTimeBoxRequired() As Boolean
        Get
            Return _isEndTimeBoxRequired
        End Get
        Set(ByVal Value As Boolean)
            _isEndTimeBoxRequired = Value
        End Set
    End Property
    ''' <summary>
    ''' When True, OnPreRender sets both RequiredFieldValidators and both time pickers to required.
    ''' </summary>
    Public Property IsAllRequired() As Boolean
        Get
            Return _isAllRequired
        End Get
        Set(ByVal Value As Boolean)
            _isAllRequired = Value
        End Set
    End Property

#End Region

#Region "Life cycle"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Uses the Session offset only, without the ViewState fallback that SelectedQuickDate uses.
    ''' </summary>
    Public Function GetClientDate() As Date
        Return DateTime.Now().AddSeconds(HttpContext.Current.Session("clientoffsetseconds"))

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Singular methods: called once by the Framework.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected Overrides Sub CreateChildControls()
        ' The boxes are built first because the time pickers, the menu and the validators refer to
        ' them by ID. Those IDs are resolved inside this naming container.
        _startDate = New DateTextBox
        _startDate.ID = Me.ID & "_QuickDateTimeRange_start"
        _startDate.CssClass = "ReadOnlyFlat"
        _startDate.xEnableContextMenuB = False
        _startDate.xPopupCalendar.xAutoSharedCalendarB = True
        _startDate.xPopupCalendar.xPressedCssClass = _startDate.xPopupCalendar.xCalendar.xSelectedCSSClass
        _startDate.xTrueBrowser.xSupportsMonthYearPickerB = False
        _startDate.xTodayCommandKeys = "SPACE T N ENTER"

        _startDate.xPopupCalendar.xCalendar.CssClass = "CSCCalendarNoFilter"


        _endDate = New DateTextBox
        _endDate.ID = Me.ID & "_QuickDateTimeRange_end"
        _endDate.CssClass = "ReadOnlyFlat"
        _endDate.xEnableContextMenuB = False
        _endDate.xPopupCalendar.xAutoSharedCalendarB = True
        _endDate.xPopupCalendar.xPressedCssClass = _endDate.xPopupCalendar.xCalendar.xSelectedCSSClass
        _endDate.xTrueBrowser.xSupportsMonthYearPickerB = False
        _endDate.xTodayCommandKeys = "SPACE T N ENTER"
        _endDate.xPopupCalendar.xCalendar.CssClass = "CSCCalendarNoFilter"
        ' A new range posted by either box raises SelectedIndexChanged.
        AddHandler _startDate.TextChanged, AddressOf dates_TextChanged
        AddHandler _endDate.TextChanged, AddressOf dates_TextChanged

        _startTime = New ZENMERELNewTimePicker
        _startTime.ID = Me.ID & "_qt_start"
        ' Links the picker to its date box by the box's ID, so the box must already have its ID.
        _startTime.xDateTextBoxControlID = Me._startDate.ID

        _endTime = New ZENMERELNewTimePicker
        _endTime.ID = Me.ID & "_qt_end"
        _endTime.xDateTextBoxControlID = Me._endDate.ID

        'setup the quickDateMenu
        _quickDateMenu.ID = Me.ID & "_qd"
        ' The start box is told which box ends the range, and the menu is attached to the start
        ' box.
        _startDate.xRangeEndControlID = _endDate.ID
        _quickDateMenu.xDateTextBoxControlID = _startDate.ID

        'setup the quickDateMenu
        Dim quickDateMenuItem As New QuickDateItem

        ' Items are added in display order: All, Today, Yesterday, This Month, Last Month, This
        ' Year, Last Year, a blank separator, then the twelve months. OnPreRender finds "All" by
        ' its xName, so renaming it would stop the removal.
        quickDateMenuItem.xQuickRange = QuickRange.All
        quickDateMenuItem.xName = "All"
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Today
        quickDateMenuItem.xName = "Today"
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Yesterday
        quickDateMenuItem.xName = "Yesterday"
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.ThisMonth
        quickDateMenuItem.xName = "This Month"
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.LastMonth
        quickDateMenuItem.xName = "Last Month"
        _quickDateMenu.xItems.Add(quickDateMenuItem)


        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.ThisYear
        quickDateMenuItem.xName = "This Year"
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.LastYear
        quickDateMenuItem.xName = "Last Year"
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        'blank layer
        quickDateMenuItem = New QuickDateItem
        ' The separator has only an empty name and no range set.
        quickDateMenuItem.xName = ""
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        'January
        quickDateMenuItem = New QuickDateItem
        ' The month items use fixed dates in the server's current year (Today) at creation time,
        ' while the month cases of SelectedQuickDate use the client-shifted year, so the two can
        ' differ around the new year.
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "January"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 1, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        ' DaysInMonth makes each month end on its true last day, 28 or 29 for February.
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 1, DateTime.DaysInMonth(Today.Year, 1))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'February
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "February"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 2, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 2, DateTime.DaysInMonth(Today.Year, 2))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'March
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "March"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 3, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 3, DateTime.DaysInMonth(Today.Year, 3))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'April
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "April"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 4, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 4, DateTime.DaysInMonth(Today.Year, 4))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'May
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "May"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 5, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 5, DateTime.DaysInMonth(Today.Year, 5))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'June
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "June"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 6, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 6, DateTime.DaysInMonth(Today.Year, 6))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'July
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "July"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 7, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 7, DateTime.DaysInMonth(Today.Year, 7))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'August
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "August"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 8, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 8, DateTime.DaysInMonth(Today.Year, 8))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'September
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "September"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 9, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 9, DateTime.DaysInMonth(Today.Year, 9))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'October
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "October"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 10, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 10, DateTime.DaysInMonth(Today.Year, 10))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'November
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "November"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 11, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 11, DateTime.DaysInMonth(Today.Year, 11))
        _quickDateMenu.xItems.Add(quickDateMenuItem)
        'December
        quickDateMenuItem = New QuickDateItem
        quickDateMenuItem.xQuickRange = QuickRange.Date
        quickDateMenuItem.xName = "December"
        quickDateMenuItem.xStartDate.xDateType = DateType.Actual
        quickDateMenuItem.xStartDate.xActualDate = New Date(Today.Year, 12, 1)
        quickDateMenuItem.xEndDate.xDateType = DateType.Actual
        quickDateMenuItem.xEndDate.xActualDate = New Date(Today.Year, 12, DateTime.DaysInMonth(Today.Year, 12))
        _quickDateMenu.xItems.Add(quickDateMenuItem)

        'set up validatort
        _startValidator = New RequiredFieldValidator()
        _startValidator.ID = Me.ID + "_reqStart"
        _startValidator.ControlToValidate = Me._startDate.ID
        _startValidator.EnableClientScript = True
        _startValidator.Display = ValidatorDisplay.Dynamic
        _startValidator.CssClass = "error1"
        _startValidator.ToolTip = "Must have a start date."

        _endValidator = New RequiredFieldValidator()
        _endValidator.ID = Me.ID + "_reqEnd"
        _endValidator.ControlToValidate = Me._endDate.ID
        _endValidator.EnableClientScript = True
        _endValidator.Display = ValidatorDisplay.Dynamic
        _endValidator.CssClass = "error1"
        _endValidator.ToolTip = "Must have an end date."


        ' The range validators compare as dates; their minimum and maximum are set only in
        ' LoadDateFormat, and only when an override is present.
        _StartRangeValidator = New RangeValidator()
        _StartRangeValidator.ID = "_rangestart"
        _StartRangeValidator.ControlToValidate = Me._startDate.ID
        _StartRangeValidator.EnableClientScript = True
        _StartRangeValidator.Display = ValidatorDisplay.Dynamic
        _StartRangeValidator.CssClass = "error1"
        _StartRangeValidator.ToolTip = "Must have a valid date."
        _StartRangeValidator.Type = ValidationDataType.Date

        _EndRangeValidator = New RangeValidator
        _EndRangeValidator.ID = Me.ID + "_rangeend"
        _EndRangeValidator.ControlToValidate = Me._endDate.ID
        _EndRangeValidator.EnableClientScript = True
        _EndRangeValidator.Display = ValidatorDisplay.Dynamic
        _EndRangeValidator.CssClass = "error1"
        _EndRangeValidator.ToolTip = "Must have a valid date."
        _EndRangeValidator.Type = ValidationDataType.Date

        ' The order here does not decide the layout, because RenderChildren writes the children
        ' itself.
        Me.Controls.Add(Me._quickDateMenu)
        Me.Controls.Add(Me._startDate)
        Me.Controls.Add(Me._startTime)
        Me.Controls.Add(Me._startValidator)
        Me.Controls.Add(Me._endDate)
        Me.Controls.Add(Me._endTime)
        Me.Controls.Add(Me._endValidator)
        Me.Controls.Add(Me._EndRangeValidator)
        Me.Controls.Add(Me._StartRangeValidator)
        ' Marks creation as done, so later EnsureChildControls calls do not build the children
        ' again.
        Me.ChildControlsCreated = True

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Repetitious methods: called many times.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Raised once for a postback in which the start or end date changed.
    ''' </summary>
    Private Sub dates_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The first change in a request raises the event and later ones are ignored.
        If Not _rangeChangedRaised Then
            _rangeChangedRaised = True
            RaiseEvent SelectedIndexChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Since this override renders children by hand, a child added to Controls but not listed here
    ''' is not rendered. The layout is: menu, start box, start time and its validators, the word
    ''' "to", then the end controls.
    ''' </summary>
    Protected Overrides Sub RenderChildren(ByVal writer As System.Web.UI.HtmlTextWriter)
        Me._quickDateMenu.RenderControl(writer)
        Me._startDate.RenderControl(writer)
        writer.Write("&nbsp;")
        Me._startTime.RenderControl(writer)
        Me._startValidator.RenderControl(writer)
        Me._StartRangeValidator.RenderControl(writer)
        writer.Write("&nbsp;to&nbsp;")
        Me._endDate.RenderControl(writer)
        writer.Write("&nbsp;")
        Me._endTime.RenderControl(writer)
        Me._endValidator.RenderControl(writer)
        Me._EndRangeValidator.RenderControl(writer)
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As System.EventArgs)
        ' The base call runs first, and the settings below are applied afterwards, so they reflect
        ' any changes made by postback handlers earlier in the request.
        MyBase.OnPreRender(e)


        ' Runs again after Init, so the thread culture, box formats and validator ranges are set
        ' once more just before rendering.
        LoadDateFormat()

        ' Both the library's xAutoPostBackB and the standard AutoPostBack are set, keeping them in
        ' step.
        Me._startDate.xAutoPostBackB = Me.AutoPostBack
        Me._endDate.xAutoPostBackB = Me.AutoPostBack

        Me._startDate.AutoPostBack = Me.AutoPostBack
        Me._endDate.AutoPostBack = Me.AutoPostBack

        ' The menu items are rebuilt on every request by CreateChildControls, so the removal is
        ' repeated on each request where IncludeAll is False.
        If Me._includeAll = False Then
            Dim quickDateMenuItem As QuickDateItem = Nothing
            For Each item As QuickDateItem In Me._quickDateMenu.xItems
                If item.xName = "All" Then
                    quickDateMenuItem = item
                    quickDateMenuItem.xEndDate.ToString()
                    quickDateMenuItem.xStartDate.ToString()
                    Exit For
                End If
            Next
            Me._quickDateMenu.xItems.Remove(quickDateMenuItem)

        End If
        'get rid of the all menu listing


        If Me.IsAllRequired = True Then
            ' Every requirement takes the single IsAllRequired value, so the four individual flags
            ' have no effect here.
            Me._endValidator.Enabled = Me.IsAllRequired
            Me._startTime.IsRequired = Me.IsAllRequired
            Me._startValidator.Enabled = Me.IsAllRequired
            Me._endTime.IsRequired = Me.IsAllRequired
        Else
            ' Each validator or picker follows its own flag.
            Me._startValidator.Enabled = Me.IsStartDateBoxRequired
            Me._startTime.IsRequired = Me.IsStartTimeBoxRequired
            Me._endValidator.Enabled = Me.IsEndDateBoxRequired
            Me._endTime.IsRequired = Me.IsEndTimeBoxRequired

        End If

        ' With "d/M/yyyy" both range validators are disabled, matching LoadDateFormat. Any other
        ' value, including no override, enables them.
        If Me.Page.Application("DateFormatOverride") = "d/M/yyyy" Then
            Me._StartRangeValidator.Enabled = False
            Me._EndRangeValidator.Enabled = False
        Else
            Me._EndRangeValidator.Enabled = True
            Me._StartRangeValidator.Enabled = True
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Forcing child creation at Init lets properties that read the boxes directly, such as
    ''' xStartDate, work from then on, and the format is applied before postback data is handled.
    ''' </summary>
    Private Sub ZENMERELQuickDateTimeRange_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Me.EnsureChildControls()
        LoadDateFormat()
    End Sub


    ''' <summary>
    ''' Applies the override pattern to both boxes, switches the thread culture, and sets the
    ''' validator bounds in the same day, month and year order as the pattern; without an override
    ''' nothing changes.
    ''' </summary>
    Private Sub LoadDateFormat()
        'check for DateFormatOverride
        If Not Me.Page.Application("DateFormatOverride") Is Nothing Then
            ' The clone gives a writable copy, so changing ShortDatePattern does not touch the
            ' culture's own settings. It is taken before the thread culture is switched below, so
            ' the other formats come from the culture active at the time of the call. Both boxes
            ' share this one instance.
            Dim formatInfo As DateTimeFormatInfo = CType(CultureInfo.CurrentCulture.DateTimeFormat.Clone, DateTimeFormatInfo)
            formatInfo.ShortDatePattern = Me.Parent.Page.Application("DateFormatOverride")
            Me._startDate.xDateTimeFormatInfo = formatInfo
            Me._endDate.xDateTimeFormatInfo = formatInfo

            Dim dateFormat As String = Page.Application("DateFormatOverride").ToString
            Dim culture As String = String.Empty
            If dateFormat = "d/M/yyyy" Then
                culture = "en-AU"
            ElseIf (dateFormat = "M/d/yyyy" Or dateFormat = "yyyy/MM/dd" Or dateFormat = "yyyy/M/d") Then
                culture = "en-US"
            End If

            Dim newCulture As New System.Globalization.CultureInfo(culture)
            Threading.Thread.CurrentThread().CurrentCulture = newCulture
            Threading.Thread.CurrentThread().CurrentUICulture = newCulture

            Dim minDate As String = ""
            Dim maxDate As String = ""
            ' Each bound is written in the same order as its pattern, so the validator's Date
            ' comparison reads it the same way the box's text is read.
            Select Case Me.Page.Application("DateFormatOverride").ToString

                Case "d/M/yyyy" 'aussie
                    minDate = "1/1/1753"
                    maxDate = "1/1/2100"
                    ' Here the validators are also turned off, and OnPreRender turns them off
                    ' again for this pattern.
                    _StartRangeValidator.Enabled = False
                    _EndRangeValidator.Enabled = False
                Case "M/d/yyyy" 'usa
                    minDate = "1/1/1753"
                    maxDate = "1/1/2100"
                Case "yyyy/MM/dd", "yyyy/M/d" 'japan
                    minDate = "1753/1/1"
                    maxDate = "2100/1/1"

            End Select
            Me._StartRangeValidator.MinimumValue = minDate
            Me._StartRangeValidator.MaximumValue = maxDate
            Me._EndRangeValidator.MinimumValue = minDate
            Me._EndRangeValidator.MaximumValue = maxDate
        End If
    End Sub
    ''' <summary>
    ''' Reads a "DateFormatOverride" value through the "DataGet" stored procedure and returns the
    ''' first column of the first row.
    ''' </summary>
    Private Function GetDateFormatOverride() As String
        Dim cmd As New SqlClient.SqlCommand
        Dim dbConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))

        With cmd
            .Connection = dbConnection
            .CommandType = Data.CommandType.StoredProcedure
            .CommandText = "DataGet"

            Try
                ' The parameter is declared before the connection opens, and its value is set
                ' after opening, just before the query runs.
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)

                dbConnection.Open()


                .Parameters(0).Value = "DateFormatOverride"
                Return .ExecuteScalar
            Finally
                ' Runs whether or not the query throws, so the connection is closed on both paths.
                dbConnection.Close()
            End Try
        End With
    End Function


End Class
