' Builds the header text for an officer details report and fills each group header's date label as
' the report formats its rows. The header shows either a single day or the Sunday-to-Saturday week
' containing StartDate. Dates use the application-wide DateFormatOverride pattern when one is set,
' and the thread culture is switched to en-AU or en-US while they are formatted. Both header paths
' end with the thread culture set back to en-US, so later formatting on that thread sees en-US.
Partial Public Class Sch_OfficerDayDetailReport
    Private Sub Sch_OfficerDayDetailReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim cultInfo As Globalization.CultureInfo
        Dim newCultInfo As String
        ' IsWeeklyView chooses between a week range from GetCurrentWeekRange and the single
        ' StartDate.
        If Me.IsWeeklyView Then
            Me.lblHeader.Text = "Officer's Details from " + GetCurrentWeekRange(Me.StartDate)
        Else
            ' Month/day/year is the text kept when no override pattern is configured.
            Dim dayDate = Me.StartDate.ToString("M/d/yyyy")
            If dayDate <> "" AndAlso System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" AndAlso Not System.Web.HttpContext.Current.Application("DateFormatOverride") Is Nothing Then
                If System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                    newCultInfo = "en-AU"
                ElseIf System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "M/d/yyyy" Or System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                    newCultInfo = "en-US"
                End If
                ' "d/M/yyyy" maps to en-AU, and the month-first and year-first patterns map to
                ' en-US. The culture is set before formatting because .NET replaces the "/" in a
                ' custom pattern with the current culture's date separator.
                cultInfo = New Globalization.CultureInfo(newCultInfo)
                System.Threading.Thread.CurrentThread.CurrentCulture = cultInfo
                System.Threading.Thread.CurrentThread.CurrentUICulture = cultInfo
                dayDate = Me.StartDate.ToString(System.Web.HttpContext.Current.Application("DateFormatOverride"))
            End If
            Me.lblHeader.Text = "Officer's Details for " + dayDate
            ' This restore runs whether or not the override branch ran, so the thread never keeps
            ' en-AU once the day header is built.
            cultInfo = New Globalization.CultureInfo("en-US")
            System.Threading.Thread.CurrentThread.CurrentCulture = cultInfo
            System.Threading.Thread.CurrentThread.CurrentUICulture = cultInfo
        End If
    End Sub

    ''' <summary>
    ''' Returns "start to end" for the week containing startDate. Each end goes through the same
    ''' override and culture steps as ReportStart.
    ''' </summary>
    Private Function GetCurrentWeekRange(ByVal startDate As Date) As String
        Dim weekRange As String = ""
        ' DayOfWeek counts Sunday as 0. A Wednesday (3) steps back three days to Sunday, a Sunday
        ' stays put, and the range ends six days later on Saturday.
        Dim start = startDate.AddDays(-startDate.DayOfWeek)
        Dim weekDays = New Date() {start, start.AddDays(6)}
        Dim dt As Date = weekDays(0)
        Dim dt0 As Date = weekDays(1)

        Dim str0 = weekDays(0).ToString("M/d/yyyy")
        Dim str1 = weekDays(1).ToString("M/d/yyyy")

        Dim cultInfo As Globalization.CultureInfo
        Dim newCultInfo0 As String
        Dim newCultInfo1 As String
        If str0 <> "" AndAlso System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" AndAlso Not System.Web.HttpContext.Current.Application("DateFormatOverride") Is Nothing Then
            If System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                newCultInfo0 = "en-AU"
            ElseIf System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "M/d/yyyy" Or System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                newCultInfo0 = "en-US"
            End If
            cultInfo = New Globalization.CultureInfo(newCultInfo0)
            System.Threading.Thread.CurrentThread.CurrentCulture = cultInfo
            System.Threading.Thread.CurrentThread.CurrentUICulture = cultInfo
            ' dt holds the same Sunday as weekDays(0), so the override changes only the text form,
            ' not the date.
            str0 = dt.ToString(System.Web.HttpContext.Current.Application("DateFormatOverride"))
        End If

        If str1 <> "" AndAlso System.Web.HttpContext.Current.Application("DateFormatOverride") <> Nothing And System.Web.HttpContext.Current.Application("DateFormatOverride") <> "" AndAlso Not System.Web.HttpContext.Current.Application("DateFormatOverride") Is Nothing Then
            If System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                newCultInfo1 = "en-AU"
            ElseIf System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "M/d/yyyy" Or System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or System.Web.HttpContext.Current.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                newCultInfo1 = "en-US"
            End If
            cultInfo = New Globalization.CultureInfo(newCultInfo1)
            System.Threading.Thread.CurrentThread.CurrentCulture = cultInfo
            System.Threading.Thread.CurrentThread.CurrentUICulture = cultInfo
            str1 = dt0.ToString(System.Web.HttpContext.Current.Application("DateFormatOverride"))
        End If

        weekRange = str0 + " to " + str1

        ' On the weekly path this is the only en-US restore, because ReportStart resets the
        ' culture only in its single-day branch.
        cultInfo = New Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentCulture = cultInfo
        System.Threading.Thread.CurrentThread.CurrentUICulture = cultInfo

        Return weekRange
    End Function

    Private Sub GroupHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format
        ' A DBNull date is skipped, which leaves Label5 with the text it already has.
        If Not Fields("date").Value Is DBNull.Value Then
            Label5.Text = ZENMERELTimeFormat.formatZENMERELDate(Fields("date").Value, True)
        End If
    End Sub
End Class
