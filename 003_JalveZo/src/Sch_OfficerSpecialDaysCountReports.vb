' Builds an ActiveReports report that shows one officer's counts of special day types over a date
' range, as a page-header chart plus detail rows. The constructor loads the layout and binds each
' section and control field. The caller then sets StartDate, EndDate, Officer and ChartDataSource
' before the report runs. ReportStart fills the header text boxes and formats the dates with an
' optional application-wide pattern. PageHeader formatting then labels and colours each chart
' point from the matching row of the chart's DataTable.
Imports System.Web
Imports DataDynamics.ActiveReports 
Imports DataDynamics.ActiveReports.Document 
Public Class Sch_OfficerSpecialDaysCountReports 
    Inherits DataDynamics.ActiveReports.ActiveReport 

    Private _StartDate As Date
    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date)
            _StartDate = value
        End Set

    End Property


    Private _EndDate As Date
    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set(ByVal value As Date)
            _EndDate = value
        End Set

    End Property


    Private _Officer As String
    Public Property Officer() As String
        Get
            Return _Officer
        End Get
        Set(ByVal value As String)
            _Officer = value
        End Set

    End Property


    ''' <summary>
    ''' Can only be set after construction, because it writes to ChartControl, which
    ''' InitializeReport assigns. Series 0 takes its X values from the day_type column and its Y
    ''' values from day_count, so the table must contain both columns. PageHeader_Format also reads
    ''' a color_code column from it.
    ''' </summary>
    Public Property ChartDataSource() As DataTable
        Get
            Return ChartControl.DataSource
        End Get
        Set(ByVal value As DataTable)
            ChartControl.DataSource = value
            ChartControl.Series(0).ValueMemberX = "day_type"
            ChartControl.Series(0).ValueMembersY = "day_count"
        End Set
    End Property

    Protected Sub Sch_OfficerSpecialDaysCountReports_ReportStart(ByVal o As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        Dim startD As Date = StartDate
        Dim endD As Date = EndDate

        ' Default rendering is month first with no leading zeros. The "/" in the pattern becomes
        ' the current thread culture's date separator.
        Dim s1 As String = startD.ToString("M/d/yyyy")
        Dim s2 As String = endD.ToString("M/d/yyyy")

        If s1 <> "" Then

            ' Runs only when the application item "DateFormatOverride" holds a value. The pattern
            ' d/M/yyyy selects the en-AU culture, and M/d/yyyy, yyyy/MM/dd or yyyy/M/d select
            ' en-US. That culture is applied to the thread before the override string is used as
            ' the format pattern.
            If HttpContext.Current.Application.Item("DateFormatOverride") <> Nothing And HttpContext.Current.Application.Item("DateFormatOverride") <> "" Then
                If HttpContext.Current.Application.Item("DateFormatOverride") IsNot Nothing Then
                    Dim dateCulture As String
                    If HttpContext.Current.Application.Item("DateFormatOverride").ToString = "d/M/yyyy" Then
                        dateCulture = "en-AU"
                    ElseIf HttpContext.Current.Application.Item("DateFormatOverride").ToString = "M/d/yyyy" Or HttpContext.Current.Application.Item("DateFormatOverride").ToString = "yyyy/MM/dd" Or HttpContext.Current.Application.Item("DateFormatOverride").ToString = "yyyy/M/d" Then
                        dateCulture = "en-US"
                    End If
                    Dim iCulture As New System.Globalization.CultureInfo(dateCulture)
                    System.Threading.Thread.CurrentThread.CurrentCulture = iCulture
                    System.Threading.Thread.CurrentThread.CurrentUICulture = iCulture
                    ' The override text itself is the pattern, so with d/M/yyyy the day is printed
                    ' first and the month second.
                    s1 = startD.ToString(HttpContext.Current.Application.Item("DateFormatOverride"))
                End If
            End If

        End If

        ' Repeats the start-date steps for the end date. The culture switched here stays on the
        ' thread until it is reset to en-US below.
        If s2 <> "" Then

            If HttpContext.Current.Application.Item("DateFormatOverride") <> Nothing And HttpContext.Current.Application.Item("DateFormatOverride") <> "" Then
                If HttpContext.Current.Application.Item("DateFormatOverride") IsNot Nothing Then
                    Dim dateCulture As String
                    If HttpContext.Current.Application.Item("DateFormatOverride").ToString = "d/M/yyyy" Then
                        dateCulture = "en-AU"
                    ElseIf HttpContext.Current.Application.Item("DateFormatOverride").ToString = "M/d/yyyy" Or HttpContext.Current.Application.Item("DateFormatOverride").ToString = "yyyy/MM/dd" Or HttpContext.Current.Application.Item("DateFormatOverride").ToString = "yyyy/M/d" Then
                        dateCulture = "en-US"
                    End If
                    Dim iCulture As New System.Globalization.CultureInfo(dateCulture)
                    System.Threading.Thread.CurrentThread.CurrentCulture = iCulture
                    System.Threading.Thread.CurrentThread.CurrentUICulture = iCulture
                    s2 = endD.ToString(HttpContext.Current.Application.Item("DateFormatOverride"))
                End If
            End If

        End If

        ' Both dates land in one header box, joined as "<start> to <end>".
        Me.txtMonthDuration.Text = s1 & " to " & s2

        ' Puts the thread back on en-US after any switch to en-AU. Without this reset, later
        ' formatting on the same thread would keep the override culture.
        Dim iDefaultCulture As New System.Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentCulture = iDefaultCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = iDefaultCulture

        Me.txtOfficer.Text = Officer

    End Sub

    Protected Sub Sch_OfficerSpecialDaysCountReports_FetchData(ByVal o As Object, ByVal e As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

    End Sub

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing

    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing

    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing

    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing

    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing

    ''' <summary>
    ''' Page-header chart. ChartDataSource reads and writes its DataSource, and PageHeader_Format
    ''' styles its first series.
    ''' </summary>
    Private ChartControl As DataDynamics.ActiveReports.ChartControl = Nothing

    Private Label As DataDynamics.ActiveReports.Label = Nothing

    Private Label1 As DataDynamics.ActiveReports.Label = Nothing

    Private Label2 As DataDynamics.ActiveReports.Label = Nothing

    Private Label3 As DataDynamics.ActiveReports.Label = Nothing

    Private txtOfficer As DataDynamics.ActiveReports.TextBox = Nothing

    Private txtMonthDuration As DataDynamics.ActiveReports.TextBox = Nothing

    Private txtDayType As DataDynamics.ActiveReports.TextBox = Nothing

    Private txtCount As DataDynamics.ActiveReports.TextBox = Nothing

    Private Label4 As DataDynamics.ActiveReports.Label = Nothing

    Private TextBox As DataDynamics.ActiveReports.TextBox = Nothing

    ''' <summary>
    ''' Loads the layout from the embedded .rpx resource and binds each field by section name and by
    ''' position in that section's Controls collection. If controls in the layout are reordered,
    ''' these indexes bind the wrong controls or fail the implicit conversion.
    ''' </summary>
    Public Sub InitializeReport()
        LoadLayout(Me.GetType(), "JalveZo.Sch_OfficerSpecialDaysCountReports.rpx")
        Me.PageHeader = Me.Sections("PageHeader")
        Me.GroupHeader1 = Me.Sections("GroupHeader1")
        Me.Detail = Me.Sections("Detail")
        Me.GroupFooter1 = Me.Sections("GroupFooter1")
        Me.PageFooter = Me.Sections("PageFooter")
        Me.ChartControl = Me.PageHeader.Controls(0)
        Me.Label = Me.PageHeader.Controls(1)
        Me.Label1 = Me.PageHeader.Controls(2)
        Me.Label2 = Me.PageHeader.Controls(3)
        Me.Label3 = Me.PageHeader.Controls(4)
        Me.txtOfficer = Me.PageHeader.Controls(5)
        Me.txtMonthDuration = Me.PageHeader.Controls(6)
        Me.txtDayType = Me.Detail.Controls(0)
        Me.txtCount = Me.Detail.Controls(1)
        Me.Label4 = Me.GroupFooter1.Controls(0)
        Me.TextBox = Me.GroupFooter1.Controls(1)
    End Sub

    ''' <summary>
    ''' Walks series 0 points in order while i steps through the DataTable rows. Point n therefore
    ''' takes its colour from row n, which relies on the points matching the rows in order and
    ''' count. For example, a point with X value "Leave" and Y value 3 gets the legend text "Leave
    ''' 3".
    ''' </summary>
    Private Sub PageHeader_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageHeader.Format

        Dim point As DataDynamics.ActiveReports.Chart.DataPoint
        Dim i As Int32 = 0
        Dim c As Drawing.Color
        For Each point In ChartControl.Series(0).Points
            point.DisplayInLegend = True
            point.LegendText = point.XValue.ToString() & " " & point.YValues(0).ToString()
            ' ColorTranslator.FromHtml accepts a "#RRGGBB" string or a named HTML colour. Each
            ' point's backdrop is then a solid fill of that colour.
            c = Drawing.ColorTranslator.FromHtml(ChartDataSource.Rows.Item(i)("color_code").ToString)
            point.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(c)
            i += 1
        Next

    End Sub

    Private Sub GroupFooter1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupFooter1.Format

    End Sub
End Class
