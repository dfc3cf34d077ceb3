' Builds a landscape ActiveReports report of event counts by day of week: a chart of per-day
' totals sits above detail rows grouped by group, officer and day. Callers set the public
' properties (connection, date range, user, group, filters, chart type, grouping switches) before
' the report runs. DataInitialize then calls one stored procedure: its first result set feeds the
' chart totals and its second fills the detail table. ChartType is read both by ReportStart, which
' picks the series style, and by DataInitialize, which decides whether zero-total days keep a
' chart point. The grouping switches choose which sections show and which sorted view becomes the
' data source, while the format and fetch handlers shade rows, format dates and times, and set
' ReturnData.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports.Chart
Imports System.Drawing

Public Class DailyEventCountsByDayofWeek
    Inherits ActiveReport

#Region " Data "

    Private _startdate As DateTime
    Private _enddate As DateTime
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _IncludeDetails As Boolean
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    Private _Activities As String
    Private _Locations As String
    ''' <summary>
    ''' Written by FetchData, which stores the Integer 1 into this String, so it reads "1" once more
    ''' than one record has been fetched.
    ''' </summary>
    Private _ReturnData As String
    Private _username As String

    ''' <summary>
    ''' Running sums of the seven day columns over every row of the first result set; they start at
    ''' zero from field initialization and nothing in this class resets them.
    ''' </summary>
    Private _totalSunday As Double
    Private _totalMonday As Double
    Private _totalTuesday As Double
    Private _totalWednesday As Double
    Private _totalThursday As Double
    Private _totalFriday As Double
    Private _totalSaturday As Double
    ''' <summary>
    ''' Both switches default to False, which keeps the full group, officer and day grouping and
    ''' binds the unsorted table directly.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
    ''' <summary>
    ''' Reset to zero by each day group header; no other shown code reads it.
    ''' </summary>
    Private _currentRecord As Integer = 0
    ''' <summary>
    ''' Counts FetchData events for the ReturnData rule.
    ''' </summary>
    Private _Record As Integer = 0
    ''' <summary>
    ''' Toggled by each Detail_Format call to alternate row shading; starting True makes the first
    ''' detail row white.
    ''' </summary>
    Private flag As Boolean = True
#End Region
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Binds the section and control fields right away, so every event handler below can use them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Loads the .rpx layout embedded under the given resource name, then binds each field by
    ''' section name and by control position. If the layout is edited so a section's controls change
    ''' order or count, these casts either fail or attach a field to the wrong control.
    ''' </summary>
    Public Sub InitializeReport()
        LoadLayout(Me.GetType, "JalveZo.DailyEventCountsByDayofWeek.rpx")
        ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        gh_Group = CType(Me.Sections("gh_Group"), DataDynamics.ActiveReports.GroupHeader)
        gh_Officer = CType(Me.Sections("gh_Officer"), DataDynamics.ActiveReports.GroupHeader)
        gh_Day = CType(Me.Sections("gh_Day"), DataDynamics.ActiveReports.GroupHeader)
        Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        gf_Day = CType(Me.Sections("gf_Day"), DataDynamics.ActiveReports.GroupFooter)
        gf_Officer = CType(Me.Sections("gf_Officer"), DataDynamics.ActiveReports.GroupFooter)
        gf_Group = CType(Me.Sections("gf_Group"), DataDynamics.ActiveReports.GroupFooter)
        PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' ReportHeader must hold the subreport, chart and title label at positions 0, 1 and 2,
        ' because populateHeader and DataInitialize use them through these fields.
        sub_Header = CType(ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        ChartControl = CType(ReportHeader.Controls(1), DataDynamics.ActiveReports.ChartControl)
        lblReportName = CType(ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        tb_GroupName = CType(gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        tb_OfficerName = CType(gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Shape = CType(gh_Day.Controls(0), DataDynamics.ActiveReports.Shape)
        lblCaseNumber = CType(gh_Day.Controls(1), DataDynamics.ActiveReports.Label)
        Label = CType(gh_Day.Controls(2), DataDynamics.ActiveReports.Label)
        Label2 = CType(gh_Day.Controls(3), DataDynamics.ActiveReports.Label)
        Label3 = CType(gh_Day.Controls(4), DataDynamics.ActiveReports.Label)
        tbIncidentTotal = CType(gh_Day.Controls(5), DataDynamics.ActiveReports.TextBox)
        Label1 = CType(gh_Day.Controls(6), DataDynamics.ActiveReports.Label)
        Label5 = CType(gh_Day.Controls(7), DataDynamics.ActiveReports.Label)
        Label6 = CType(gh_Day.Controls(8), DataDynamics.ActiveReports.Label)
        tbday = CType(gh_Day.Controls(9), DataDynamics.ActiveReports.TextBox)
        tbDetailCaseNumber = CType(Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        tbDetailDate = CType(Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        tbActivityType = CType(Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        tbDetailLocation = CType(Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        TextBox = CType(Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        tbOfficerName = CType(Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        ActivityType1 = CType(gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        ActivityType2 = CType(gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
        ActivityType4 = CType(gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        ActivityType3 = CType(gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
        tb_Footer = CType(PageFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        txtPageCount = CType(PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Label4 = CType(PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        txtPageNumber = CType(PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        lblPage = CType(PageFooter.Controls(4), DataDynamics.ActiveReports.Label)
        tb_FooterCopyright = CType(PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        ActivityType5 = CType(ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        TotalEventsIncident = CType(ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub

    ' NOTE: The following procedure is required by the ActiveReports Designer
    ' It can be modified using the ActiveReports Designer. Do not modify it using
    ' the code editor.
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Day As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents gf_Day As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    Private sub_Header As DataDynamics.ActiveReports.SubReport
    Private ChartControl As DataDynamics.ActiveReports.ChartControl
    Private lblReportName As DataDynamics.ActiveReports.Label
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox
    Private Shape As DataDynamics.ActiveReports.Shape
    Private lblCaseNumber As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private tbIncidentTotal As DataDynamics.ActiveReports.TextBox
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private tbday As DataDynamics.ActiveReports.TextBox
    Private tbDetailCaseNumber As DataDynamics.ActiveReports.TextBox
    Private tbDetailDate As DataDynamics.ActiveReports.TextBox
    Private tbActivityType As DataDynamics.ActiveReports.TextBox
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox
    Private tb_Footer As DataDynamics.ActiveReports.TextBox
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private lblPage As DataDynamics.ActiveReports.Label
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox
    Private TotalEventsIncident As DataDynamics.ActiveReports.TextBox

#End Region

    ''' <summary>
    ''' When True, DataInitialize hides the group and day sections and binds a view sorted by date,
    ''' officer and activity.
    ''' </summary>
    Public Property NoGroupGrouping() As Boolean
        Get
            Return _nogroupgrouping
        End Get
        Set(ByVal Value As Boolean)
            _nogroupgrouping = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, DataInitialize hides the officer sections and binds a view sorted by group, day
    ''' number, date, activity and location.
    ''' </summary>
    Public Property NoUserGrouping() As Boolean
        Get
            Return _nousergrouping
        End Get
        Set(ByVal Value As Boolean)
            _nousergrouping = Value
        End Set
    End Property

    Public Property FK_USER() As Integer
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Integer)
            _fkuser = Value
        End Set
    End Property

    Public Property USERTOGET() As Integer
        Get
            Return _usertoget
        End Get
        Set(ByVal Value As Integer)
            _usertoget = Value
        End Set
    End Property

    Public Property FK_Group() As Integer
        Get
            Return _fkgroup
        End Get
        Set(ByVal Value As Integer)
            _fkgroup = Value
        End Set
    End Property

    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property

    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property

    Public Property STARTDATE() As DateTime
        Get
            Return _startdate
        End Get
        Set(ByVal Value As DateTime)
            _startdate = Value
        End Set
    End Property

    Public Property ENDDATE() As DateTime
        Get
            Return _enddate
        End Get
        Set(ByVal Value As DateTime)
            _enddate = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property

    Public Property IncludeDetails() As Boolean
        Get
            Return _IncludeDetails
        End Get
        Set(ByVal Value As Boolean)
            _IncludeDetails = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the report runs, because ReportStart uses it to set the series type and
    ''' DataInitialize uses it to lay out chart points.
    ''' </summary>
    Public Property ChartType() As ReportChartType
        Get
            Return _ChartType
        End Get
        Set(ByVal Value As ReportChartType)
            _ChartType = Value
        End Set
    End Property

    Public Property ReportName() As String
        Get
            Return _reportname
        End Get
        Set(ByVal Value As String)
            _reportname = Value
        End Set
    End Property

    Public Property ReportDescription() As String
        Get
            Return _reportdescription
        End Get
        Set(ByVal Value As String)
            _reportdescription = Value
        End Set
    End Property

    Public Property Activities() As String
        Get
            Return _Activities
        End Get
        Set(ByVal Value As String)
            _Activities = Value
        End Set
    End Property

    Public Property Locations() As String
        Get
            Return _Locations
        End Get
        Set(ByVal Value As String)
            _Locations = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled by FetchData, so it only holds a value after the report has started fetching rows.
    ''' </summary>
    Public Property ReturnData() As String
        Get
            Return _ReturnData
        End Get
        Set(ByVal Value As String)
            _ReturnData = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the header subreport and then runs the procedure. The first result set becomes chart
    ''' data and per-day totals, and the second becomes the detail table. It then chooses the
    ''' report's data source from the grouping switches and fills the footer. Exceptions from
    ''' opening or reading are not caught; they pass to the caller after the Finally block closes
    ''' the reader and the connection.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        populateHeader()

        ' Detail table. Its column order must match the ordinal order of the procedure's second
        ' result set, because rows are copied by position below.
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("ActivityType", GetType(String)))
        dt.Columns.Add(New DataColumn("GroupName", GetType(String)))
        dt.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        dt.Columns.Add(New DataColumn("Location", GetType(String)))
        dt.Columns.Add(New DataColumn("EventStart", GetType(DateTime)))
        dt.Columns.Add(New DataColumn("EventEnd", GetType(DateTime)))
        dt.Columns.Add(New DataColumn("IncidentDate", GetType(DateTime)))
        dt.Columns.Add(New DataColumn("IncidentTime", GetType(String)))
        dt.Columns.Add(New DataColumn("CaseNumber", GetType(String)))
        dt.Columns.Add(New DataColumn("DayName", GetType(String)))

        ' Holds the raw day number as text, so sorting on it is string order, which is also
        ' correct order for the single digits 1 to 7.
        dt.Columns.Add(New DataColumn("DayNumber", GetType(String)))


        Dim dr As DataRow
        Dim conn As New SqlConnection(CONNECTIONSTRING)

        Dim cmd As New SqlCommand()
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "r_DailyEventCountsByDayofWeek"
            .Connection = conn
            ' Parameters are added in this exact order because their values are assigned by index
            ' in the block below; inserting one here shifts every later index.
            .Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 36))
            .Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@showDetails", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@Activities", SqlDbType.VarChar, 8000))
            .Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))


            ' Index 0 is @fk_UserToGet and index 8 is @Locations, matching the Add order above.
            With .Parameters
                .Item(0).Value = USERTOGET
                .Item(1).Value = STARTDATE
                .Item(2).Value = ENDDATE
                .Item(3).Value = FK_USER
                .Item(4).Value = SESSIONID
                .Item(5).Value = FK_Group
                .Item(6).Value = _IncludeDetails
                .Item(7).Value = Activities
                .Item(8).Value = Locations
            End With
        End With

        Dim reader As SqlDataReader = Nothing

        Try
            conn.Open()

            ' CloseConnection makes closing the reader also close conn, so the normal path needs
            ' only reader.Close.
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' One chart row per row of the first result set, keeping the seven day columns as
            ' integers.
            Dim dtGraphData As New DataTable

            dtGraphData.Columns.Add("SundayTotal", GetType(Integer))
            dtGraphData.Columns.Add("MondayTotal", GetType(Integer))
            dtGraphData.Columns.Add("TuesdayTotal", GetType(Integer))
            dtGraphData.Columns.Add("WednesdayTotal", GetType(Integer))
            dtGraphData.Columns.Add("ThursdayTotal", GetType(Integer))
            dtGraphData.Columns.Add("FridayTotal", GetType(Integer))
            dtGraphData.Columns.Add("SaturdayTotal", GetType(Integer))

            ' The procedure must return at least one result set with these seven columns; a
            ' missing column name throws here.
            While (reader.Read())
                dr = dtGraphData.NewRow()

                dr("SundayTotal") = reader("SundayTotal")
                dr("MondayTotal") = reader("MondayTotal")
                dr("TuesdayTotal") = reader("TuesdayTotal")
                dr("WednesdayTotal") = reader("WednesdayTotal")
                dr("ThursdayTotal") = reader("ThursdayTotal")
                dr("FridayTotal") = reader("FridayTotal")
                dr("SaturdayTotal") = reader("SaturdayTotal")

                dtGraphData.Rows.Add(dr)

                ' DirectCast needs each value to be a boxed Integer, so a NULL or a column of
                ' another numeric type throws InvalidCastException. The sums are kept as Double.
                ' Example: rows with Sunday 3 and 4 give _totalSunday = 7.
                _totalSunday = _totalSunday + DirectCast(reader("Sundaytotal"), Integer)
                _totalMonday = _totalMonday + DirectCast(reader("Mondaytotal"), Integer)
                _totalTuesday = _totalTuesday + DirectCast(reader("Tuesdaytotal"), Integer)
                _totalWednesday = _totalWednesday + DirectCast(reader("Wednesdaytotal"), Integer)
                _totalThursday = _totalThursday + DirectCast(reader("Thursdaytotal"), Integer)
                _totalFriday = _totalFriday + DirectCast(reader("Fridaytotal"), Integer)
                _totalSaturday = _totalSaturday + DirectCast(reader("Saturdaytotal"), Integer)
            End While

            ' The same per-day data is bound to the chart, and the point labels and values are
            ' then set by hand below.
            ChartControl.DataSource = dtGraphData

            ' Colors are fixed per point index 0 to 6, not per day name. The series in the layout
            ' must already have at least seven points, or these index lookups fail.
            Dim barBackdrop7 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(255, 0, 0))
            ChartControl.Series(0).Points(0).Backdrop = barBackdrop7

            Dim barBackdrop1 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(128, 64, 4))
            ChartControl.Series(0).Points(1).Backdrop = barBackdrop1

            Dim barBackdrop3 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(128, 0, 0))
            ChartControl.Series(0).Points(2).Backdrop = barBackdrop3

            Dim barBackdrop4 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(255, 255, 128))
            ChartControl.Series(0).Points(3).Backdrop = barBackdrop4

            Dim barBackdrop5 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(255, 255, 0))
            ChartControl.Series(0).Points(4).Backdrop = barBackdrop5

            Dim barBackdrop6 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(255, 128, 64))
            ChartControl.Series(0).Points(5).Backdrop = barBackdrop6

            Dim barBackdrop2 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(255, 128, 0))
            ChartControl.Series(0).Points(6).Backdrop = barBackdrop2

            ' Next chart point to fill; it counts up as days are placed in order Sunday to
            ' Saturday.
            Dim idx As String
            idx = 0

            ' In bar and line modes every day takes a point, and zero days get only an X label. In
            ' pie mode a zero day is skipped and idx does not advance. Example: Sunday 0, Monday
            ' 3, Tuesday 5 gives bar points Sunday 0, Monday 1, Tuesday 2, but pie points Monday 0
            ' and Tuesday 1, so in pie mode the fixed colors move with the positions.
            If _totalSunday <> 0 Then
                ChartControl.Series(0).Points(CInt(idx)).LegendText = "Sunday"
                ' Pie slices are identified by LegendText only; X labels are set for the other
                ' chart styles alone.
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(CInt(idx)).XValue = "Sunday"
                End If
                ChartControl.Series(0).Points(CInt(idx)).YValues(0) = _totalSunday
                idx += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(CInt(idx)).XValue = "Sunday"
                idx += 1
            End If
            If _totalMonday <> 0 Then
                ChartControl.Series(0).Points(CInt(idx)).LegendText = "Monday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(CInt(idx)).XValue = "Monday"
                End If
                ChartControl.Series(0).Points(CInt(idx)).YValues(0) = _totalMonday
                idx += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(CInt(idx)).XValue = "Monday"
                idx += 1
            End If
            If _totalTuesday <> 0 Then
                ChartControl.Series(0).Points(CInt(idx)).LegendText = "Tuesday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(CInt(idx)).XValue = "Tuesday"
                End If
                ChartControl.Series(0).Points(CInt(idx)).YValues(0) = _totalTuesday
                idx += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(CInt(idx)).XValue = "Tuesday"
                idx += 1
            End If
            If _totalWednesday <> 0 Then
                ChartControl.Series(0).Points(CInt(idx)).LegendText = "Wednesday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(CInt(idx)).XValue = "Wednesday"
                End If
                ChartControl.Series(0).Points(CInt(idx)).YValues(0) = _totalWednesday
                idx += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(CInt(idx)).XValue = "Wednesday"
                idx += 1
            End If
            If _totalThursday <> 0 Then
                ChartControl.Series(0).Points(CInt(idx)).LegendText = "Thursday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(CInt(idx)).XValue = "Thursday"
                End If
                ChartControl.Series(0).Points(CInt(idx)).YValues(0) = _totalThursday
                idx += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(CInt(idx)).XValue = "Thursday"
                idx += 1
            End If
            If _totalFriday <> 0 Then
                ChartControl.Series(0).Points(CInt(idx)).LegendText = "Friday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(CInt(idx)).XValue = "Friday"
                End If
                ChartControl.Series(0).Points(CInt(idx)).YValues(0) = _totalFriday
                idx += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(CInt(idx)).XValue = "Friday"
                idx += 1
            End If
            ' Saturday is the last day placed, so idx is not advanced after it.
            If _totalSaturday <> 0 Then
                ChartControl.Series(0).Points(CInt(idx)).LegendText = "Saturday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(CInt(idx)).XValue = "Saturday"
                End If
                ChartControl.Series(0).Points(CInt(idx)).YValues(0) = _totalSaturday
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(CInt(idx)).XValue = "Saturday"
            End If
            ' VB string comparison treats Nothing as equal to "", so an unset description gives
            ' the bare report name with no trailing " - ".
            If ReportDescription <> "" Then
                lblReportName.Text = ReportName & " - " & ReportDescription
            Else
                lblReportName.Text = ReportName
            End If

            ' The second result set is optional; if the procedure returns only chart totals, the
            ' detail table stays empty.
            If (reader.NextResult) Then
                While (reader.Read())
                    dr = dt.NewRow()
                    dr(0) = reader(0)
                    dr(1) = reader(1)
                    dr(2) = reader(2)
                    dr(3) = reader(3)
                    dr(4) = reader(4)
                    dr(5) = reader(5)
                    dr(6) = reader(6)
                    ' A DateTime here is formatted with the current culture's short time pattern,
                    ' for example 14:30 becomes "2:30 PM" under en-US.
                    dr(7) = String.Format("{0:t}", reader(7))
                    dr(8) = reader(8)

                    ' Maps day numbers 1 to 7 to Sunday through Saturday; any other value leaves
                    ' DayName as DBNull in the new row.
                    Select Case reader(9)
                        Case "1"
                            dr(9) = "Sunday"
                        Case "2"
                            dr(9) = "Monday"
                        Case "3"
                            dr(9) = "Tuesday"
                        Case "4"
                            dr(9) = "Wednesday"
                        Case "5"
                            dr(9) = "Thursday"
                        Case "6"
                            dr(9) = "Friday"
                        Case "7"
                            dr(9) = "Saturday"
                    End Select

                    ' The unconverted day number is kept in DayNumber for sorting, since the day
                    ' names would sort alphabetically.
                    dr(10) = reader(9)

                    dt.Rows.Add(dr)
                End While
            End If
            reader.Close()

        Finally
            ' Covers failures before or during reading; reader stays Nothing if ExecuteReader
            ' itself threw.
            If (Not reader Is Nothing) Then
                If (Not reader.IsClosed) Then
                    reader.Close()
                End If
            End If
            ' Needed when Open succeeded but ExecuteReader failed, since no reader then exists to
            ' close the connection.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

        ' Marks every added row Unchanged before the table or a view of it is bound.
        dt.AcceptChanges()

        ' With both switches True, both blocks run and the officer-removal view assigned second
        ' replaces the first. The group and day sections hidden by the first block stay hidden
        ' unless the filter block below runs.
        If (_nogroupgrouping = True) OrElse (_nousergrouping = True) Then
            If (_nogroupgrouping = True) Then
                Dim dvo As New DataView(dt)
                gh_Group.Visible = False
                ' Clearing the DataField stops the hidden header from breaking groups on
                ' GroupName.
                gh_Group.DataField = String.Empty
                gf_Group.Visible = False
                gf_Day.Visible = False
                gh_Day.Visible = False

                ' Without group breaks, rows are ordered by date first, then officer and activity.
                dvo.Sort = "IncidentDate, OfficerName, ActivityType ASC"
                DataSource = dvo
            End If

            If (_nousergrouping = True) Then
                Dim dvg As New DataView(dt)
                gh_Officer.Visible = False
                gh_Officer.DataField = String.Empty
                gf_Officer.Visible = False
                gf_Day.Visible = False

                ' Day number comes before date so rows fall into day-of-week blocks inside each
                ' group.
                dvg.Sort = "GroupName, DayNumber, IncidentDate, ActivityType ASC, Location ASC"
                DataSource = dvg
            End If

            ' Nothing also compares equal to "" here, so this runs only when a filter string has
            ' content. It overrides either view above, turns the day sections and location column
            ' back on, and sorts by group, date, activity, location and officer.
            If (Activities <> "" Or Locations <> "") Then
                Dim dv As New DataView(dt)
                gh_Day.Visible = True
                tbDetailLocation.Visible = True
                gf_Day.Visible = True

                dv.Sort = "GroupName ASC, IncidentDate, ActivityType ASC, Location ASC, Officername asc"
                DataSource = dv
            End If
        Else
            ' With no switch set, the table is bound as is, and the designer's group sections
            ' break on the rows in the order the procedure returned them.
            DataSource = dt
            DataMember = dt.TableName
        End If

        ' Makes sure the report always has a data source before it processes rows.
        If DataSource Is Nothing Then
            DataSource = dt
            DataMember = dt.TableName
        End If

        ' Margins are set to 0.5 on all four sides after data setup and apply together with the
        ' landscape orientation set in ReportStart.
        PageSettings.Margins.Left = 0.5
        PageSettings.Margins.Right = 0.5
        PageSettings.Margins.Top = 0.5
        PageSettings.Margins.Bottom = 0.5

        ' Runs last, after UserName has been used, to fill the page footer text.
        populatefooter()

    End Sub

    Private Sub populatefooter()
        tb_Footer.Text = "Report generated by " & UserName
        tb_FooterCopyright.Text = "©" & Now.Year & " Example Reports Co."
    End Sub

    ''' <summary>
    ''' Creates a fresh HeaderLandscape subreport, passes it the same connection and date range as
    ''' the main query, and attaches it to the header subreport control.
    ''' </summary>
    Private Sub populateHeader()
        Dim subReport As New HeaderLandscape
        ' The subreport's ReportType is explicitly cleared before the other settings.
        subReport.ReportType = Nothing
        subReport.ConnectionString = CONNECTIONSTRING
        subReport.Suffix = "Daily Event Counts By Day of Week"
        subReport.STARTDATE = STARTDATE
        subReport.ENDDATE = ENDDATE
        subReport.Image = "incidentsGFX.jpg"
        sub_Header.Report = subReport
    End Sub

    ''' <summary>
    ''' Sets landscape orientation and chooses the chart series style from _ChartType. A value
    ''' matching none of the three cases leaves the layout's own series type and legend unchanged.
    ''' </summary>
    Private Sub DailyEventCountsByDayofWeek_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' set report page layout properties

        PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        Select Case _ChartType
            Case ReportChartType.bar
                ' The series type is given as a numeric value cast to the library's chart type
                ' enum rather than by an enum member name.
                ChartControl.Series(0).Type = CType(3, DataDynamics.ActiveReports.Chart.ChartType)
                ' Bar and line hide the legend, because only pie mode gives each point a
                ' LegendText.
                ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                ChartControl.Series(0).Type = CType(10, DataDynamics.ActiveReports.Chart.ChartType)
                ' For pie, the legend stays visible and the chart area's vertical projection
                ' offset is set to 1.
                ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                ChartControl.Series(0).Type = CType(16, DataDynamics.ActiveReports.Chart.ChartType)
                ChartControl.Series(0).Legend.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Counts each FetchData event. From the second event on, ReturnData is set to 1, stored as "1"
    ''' in the String field, so a single fetch leaves it unchanged.
    ''' </summary>
    Private Sub DailyEventCountsByDayofWeek_FetchData(ByVal sender As Object, ByVal eArgs As ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        _Record = _Record + 1
        If _Record > 1 Then
            _ReturnData = 1
        End If
    End Sub

    ''' <summary>
    ''' Resets _currentRecord at each day group header.
    ''' </summary>
    Private Sub gh_Day_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Day.BeforePrint
        _currentRecord = 0
    End Sub

    ''' <summary>
    ''' Alternates detail backgrounds between White and WhiteSmoke. flag is never reset at group
    ''' breaks, so the banding continues across groups instead of restarting per group.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If flag = True Then
            Detail.BackColor = Color.White
            flag = False
        Else
            Detail.BackColor = Color.WhiteSmoke
            flag = True
        End If

        ' Date and time are formatted only when present; for a DBNull value the text box keeps
        ' whatever text it had.
        If Me.Fields("incidentdate").Value IsNot DBNull.Value Then
            tbDetailDate.Text = ZENMERELTimeFormat.formatZENMERELDate(Me.Fields("incidentdate").Value, False)
        End If

        If Me.Fields("incidenttime").Value IsNot DBNull.Value Then
            TextBox.Text = ZENMERELTimeFormat.formatZENMERELTime(Me.Fields("incidenttime").Value, False)
        End If
    End Sub

End Class
