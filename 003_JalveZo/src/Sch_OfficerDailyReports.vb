' Prints an officer's daily details report, grouped by day type, with its layout loaded from the
' embedded JalveZo.Sch_OfficerDailyReports.rpx resource. The caller sets StartDate and EndDate
' before the report runs. ReportStart turns those dates into the page-header range text, and
' FetchData fills the header, group and detail boxes from each record. Both handlers read the
' application-wide DateFormatOverride setting through HttpContext.Current, so the report must run
' inside a web request. Both also switch the thread culture while formatting and set it back to
' en-US afterwards, and FetchData relies on that en-US state to parse its own date text back.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Globalization
Imports System.Web

Public Class Sch_OfficerDailyReports
    Inherits ActiveReport
    ''' <summary>
    ''' These bound the range shown in the page header. If they are never set, they keep
    ''' DateTime.MinValue and print with year 0001.
    ''' </summary>
    Private _StartDate As DateTime
    Private _EndDate As DateTime
    ''' <summary>
    ''' None of the handlers here read this value. The header name comes from each record's officer
    ''' field instead.
    ''' </summary>
    Private _Officer As String

#Region " Properties "
    Public Property StartDate() As DateTime
        Get
            Return Me._StartDate
        End Get
        Set(ByVal Value As DateTime)
            Me._StartDate = Value
        End Set
    End Property

    Public Property EndDate() As DateTime
        Get
            Return Me._EndDate
        End Get
        Set(ByVal Value As DateTime)
            Me._EndDate = Value
        End Set
    End Property

    Public Property Officer() As String
        Get
            Return Me._Officer
        End Get
        Set(ByVal Value As String)
            Me._Officer = Value
        End Set
    End Property
