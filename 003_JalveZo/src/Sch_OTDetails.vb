' Builds an overtime-details report on an ActiveReports base, whose sections and controls come
' from an embedded layout and are bound to fields by position. Callers set StartDate and EndDate
' before the report runs, and ReportStart turns them into the header's date-range text. For each
' data row, FetchData fills the date, start time and end time boxes. Both handlers read the
' application-wide DateFormatOverride value and switch the current thread's culture to match it
' while formatting. Each handler sets the culture back to en-US at its end, so thread culture is
' shared state that every formatting step relies on.
Imports System.Web.HttpContext
Imports System.Web
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Threading

Public Class Sch_OTDetails
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' The layout is loaded in the constructor, so the section and control fields are bound before
    ''' any report event handler can run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' This is the first day of the range shown in the header. Only ReportStart reads it, so it
    ''' must be set before the report is run.
    ''' </summary>
    Private _StartDate As DateTime
    Public Property StartDate() As DateTime
        Get
            Return _StartDate
        End Get
        Set(ByVal value As DateTime)
            _StartDate = value
        End Set
    End Property

    ''' <summary>
    ''' This is the last day of the range shown in the header, and it is read only in ReportStart.
    ''' The same rule as StartDate applies.
    ''' </summary>
    Private _EndDate As DateTime
    Public Property EndDate() As DateTime
        Get
            Return _EndDate
        End Get
        Set(ByVal value As DateTime)
            _EndDate = value
        End Set
    End Property


    ''' <summary>
    ''' Runs once, before any rows are fetched. Both dates start out in M/d/yyyy and are reformatted
    ''' only when DateFormatOverride holds a non-empty value. Example: with the override d/M/yyyy,
    ''' the 3rd day of month 2 shows as 3/2/yyyy rather than 2/3/yyyy.
    ''' </summary>
    Protected Sub Sch_OTDetails_ReportStart(ByVal o As Object, ByVal e As EventArgs) Handles Me.ReportStart
        Dim dteStartDate As DateTime = StartDate
        Dim dteEndDate As DateTime = EndDate
        ' These month-first strings are what the header shows when no override is configured.
        Dim startDateMessage As String = dteStartDate.ToString("M/d/yyyy")
        Dim endDateMessage As String = dteEndDate.ToString("M/d/yyyy")

        'check the application variable DateFormatOverride and set the Users required date format.
        'Since we don't use the "Date Format" control so dealing with the DateFormatOverride variable manually
        If startDateMessage <> "" Then
            ' The override is read from HttpContext.Current.Application, so the report has to run
            ' on a thread that has a current web request.
            If System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" Then
                If System.Web.HttpContext.Current.Application("DateFormatOverride") IsNot Nothing Then
                    Dim sDateFmt As String = System.Web.HttpContext.Current.Application("DateFormatOverride").ToString
                    Dim sCulture As String = Nothing
                    ' Maps the pattern to a culture, so the '/' in the pattern renders as that
                    ' culture's date separator. The pattern d/M/yyyy uses en-AU, and the three
                    ' month-first or year-first patterns use en-US.
                    If sDateFmt = "d/M/yyyy" Then
                        sCulture = "en-AU"
                    ElseIf sDateFmt = "M/d/yyyy" Or sDateFmt = "yyyy/MM/dd" Or sDateFmt = "yyyy/M/d" Then
                        sCulture = "en-US"
                    End If
                    Dim ci As New System.Globalization.CultureInfo(sCulture)
                    Thread.CurrentThread.CurrentCulture = ci
                    Thread.CurrentThread.CurrentUICulture = ci
                    ' The override itself is passed as the format pattern, so its tokens decide
                    ' the field order. The culture set just above supplies the separator.
                    startDateMessage = dteStartDate.ToString(System.Web.HttpContext.Current.Application("DateFormatOverride"))
                End If
            End If
        End If

        ' The end of the range goes through the same override steps, so both halves of the header
        ' share one format.
        If endDateMessage <> "" Then
            If System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" Then
                If System.Web.HttpContext.Current.Application("DateFormatOverride") IsNot Nothing Then
                    Dim sDateFmt As String = System.Web.HttpContext.Current.Application("DateFormatOverride").ToString
                    Dim sCulture As String = Nothing
                    If sDateFmt = "d/M/yyyy" Then
                        sCulture = "en-AU"
                    ElseIf sDateFmt = "M/d/yyyy" Or sDateFmt = "yyyy/MM/dd" Or sDateFmt = "yyyy/M/d" Then
                        sCulture = "en-US"
                    End If
                    Dim ci As New System.Globalization.CultureInfo(sCulture)
                    Thread.CurrentThread.CurrentCulture = ci
                    Thread.CurrentThread.CurrentUICulture = ci
                    endDateMessage = dteEndDate.ToString(System.Web.HttpContext.Current.Application("DateFormatOverride"))
                End If
            End If
        End If

        'Shows message on the report that specifies the date range for which this report was generated
        lblDateRangeMessage.Text = "OT details for dates between " & startDateMessage & " and " & endDateMessage

        ' Resets to en-US once the header text is built, so the fetch handler starts from a known
        ' culture rather than whatever the override picked.
        Dim culture As New System.Globalization.CultureInfo("en-US")
        Thread.CurrentThread.CurrentCulture = culture
        Thread.CurrentThread.CurrentUICulture = culture

    End Sub

    ''' <summary>
    ''' Runs once per data row, before the Detail section renders. It fills txtOn from the date
    ''' field, and txtOTStartAt and txtOTEndAt from start_tm and end_tm. When a time field is
    ''' DBNull, that box is not assigned here.
    ''' </summary>
    Protected Sub Sch_OTDetails_FetchData(ByVal o As Object, ByVal e As FetchEventArgs) Handles Me.FetchData
        If Not Fields("date").Value Is Nothing Then
            ' The raw field text is what txtOn keeps when no override is configured. It is
            ' rendered under the culture current at this point, which the previous handler's reset
            ' left as en-US.
            txtOn.Text = Fields("date").value.ToString

            If System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" Then
                If System.Web.HttpContext.Current.Application("DateFormatOverride") IsNot Nothing Then
                    Dim sDateFmt As String = System.Web.HttpContext.Current.Application("DateFormatOverride").ToString
                    Dim sCulture As String = Nothing
                    If sDateFmt = "d/M/yyyy" Then
                        sCulture = "en-AU"
                    ElseIf sDateFmt = "M/d/yyyy" Or sDateFmt = "yyyy/MM/dd" Or sDateFmt = "yyyy/M/d" Then
                        sCulture = "en-US"
                    End If
                    Dim ci As New System.Globalization.CultureInfo(sCulture)
                    Thread.CurrentThread.CurrentCulture = ci
                    Thread.CurrentThread.CurrentUICulture = ci
                    'the call to Convert.ToDateTime again is needed here since it turns the field into a date which can be formatted using ToString()
                    txtOn.Text = Convert.ToDateTime(Fields("date").value.ToString).ToString(System.Web.HttpContext.Current.Application("DateFormatOverride"))
                Else
                    txtOn.Text = Convert.ToDateTime(Fields("date").value.ToString)
                End If
            End If
        End If

        ' Sets en-US before the conversion. Convert.ToDateTime passes a DateTime through unchanged
        ' but parses a string with the current culture, so string times are always read with en-US
        ' rules, whatever the date step above left in place.
        If Not Fields("start_tm").Value Is DBNull.Value Then
            Dim culture As New System.Globalization.CultureInfo("en-US")
            Thread.CurrentThread.CurrentCulture = culture
            Thread.CurrentThread.CurrentUICulture = culture

            Dim myStartTime As Date = Convert.ToDateTime(Fields("start_tm").Value)
            If System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" Then
                If System.Web.HttpContext.Current.Application("DateFormatOverride") IsNot Nothing Then
                    Dim sDateFmt As String = System.Web.HttpContext.Current.Application("DateFormatOverride").ToString
                    Dim sCulture As String = Nothing
                    If sDateFmt = "d/M/yyyy" Then
                        sCulture = "en-AU"
                    ElseIf sDateFmt = "M/d/yyyy" Or sDateFmt = "yyyy/MM/dd" Or sDateFmt = "yyyy/M/d" Then
                        sCulture = "en-US"
                    End If
                    ' The override culture is current only while formatZENMERELTime runs. The next
                    ' field and the final reset change it again.
                    Dim ci As New System.Globalization.CultureInfo(sCulture)
                    Thread.CurrentThread.CurrentCulture = ci
                    Thread.CurrentThread.CurrentUICulture = ci
                End If
            End If
            ' formatZENMERELTime is called with the override culture current when one applies, and
            ' with en-US otherwise.
            txtOTStartAt.Text = ZENMERELTimeFormat.formatZENMERELTime(myStartTime, False)
        End If

        ' The end time follows the same steps as start_tm: convert under en-US, switch to the
        ' override culture if one is set, then format.
        If Not Fields("end_tm").Value Is DBNull.Value Then
            Dim culture As New System.Globalization.CultureInfo("en-US")
            Thread.CurrentThread.CurrentCulture = culture
            Thread.CurrentThread.CurrentUICulture = culture

            Dim myEndTime As Date = Convert.ToDateTime(Fields("end_tm").Value)
            If System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" Then
                If System.Web.HttpContext.Current.Application("DateFormatOverride") IsNot Nothing Then
                    Dim sDateFmt As String = System.Web.HttpContext.Current.Application("DateFormatOverride").ToString
                    Dim sCulture As String = Nothing
                    If sDateFmt = "d/M/yyyy" Then
                        sCulture = "en-AU"
                    ElseIf sDateFmt = "M/d/yyyy" Or sDateFmt = "yyyy/MM/dd" Or sDateFmt = "yyyy/M/d" Then
                        sCulture = "en-US"
                    End If
                    Dim ci As New System.Globalization.CultureInfo(sCulture)
                    Thread.CurrentThread.CurrentCulture = ci
                    Thread.CurrentThread.CurrentUICulture = ci
                End If
            End If
            txtOTEndAt.Text = ZENMERELTimeFormat.formatZENMERELTime(myEndTime, False)
        End If
        ' Final reset to en-US, so rendering and the next row's fetch begin from the same culture
        ' whichever branches ran for this row.
        Dim culture_end As New System.Globalization.CultureInfo("en-US")
        Thread.CurrentThread.CurrentCulture = culture_end
        Thread.CurrentThread.CurrentUICulture = culture_end
    End Sub

#Region " ActiveReports Designer generated code "

    ''' <summary>
    ''' WithEvents lets Handles clauses, such as the one on PageHeader_Format, attach to these
    ''' section objects once InitializeReport assigns them.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    ''' <summary>
    ''' Every control field below is bound by its index in the loaded layout, so reordering controls
    ''' in the rpx changes which object each field points to.
    ''' </summary>
    Private lblHeader As DataDynamics.ActiveReports.Label = Nothing
    Private lblDateRangeMessage As DataDynamics.ActiveReports.Label = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Line As DataDynamics.ActiveReports.Line = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private txtOfficer As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtOn As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtOTStartAt As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtOTEndAt As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtDuration As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtOTNotes As DataDynamics.ActiveReports.TextBox = Nothing
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Public Sub InitializeReport()
        ' The section and control lookups below all read from this layout, so it must be loaded
        ' first.
        LoadLayout(Me.GetType, "JalveZo.Sch_OTDetails.rpx") 'to load the layout file
        ' Sections are looked up by name, so the names in the rpx must match these strings
        ' exactly.
        Me.PageHeader = CType(Me.Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' Header controls are taken by position. Index 1 must be the label that ReportStart writes
        ' the date range into.
        Me.lblHeader = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblDateRangeMessage = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.Line)
        Me.Line1 = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.Line)
        ' Detail controls are taken by position as well. Indexes 1, 2 and 3 must be the boxes that
        ' FetchData fills with the date, start time and end time.
        Me.txtOfficer = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtOn = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtOTStartAt = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtOTEndAt = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtDuration = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtOTNotes = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
    End Sub

#End Region

    ''' <summary>
    ''' Nothing is done per page here; the header's range text is set once in ReportStart.
    ''' </summary>
    Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.Format
    End Sub
End Class
