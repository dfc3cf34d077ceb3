Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports System.Text
Public Module LicenseUsageShared


    ''' <summary>
    ''' Pairs a sample time, truncated to the minute, with the semicolon-joined UserIDs of every
    ''' session active at that time; CalcLicenseUsage stores these for the peak of each interval.
    ''' </summary>
    Private Structure LoggedInUser
        Dim LogInDate As Date
        Dim Users As String

        Public Sub New(pdtLogInDate As Date, pstrUsers As String)
            Me.LogInDate = pdtLogInDate
            Me.Users = pstrUsers
        End Sub
    End Structure

    ''' <summary>
    ''' Splits the days from dtStartDate through dtEndDate into equal-length intervals. For each
    ''' interval it finds the highest number of sessions in pdsLogins.Tables(0) active at once, and
    ''' the users who made up that peak. Tables(0) needs LoginDate, LastActivityDate and UserID
    ''' columns; Tables(1) is passed through for GraphLicenseUsage.
    ''' </summary>
    Public Function CalcLicenseUsage(ByVal pdsLogins As System.Data.DataSet, ByVal dtStartDate As Date, ByVal dtEndDate As Date) As System.Data.DataSet

        Dim dtCalcs As New DataTable("LicenseCounts")

        Dim dtLogin As DataTable = pdsLogins.Tables(0)
        ' Adding one day makes dtEndDate inclusive: 1 Jan to 10 Jan, both at midnight, gives a
        ' 10-day span.
        Dim intervalTimeSpan As TimeSpan = dtEndDate.AddDays(1).Subtract(dtStartDate)

        ' Despite its name this holds the interval length in hours: one hour per four days of
        ' span, rounded up, then raised until it divides 24 so a whole number of intervals fits in
        ' each day. For 10 days, 2.5 rounds to 3, which divides 24, giving 80 three-hour
        ' intervals; for 20 days, 5 becomes 6, again 80 intervals. A span of zero or less yields
        ' 0, and the Mod then divides by zero.
        Dim numberOf4HourIntervals As Integer = Math.Ceiling(intervalTimeSpan.TotalDays / 4)
        While 24 Mod numberOf4HourIntervals <> 0
            numberOf4HourIntervals += 1
        End While

        Dim dcStartDate As New DataColumn("StartDate", Type.GetType("System.DateTime"))
        dtCalcs.Columns.Add(dcStartDate)
        Dim dcEndDate As New DataColumn("EndDate", Type.GetType("System.DateTime"))
        dtCalcs.Columns.Add(dcEndDate)
        Dim dcCount As New DataColumn("Count", Type.GetType("System.Int16"))
        dcCount.DefaultValue = 0

        dtCalcs.Columns.Add(dcCount)
        Dim dcLoggedInUserIDs As New DataColumn("LoggedInUserIDs", Type.GetType("System.String"))
        dcLoggedInUserIDs.DefaultValue = ""
        dtCalcs.Columns.Add(dcLoggedInUserIDs)

        ' The upper bound is the number of whole intervals in the span; when the span is whole
        ' days this is exact because the length divides 24.
        For i As Integer = 0 To intervalTimeSpan.TotalHours / (numberOf4HourIntervals) - 1
            Dim dtIntervalStart As Date = dtStartDate.AddHours(i * numberOf4HourIntervals)
            Dim dtIntervalEnd As Date = dtIntervalStart.AddHours(numberOf4HourIntervals)

            ' Picks every session that overlaps the interval: it starts inside it, its last
            ' activity falls inside it, or it covers the whole interval. DateWithMSec keeps
            ' milliseconds so the filter compares at full precision.
            Dim drRows() As DataRow = dtLogin.Select(String.Format("(LoginDate >= '{0}' AND LoginDate < '{1}') OR (LastActivityDate >= '{0}' AND LastActivityDate < '{1}') OR (LoginDate <= '{0}' AND LastActivityDate >= '{1}')", _
                                DateWithMSec(dtIntervalStart), DateWithMSec(dtIntervalEnd)))

            Dim instancesInInterval As Integer = 0
            Dim LoggedInUserIDsIntervalSample As New Collection(Of LoggedInUser)

            ' Each overlapping session is probed at its login if that falls in the interval, at
            ' its last activity if that is before the interval end, and at the interval midpoint
            ' if it spans all of it; each probe counts the sessions active at that instant.
            For Each dr As DataRow In drRows
                Dim drInEffect() As DataRow
                If dr("LoginDate") >= dtIntervalStart Then
                    drInEffect = dtLogin.Select(String.Format("(LoginDate <= '{0}' AND LastActivityDate >= '{0}')", DateWithMSec(CDate(dr("LoginDate")))))
                    ' Keeps the running peak: a larger count replaces the stored groups, an equal
                    ' count adds another group, and a smaller one is ignored. For example, probes
                    ' finding 3, 3 and 2 sessions leave instancesInInterval at 3 with up to two
                    ' groups stored.
                    If drInEffect.GetUpperBound(0) > -1 AndAlso drInEffect.GetUpperBound(0) + 1 >= instancesInInterval Then
                        If drInEffect.GetUpperBound(0) + 1 > instancesInInterval Then
                            instancesInInterval = drInEffect.GetUpperBound(0) + 1
                            LoggedInUserIDsIntervalSample.Clear()
                        End If
                        AddLoggedInUserIDs(LoggedInUserIDsIntervalSample, CDate(dr("LoginDate")), drInEffect)
                    End If
                End If

                If dr("LastActivityDate") < dtIntervalEnd Then
                    drInEffect = dtLogin.Select(String.Format("(LoginDate <= '{0}' AND LastActivityDate >= '{0}')", DateWithMSec(CDate(dr("LastActivityDate")))))
                    If drInEffect.GetUpperBound(0) > -1 AndAlso drInEffect.GetUpperBound(0) + 1 >= instancesInInterval Then
                        If drInEffect.GetUpperBound(0) + 1 > instancesInInterval Then
                            instancesInInterval = drInEffect.GetUpperBound(0) + 1
                            LoggedInUserIDsIntervalSample.Clear()
                        End If
                        AddLoggedInUserIDs(LoggedInUserIDsIntervalSample, CDate(dr("LastActivityDate")), drInEffect)
                    End If
                End If

                'get whats in effect for the dates
                If dr("LoginDate") <= dtIntervalStart AndAlso dr("LastActivityDate") > dtIntervalEnd Then
                    ' This probe selects the sessions covering the entire interval, not just dr,
                    ' and is labelled with the midpoint, e.g. 1.5 hours in for three-hour
                    ' intervals.
                    drInEffect = dtLogin.Select(String.Format("(LoginDate <= '{0}' AND LastActivityDate >= '{1}')", DateWithMSec(dtIntervalStart), DateWithMSec(dtIntervalEnd)))
                    If drInEffect.GetUpperBound(0) > -1 AndAlso drInEffect.GetUpperBound(0) + 1 >= instancesInInterval Then
                        If drInEffect.GetUpperBound(0) + 1 > instancesInInterval Then


                            instancesInInterval = drInEffect.GetUpperBound(0) + 1
                            LoggedInUserIDsIntervalSample.Clear()
                        End If
                        AddLoggedInUserIDs(LoggedInUserIDsIntervalSample, dtIntervalStart.AddHours(numberOf4HourIntervals / 2), drInEffect)
                    End If
                End If
            Next

            Dim drIntervals As DataRow = dtCalcs.NewRow
            drIntervals.Item("StartDate") = dtIntervalStart
            drIntervals.Item("EndDate") = dtIntervalEnd
            ' An interval no session touches keeps Count 0 and an empty LoggedInUserIDs string.
            drIntervals.Item("Count") = instancesInInterval
            drIntervals.Item("LoggedInUserIDs") = CreateLoggedInUsersString(LoggedInUserIDsIntervalSample)

            dtCalcs.Rows.Add(drIntervals)
        Next

        ' Table(0) holds the per-interval counts; Table(1) is copied because a DataTable cannot
        ' belong to two DataSets at once.
        Dim pds As New Data.DataSet
        pds.Tables.Add(dtCalcs)
        pds.Tables.Add(pdsLogins.Tables(1).Copy)

        Return pds
    End Function

    ''' <summary>
    ''' Formats as the culture's short date plus 24-hour time with milliseconds, so 1:05 pm and 9.25
    ''' seconds gives a time part of 13:05:09.250.
    ''' </summary>
    Private Function DateWithMSec(ByVal pdtDate As Date) As String
        Return String.Format("{0:d} {1:H:mm:ss.fff}", pdtDate, pdtDate)
    End Function
    ''' <summary>
    ''' Joins the UserIDs of pdrInEffect with semicolons, in the order given, and adds them with the
    ''' minute-truncated time. It skips the add if an entry with exactly the same joined string is
    ''' already present, so the first probe time of a repeated group is the one kept.
    ''' </summary>
    Private Sub AddLoggedInUserIDs(ByRef pcstLoggedInUserIDs As Collection(Of LoggedInUser), ByVal pdtIntervalDate As Date, ByVal pdrInEffect() As DataRow)

        Dim strUsers As New StringBuilder()
        For Each dr As DataRow In pdrInEffect
            strUsers.Append(dr("UserID") & ";")
        Next
        ' Drops the trailing semicolon; an empty array leaves an empty string.
        If strUsers.Length > 0 Then strUsers.Length -= 1


        Dim blnSameGroupUserIDFound As Boolean = False
        ' Subtracts seconds and milliseconds: 10:37:42.500 becomes 10:37:00.000.
        pdtIntervalDate = pdtIntervalDate.Subtract(New TimeSpan(0, 0, 0, pdtIntervalDate.Second, pdtIntervalDate.Millisecond))
        For Each lui As LoggedInUser In pcstLoggedInUserIDs
            If lui.Users = strUsers.ToString() Then
                blnSameGroupUserIDFound = True
                Exit For
            End If
        Next

        If Not blnSameGroupUserIDFound Then
            pcstLoggedInUserIDs.Add(New LoggedInUser(pdtIntervalDate, strUsers.ToString()))
        End If

    End Sub
    ''' <summary>
    ''' Returns one line per stored group: the time as lowercase 12-hour "hh:mmtt", then the IDs,
    ''' e.g. "02:30pm 5;9". An empty collection gives "".
    ''' </summary>
    Private Function CreateLoggedInUsersString(ByVal pcstLoggedInUserIDs As Collection(Of LoggedInUser)) As String

        If pcstLoggedInUserIDs.Count = 0 Then
            Return ""
        Else
            Dim strUserIDs As New StringBuilder()

            For Each lui As LoggedInUser In pcstLoggedInUserIDs
                strUserIDs.AppendLine(lui.LogInDate.ToString("hh:mmtt").ToLower() + " " + lui.Users)
            Next

            ' Removes the last AppendLine terminator, taken as two characters (carriage return and
            ' line feed).
            strUserIDs.Length -= 2

            Return strUserIDs.ToString()
        End If

    End Function
    ''' <summary>
    ''' Builds an HTML table charting CalcLicenseUsage output: one column per interval and one
    ''' labelled row per license count from the peak down to zero, with a dot in each column at the
    ''' row matching its Count. ds must hold the counts in Tables(0), with at least one row, and a
    ''' RecordDate table in Tables(1).
    ''' </summary>
    Public Function GraphLicenseUsage(ByVal ds As DataSet, ByVal pstrSQLConnectionString As String) As String
        If ds Is Nothing Then Return "<table><tr><td>No data found</td></tr></table>"
        Dim dtCalc As DataTable = ds.Tables(0)
        Dim dtLogins As DataTable = ds.Tables(1)
        Dim sbTable As New System.Text.StringBuilder
        Dim intCurrentLicenseCount As Integer = GetCurrentLicenseCount(pstrSQLConnectionString)

        ' An expression column giving every row the largest Count; it is added to the caller's
        ' table.
        dtCalc.Columns.Add("MaxCount", Type.GetType("System.Int32"), "Max(Count)")
        ' Makes the chart tall enough for both the busiest interval and the current license count.
        Dim maxCount As Integer = Math.Max(dtCalc.Rows(0)("MaxCount"), intCurrentLicenseCount)
        Dim scale As Integer = 1

        ' Sets grid rows per unit so small charts are stretched. A maximum of 4 gives scale 3, so
        ' r runs 0 to 12, with labelled rows at r = 0, 3, 6, 9 and 12 showing 4, 3, 2, 1 and 0.
        Select Case maxCount
            Case Is >= 10
                scale = 1
            Case Is >= 5
                scale = 2
            Case Else
                scale = 3
        End Select

        sbTable.AppendLine("<table border=""1"" style=""background-color:Gainsboro"" rules=""rows"">")
        For r As Integer = 0 To maxCount * scale
            sbTable.AppendLine("<tr>")
            If r = 0 Then
                ' The vertical "Licenses" caption spans every grid row, so it is emitted once, in
                ' the first row.
                sbTable.AppendLine("<td style=""background-color:Gainsboro"" rowspan=""" & (maxCount * scale + 1) & """><div class=""verticaltext"">Licenses</div></td>")
            End If
            If r Mod scale = 0 Then
                Dim ActualRowNumber As Integer = maxCount - r / scale
                If ActualRowNumber = 0 Then
                    ' The zero row is a single bar across the value column and every interval
                    ' column.
                    sbTable.AppendLine("<td colspan=""" & (dtCalc.Rows.Count - 1) + 2 & """style=""background-color:DarkGray"" align=""right"">&nbsp</td>")
                Else
                    sbTable.AppendLine("<td style=""background-color:DarkGray"" align=""right"" width=""20px""><b>" & ActualRowNumber & "</b></td>")

                    For c As Integer = 0 To dtCalc.Rows.Count - 1
                        sbTable.AppendLine("<td align=""center"">")
                        ' When demand exceeds the licensed count, every cell in the row at that
                        ' count is tinted, marking the limit.
                        If maxCount > intCurrentLicenseCount AndAlso ActualRowNumber = intCurrentLicenseCount Then
                            AddHTMLAttribute(sbTable, "style=""background-color:CornflowerBlue""", "td")
                        End If
                        ' ActualRowNumber is positive in this branch, so the test reduces to the
                        ' interval's Count matching this row.
                        If ActualRowNumber > 0 AndAlso dtCalc.Rows(c)("Count") = ActualRowNumber Then
                            Dim drLoggedInRecords() As DataRow = dtLogins.Select(String.Format("(RecordDate >= '{0}' AND RecordDate <= '{1}')", _
                                    DateWithMSec(CDate(dtCalc.Rows(c)("StartDate"))), DateWithMSec(CDate(dtCalc.Rows(c)("EndDate")))))
                            ' Any Tables(1) row whose RecordDate falls within the interval, ends
                            ' included, turns the dot's cell red; the dot's alt text carries the
                            ' peak user groups.
                            If drLoggedInRecords.GetUpperBound(0) > -1 Then AddHTMLAttribute(sbTable, "style=""background-color:Red""", "td")
                            sbTable.AppendLine("<img src=""./Images/BlueDot.png"" alt=""" & dtCalc.Rows(c)("LoggedInUserIDs") & """ width=""15"" height=""15"" />")
                        End If
                        sbTable.AppendLine("</td>")
                    Next
                End If
            Else

                ' Spacer rows between labelled counts: a grey value cell and an empty cell per
                ' interval.
                sbTable.AppendLine("<td style=""background-color:DarkGray"">&nbsp;</td>")
                For c As Integer = 0 To dtCalc.Rows.Count - 1
                    sbTable.AppendLine("<td></td>")
                Next
            End If
            sbTable.AppendLine("</tr>")

        Next
        sbTable.AppendLine("<tr>")
        sbTable.AppendLine("<td></td><td></td>")

        ' Starts at Date.MinValue, so the first column prints its date; later columns print it
        ' only when the day changes.
        Dim LastDate As New Date

        For c As Integer = 0 To dtCalc.Rows.Count - 1
            Dim intervalStartDate As Date = dtCalc.Rows(c)("StartDate")
            sbTable.AppendLine("<td valign=""top"" width=""15px""><div class=""verticaltext"">")
            If Not LastDate.Date = intervalStartDate.Date Then
                sbTable.AppendLine(intervalStartDate.ToShortDateString)
                LastDate = intervalStartDate
            End If
            ' Hour with a lowercase designator, e.g. 15:00 gives "3pm".
            sbTable.AppendLine(" " & intervalStartDate.ToString("htt").ToLower)
            sbTable.AppendLine("</div></td>")
        Next
        sbTable.AppendLine("</tr>")

        sbTable.AppendLine("</table>")

        Return sbTable.ToString
    End Function

    ''' <summary>
    ''' Inserts pstrAttribute just after the tag name of the last "&lt;" + pstrTagName in the
    ''' buffer, i.e. into the most recently opened such tag, so "&lt;td align=..." becomes "&lt;td
    ''' style=... align=...".
    ''' </summary>
    Public Sub AddHTMLAttribute(ByRef psbBody As System.Text.StringBuilder, ByVal pstrAttribute As String, Optional ByVal pstrTagName As String = "td")
        psbBody.Insert(psbBody.ToString.LastIndexOf("<" & pstrTagName) + (pstrTagName.Length + 1), " " & pstrAttribute & " ")
    End Sub

    ''' <summary>
    ''' Calls the LicenseCount procedure and returns column 1 of its second result row, skipping the
    ''' first row; fewer than two rows makes reading rdr(1) throw. The Finally closes the reader and
    ''' connection on either path.
    ''' </summary>
    Public Function GetCurrentLicenseCount(ByVal pstrSQLConnectionString As String) As Integer

        Dim Conn As New SqlConnection(pstrSQLConnectionString)
        Dim Cmd As New SqlCommand
        Cmd.CommandText = "dbo.[LicenseCount]"
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = Conn

        Dim rdr As SqlDataReader = Nothing
        Dim ZENMERELLicenseCount As Integer = 0
        Try
            Conn.Open()
            rdr = Cmd.ExecuteReader()

            rdr.Read()
            rdr.Read()

            ZENMERELLicenseCount = rdr(1)
        Finally
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
            If Not Conn.State = System.Data.ConnectionState.Closed Then Conn.Close()
        End Try

        Return ZENMERELLicenseCount

    End Function
    ''' <summary>
    ''' Fills a DataSet from the LoginActivity procedure; its tables are what CalcLicenseUsage
    ''' reads. The adapter opens and closes the connection itself, and SmallDateTime parameters hold
    ''' dates to the minute.
    ''' </summary>
    Public Function GetLoginActivity(ByVal pStartDate As Date, ByVal pEndDate As Date, ByVal pstrSQLConnectionString As String) As DataSet

        Dim Conn As New SqlConnection(pstrSQLConnectionString)
        Dim Cmd As New SqlCommand
        Cmd.CommandText = "dbo.[LoginActivity]"
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = Conn
        Cmd.CommandTimeout = 600

        Cmd.Parameters.Add(New SqlParameter("@startDate", SqlDbType.SmallDateTime, 4))
        Cmd.Parameters.Add(New SqlParameter("@endDate", SqlDbType.SmallDateTime, 4))

        Cmd.Parameters("@startDate").Value = pStartDate
        Cmd.Parameters("@endDate").Value = pEndDate

        Dim da As New SqlDataAdapter(Cmd)
        Dim pds As New DataSet
        da.Fill(pds)

        Return pds
    End Function
End Module