#End Region

    Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Runs once, before any record is fetched. Both dates start as M/d/yyyy text. When
    ''' DateFormatOverride holds a non-empty value, each date is formatted again with that pattern
    ''' after the thread culture is switched, because a / in a custom pattern prints as the current
    ''' culture's date separator. For example, day 5 of month 12 reads 12/5/yyyy by default but
    ''' 5/12/yyyy under d/M/yyyy.
    ''' </summary>
    Protected Sub Sch_OfficerDailyReports_ReportStart(ByVal o As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Dim theCultureInfo As CultureInfo
        Dim sCultureString As String
        Dim sStartDate As String
        Dim sEndDate As String
        Dim S As Date = Me.StartDate
        Dim EndDt As Date = Me.EndDate
        ' These use whatever culture the thread holds on entry, so the / may print as another
        ' separator unless an override replaces this text.
        sStartDate = S.ToString("M/d/yyyy")
        sEndDate = EndDt.ToString("M/d/yyyy")
        Dim sCultureString1 As String

        If sStartDate <> "" Then
            If HttpContext.Current.Application("DateFormatOverride") <> Nothing And HttpContext.Current.Application("DateFormatOverride") <> "" Then
                If Not HttpContext.Current.Application("DateFormatOverride") Is Nothing Then
                    ' Only d/M/yyyy maps to en-AU, and the three month-first or year-first
                    ' patterns map to en-US. The culture is set before formatting so that its
                    ' separator is the one printed.
                    If HttpContext.Current.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                        sCultureString = "en-AU"
                    ElseIf HttpContext.Current.Application("DateFormatOverride").ToString = "M/d/yyyy" Or HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                        sCultureString = "en-US"
                    End If
                    theCultureInfo = New CultureInfo(sCultureString)
                    System.Threading.Thread.CurrentThread.CurrentCulture = theCultureInfo
                    System.Threading.Thread.CurrentThread.CurrentUICulture = theCultureInfo
                    sStartDate = S.ToString(HttpContext.Current.Application("DateFormatOverride"))
                End If
            End If
        End If

        ' This repeats the start-date mapping for the end date and replaces whatever culture the
        ' start-date block left on the thread.
        If sEndDate <> "" Then
            If HttpContext.Current.Application("DateFormatOverride") <> Nothing And HttpContext.Current.Application("DateFormatOverride") <> "" Then
                If Not HttpContext.Current.Application("DateFormatOverride") Is Nothing Then
                    If HttpContext.Current.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                        sCultureString1 = "en-AU"
                    ElseIf HttpContext.Current.Application("DateFormatOverride").ToString = "M/d/yyyy" Or HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                        sCultureString1 = "en-US"
                    End If
                    theCultureInfo = New CultureInfo(sCultureString1)
                    System.Threading.Thread.CurrentThread.CurrentCulture = theCultureInfo
                    System.Threading.Thread.CurrentThread.CurrentUICulture = theCultureInfo
                    sEndDate = EndDt.ToString(HttpContext.Current.Application("DateFormatOverride"))
                End If
            End If
        End If

        ' The label is built only after both conversions, so it shows the override pattern
        ' whenever one is set.
        Me.lblDateRangeMessage.Text = "Dates from " & sStartDate & " to " & sEndDate

        ' This leaves the thread in en-US, which FetchData counts on when it turns txtDate text
        ' back into a DateTime.
        Dim theCultureInfo1 As New System.Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentCulture = theCultureInfo1
        System.Threading.Thread.CurrentThread.CurrentUICulture = theCultureInfo1
    End Sub

    ''' <summary>
    ''' Runs for each record. The day type goes into the group-header box, and every record with an
    ''' officer value rewrites the page-header label.
    ''' </summary>
    Protected Sub Sch_OfficerDailyReports_FetchData(ByVal o As Object, ByVal e As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        If Not Me.Fields("day_type").Value Is Nothing Then
            Me.txtDayType.Text = Me.Fields("day_type").Value.ToString
        End If

        If Not Me.Fields("officer").Value Is Nothing Then
            Me.lblHeader.Text = "Daily Details Report for " & Me.Fields("officer").Value.ToString
        End If

        If Not Me.Fields("date").Value Is Nothing Then
            ' ToShortDateString drops the time part and follows the thread culture, which
            ' ReportStart or the previous fetch left at en-US.
            Me.txtDate.Text = Convert.ToDateTime(Me.Fields("date").Value).ToShortDateString
            If Me.txtDate.Text <> "" Then
                Dim theCultureInfo1 As New System.Globalization.CultureInfo("en-US")
                System.Threading.Thread.CurrentThread.CurrentCulture = theCultureInfo1
                System.Threading.Thread.CurrentThread.CurrentUICulture = theCultureInfo1
                ' This parses the text just written under en-US, so the round trip gives the same
                ' day. Under a day-first culture, text such as 12/5 would read as the 12th of
                ' month 5 and swap day and month.
                Dim defaultDateValue As DateTime = Convert.ToDateTime(Me.txtDate.Text)
                If HttpContext.Current.Application("DateFormatOverride") <> Nothing And HttpContext.Current.Application("DateFormatOverride") <> "" Then
                    If Not HttpContext.Current.Application("DateFormatOverride") Is Nothing Then
                        Dim sCultureString As String
                        If HttpContext.Current.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                            sCultureString = "en-AU"
                        ElseIf HttpContext.Current.Application("DateFormatOverride").ToString = "M/d/yyyy" Or HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                            sCultureString = "en-US"
                        End If
                        Dim theCultureInfo As New CultureInfo(sCultureString)
                        System.Threading.Thread.CurrentThread.CurrentCulture = theCultureInfo
                        System.Threading.Thread.CurrentThread.CurrentUICulture = theCultureInfo
                    End If
                    ' The override pattern is applied under the culture chosen just above, so with
                    ' d/M/yyyy the day comes first and the / prints as the en-AU separator.
                    Me.txtDate.Text = defaultDateValue.ToString(HttpContext.Current.Application("DateFormatOverride"))
                Else
                    ' Without an override, the date is formatted as M/d/yyyy, parsed back to a
                    ' Date, and assigned through an implicit Date-to-String conversion, all under
                    ' en-US.
                    Me.txtDate.Text = Convert.ToDateTime(defaultDateValue.ToString("M/d/yyyy"))
                End If
            End If
        End If

        ' Restoring en-US after every record means the next fetch parses its date text under the
        ' same culture it was written in.
        Dim theCultureInfoE As New System.Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentCulture = theCultureInfoE
        System.Threading.Thread.CurrentThread.CurrentUICulture = theCultureInfoE
    End Sub

    ''' <summary>
    ''' Loads the embedded layout, then binds sections by name and controls by position. Each index
    ''' must match the control order in the rpx, or the CType cast fails with an
    ''' InvalidCastException.
    ''' </summary>
    Public Sub InitializeReport()
      LoadLayout(Me.GetType, "JalveZo.Sch_OfficerDailyReports.rpx")
      Me.ReportHeader = CType(Me.Sections("ReportHeader"),DataDynamics.ActiveReports.ReportHeader)
      Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
      Me.ghDayTypes = CType(Me.Sections("ghDayTypes"),DataDynamics.ActiveReports.GroupHeader)
      Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
      Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"),DataDynamics.ActiveReports.GroupFooter)
      Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
      Me.ReportFooter = CType(Me.Sections("ReportFooter"),DataDynamics.ActiveReports.ReportFooter)
      Me.lblHeader = CType(Me.PageHeader.Controls(0),DataDynamics.ActiveReports.Label)
      Me.lblDateRangeMessage = CType(Me.PageHeader.Controls(1),DataDynamics.ActiveReports.Label)
      Me.Label = CType(Me.PageHeader.Controls(2),DataDynamics.ActiveReports.Label)
      Me.Label1 = CType(Me.PageHeader.Controls(3),DataDynamics.ActiveReports.Label)
      Me.Line = CType(Me.PageHeader.Controls(4),DataDynamics.ActiveReports.Line)
      Me.Line1 = CType(Me.PageHeader.Controls(5),DataDynamics.ActiveReports.Line)
      Me.Line2 = CType(Me.PageHeader.Controls(6),DataDynamics.ActiveReports.Line)
      Me.txtDayType = CType(Me.ghDayTypes.Controls(0),DataDynamics.ActiveReports.TextBox)
      Me.Line3 = CType(Me.ghDayTypes.Controls(1),DataDynamics.ActiveReports.Line)
      Me.txtDate = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.TextBox)
      Me.txtNotes = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.TextBox)
      Me.Line4 = CType(Me.GroupFooter1.Controls(0),DataDynamics.ActiveReports.Line)
      Me.TextBox = CType(Me.GroupFooter1.Controls(1),DataDynamics.ActiveReports.TextBox)
      Me.Label2 = CType(Me.GroupFooter1.Controls(2),DataDynamics.ActiveReports.Label)
      Me.Line5 = CType(Me.GroupFooter1.Controls(3),DataDynamics.ActiveReports.Line)
    End Sub

    ''' <summary>
    ''' These are declared WithEvents so that section events can use Handles clauses. They stay
    ''' Nothing until InitializeReport assigns them.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents ghDayTypes As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private lblHeader As DataDynamics.ActiveReports.Label = Nothing
    Private lblDateRangeMessage As DataDynamics.ActiveReports.Label = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Line As DataDynamics.ActiveReports.Line = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private Line2 As DataDynamics.ActiveReports.Line = Nothing
    Private txtDayType As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line3 As DataDynamics.ActiveReports.Line = Nothing
    Private txtDate As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtNotes As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line4 As DataDynamics.ActiveReports.Line = Nothing
    Private TextBox As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Line5 As DataDynamics.ActiveReports.Line = Nothing

End Class
