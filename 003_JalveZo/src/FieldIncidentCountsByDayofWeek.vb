' Builds a landscape report of field incidents grouped by day of the week, with a chart of per-day
' totals and an optional detail listing. When the report initializes its data, it calls one stored
' procedure whose first result set supplies per-day totals for the chart and whose second supplies
' incident rows for the body. The public properties must be set before the report runs, because
' the data handler reads them to fill the procedure's parameters, choose the chart labels and pick
' the grouping and sort. ReportStart sets the page orientation and chart style. FetchData,
' BeforePrint and Format handlers keep small per-run counters and alternate the detail row
' shading.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Chart.Graphics

Imports System.Data.SqlClient
Imports System.Drawing

''' <summary>
''' A report class whose layout is loaded from an embedded layout file rather than built in code, so
''' section and control fields are bound by name and index at construction.
''' </summary>
Public Class FieldIncidentCountsByDayofWeek
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "Active Reports Designer Generated Code"
    ''' <summary>
    ''' Section fields declared WithEvents so the BeforePrint and Format handlers below can attach
    ''' to them once InitializeReport has assigned them.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Day As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents gf_Day As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    ''' <summary>
    ''' Control fields are filled by position within their section, so their names only describe how
    ''' this class uses each slot.
    ''' </summary>
    Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
    Private ChartControl As DataDynamics.ActiveReports.ChartControl = Nothing
    Private lblReportName As DataDynamics.ActiveReports.Label = Nothing
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    Private Shape As DataDynamics.ActiveReports.Shape = Nothing
    Private lblCaseNumber As DataDynamics.ActiveReports.Label = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private tbIncidentTotal As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label = Nothing
    Private tbday As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailCaseNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailDate As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbActivityType As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_Footer As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox = Nothing
    Private TotalEventsIncident As DataDynamics.ActiveReports.TextBox = Nothing

    ''' <summary>
    ''' Loads the embedded layout, then binds each section by name and each control by its index
    ''' within its section; if the layout's control order changes, a cast here fails at construction
    ''' or a field ends up pointing at the wrong control.
    ''' </summary>
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.DailyEventCountsByDayofWeek.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.gh_Group = CType(Me.Sections("gh_Group"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Officer = CType(Me.Sections("gh_Officer"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Day = CType(Me.Sections("gh_Day"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.gf_Day = CType(Me.Sections("gf_Day"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Officer = CType(Me.Sections("gf_Officer"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Group = CType(Me.Sections("gf_Group"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        Me.sub_Header = CType(ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.ChartControl = CType(ReportHeader.Controls(1), DataDynamics.ActiveReports.ChartControl)
        Me.lblReportName = CType(ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.tb_GroupName = CType(gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerName = CType(gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Shape = CType(gh_Day.Controls(0), DataDynamics.ActiveReports.Shape)
        Me.lblCaseNumber = CType(gh_Day.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label = CType(gh_Day.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(gh_Day.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(gh_Day.Controls(4), DataDynamics.ActiveReports.Label)
        Me.tbIncidentTotal = CType(gh_Day.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.Label1 = CType(gh_Day.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(gh_Day.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(gh_Day.Controls(8), DataDynamics.ActiveReports.Label)
        Me.tbday = CType(gh_Day.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.tbDetailCaseNumber = CType(Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tbDetailDate = CType(Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tbActivityType = CType(Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tbDetailLocation = CType(Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.tbOfficerName = CType(Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType1 = CType(gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType2 = CType(gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType4 = CType(gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType3 = CType(gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tb_Footer = CType(PageFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtPageCount = CType(PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.lblPage = CType(PageFooter.Controls(4), DataDynamics.ActiveReports.Label)
        Me.tb_FooterCopyright = CType(PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType5 = CType(ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TotalEventsIncident = CType(ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub

#End Region

    ''' <summary>
    ''' The layout must be loaded in the constructor, because every handler and property-driven step
    ''' touches the controls bound here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "Class Level Declarations"
    ''' <summary>
    ''' Report inputs set by the caller through the public properties below; each one is read only
    ''' when the data is initialized, so it must be set before the report runs.
    ''' </summary>
    Private _startdate As DateTime
    Private _enddate As DateTime
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid, _connectionstring As String
    Private _IncludeDetails As Boolean
    Private _ChartType As ReportChartType
    Private _reportname, _reportdescription As String
    Private _Activities, _Locations As String
    Private _ReturnData As String
    Private _username As String

    ''' <summary>
    ''' Running sums of the first result set's day columns, accumulated row by row; a nonzero sum
    ''' decides whether that day gets a chart point with a value and legend text.
    ''' </summary>
    Private _totalSunday, _totalMonday, _totalTuesday, _totalWednesday, _totalThursday, _totalFriday, _totalSaturday As Double

    ''' <summary>
    ''' When either flag is set, the data handler hides the matching group sections and binds a
    ''' sorted view instead of the raw table.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
#End Region


    ''' <summary>
    ''' When True, the group-level header and footer and both day-level sections are hidden, and
    ''' rows are sorted by incident date, officer and activity.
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
    ''' When True, the officer-level header and footer and the day footer are hidden, and rows are
    ''' sorted by group, day number, date, activity and location.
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

    ''' <summary>
    ''' Used both for the report's own query and for the header subreport.
    ''' </summary>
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
    ''' Chooses the chart series style in ReportStart; a pie chart also skips X labels and drops
    ''' zero-total days from the chart.
    ''' </summary>
    Public Property ChartType() As ReportChartType
        Get
            Return _ChartType
        End Get
        Set(ByVal Value As ReportChartType)
            _ChartType = Value
        End Set
    End Property

    ''' <summary>
    ''' Shown in the report header label, followed by " - " and ReportDescription when a description
    ''' is present.
    ''' </summary>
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
    ''' Set by the FetchData handler once more than one row has been fetched.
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
    ''' Runs the stored procedure, fills the chart from its first result set and the report body
    ''' from its second, then chooses the grouping, sort and data source from the flags and filters.
    ''' The header subreport is attached before any query runs, and the footer text is set last.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        populateHeader()

        Dim rowdt As DataRow
        Dim dtr As SqlDataReader

        ' Columns are filled by ordinal from the second result set, so their order here must match
        ' the procedure's column order; DayName is the only column derived in code.
        Dim dtOutput As New DataTable
        dtOutput.Columns.Add(New System.Data.DataColumn("ActivityType", GetType(String)))
        dtOutput.Columns.Add(New System.Data.DataColumn("GroupName", GetType(String)))
        dtOutput.Columns.Add(New System.Data.DataColumn("OfficerName", GetType(String)))
        dtOutput.Columns.Add(New System.Data.DataColumn("Location", GetType(String)))
        dtOutput.Columns.Add(New System.Data.DataColumn("EventStart", GetType(DateTime)))
        dtOutput.Columns.Add(New System.Data.DataColumn("EventEnd", GetType(DateTime)))
        dtOutput.Columns.Add(New System.Data.DataColumn("IncidentDate", GetType(DateTime)))
        dtOutput.Columns.Add(New System.Data.DataColumn("IncidentTime", GetType(String)))
        dtOutput.Columns.Add(New System.Data.DataColumn("CaseNumber", GetType(String)))
        dtOutput.Columns.Add(New System.Data.DataColumn("DayName", GetType(String)))
        dtOutput.Columns.Add(New System.Data.DataColumn("DayNumber", GetType(String)))

        Dim cmd As SqlCommand
        ' With CloseConnection on the reader, closing the reader also closes this connection; the
        ' Finally block covers the case where reading fails partway.
        Dim cn As New SqlConnection(CONNECTIONSTRING)
        cmd = New SqlCommand()
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "r_FieldIncidentCountsByDayofWeek"
        cmd.Connection = cn

        ' Parameters are added and then assigned by index in the With block below, so both lists
        ' must stay in the same order.
        cmd.Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@showDetails", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@Activities", SqlDbType.VarChar, 8000))
        cmd.Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))

        With cmd.Parameters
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

        dtr = Nothing

        Try

            cn.Open()

            dtr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Holds the first result set as the chart's data source; its seven columns are read by
            ' name, so the procedure must return them with these names.
            Dim dtIncidentTotals As New DataTable
            dtIncidentTotals.Columns.Add("SundayTotal", GetType(Integer))
            dtIncidentTotals.Columns.Add("MondayTotal", GetType(Integer))
            dtIncidentTotals.Columns.Add("TuesdayTotal", GetType(Integer))
            dtIncidentTotals.Columns.Add("WednesdayTotal", GetType(Integer))
            dtIncidentTotals.Columns.Add("ThursdayTotal", GetType(Integer))
            dtIncidentTotals.Columns.Add("FridayTotal", GetType(Integer))
            dtIncidentTotals.Columns.Add("SaturdayTotal", GetType(Integer))

            ' Each row is copied into the chart table and also added into the day sums; CInt needs
            ' each total column to hold a numeric value.
            While dtr.Read
                rowdt = dtIncidentTotals.NewRow

                rowdt("SundayTotal") = dtr("SundayTotal")
                rowdt("MondayTotal") = dtr("MondayTotal")
                rowdt("TuesdayTotal") = dtr("TuesdayTotal")
                rowdt("WednesdayTotal") = dtr("WednesdayTotal")
                rowdt("ThursdayTotal") = dtr("ThursdayTotal")
                rowdt("FridayTotal") = dtr("FridayTotal")
                rowdt("SaturdayTotal") = dtr("SaturdayTotal")

                dtIncidentTotals.Rows.Add(rowdt)

                _totalSunday += CInt(dtr("Sundaytotal"))
                _totalMonday += CInt(dtr("Mondaytotal"))
                _totalTuesday += CInt(dtr("Tuesdaytotal"))
                _totalWednesday += CInt(dtr("Wednesdaytotal"))
                _totalThursday += CInt(dtr("Thursdaytotal"))
                _totalFriday += CInt(dtr("Fridaytotal"))
                _totalSaturday += CInt(dtr("Saturdaytotal"))

            End While
            ' The chart is bound to the totals table first, and then its first series' points are
            ' styled and labelled by index, which expects at least seven points.
            ChartControl.DataSource = dtIncidentTotals

            ' Each of the seven points gets its own fixed solid colour by position, not by day.
            Dim pt0clr1, pt1clr2, pt2clr3, pt3clr4, pt4clr5, pt5clr6, pt6clr7 As Backdrop

            pt0clr1 = New Backdrop(Color.FromArgb(255, 0, 0))
            ChartControl.Series(0).Points(0).Backdrop = pt0clr1

            pt1clr2 = New Backdrop(Color.FromArgb(128, 64, 4))
            ChartControl.Series(0).Points(1).Backdrop = pt1clr2

            pt2clr3 = New Backdrop(Color.FromArgb(128, 0, 0))
            ChartControl.Series(0).Points(2).Backdrop = pt2clr3

            pt3clr4 = New Backdrop(Color.FromArgb(255, 255, 128))
            ChartControl.Series(0).Points(3).Backdrop = pt3clr4

            pt4clr5 = New Backdrop(Color.FromArgb(255, 255, 0))
            ChartControl.Series(0).Points(4).Backdrop = pt4clr5

            pt5clr6 = New Backdrop(Color.FromArgb(255, 128, 64))
            ChartControl.Series(0).Points(5).Backdrop = pt5clr6

            pt6clr7 = New Backdrop(Color.FromArgb(255, 128, 0))
            ChartControl.Series(0).Points(6).Backdrop = pt6clr7

            ' Next point index to label. It moves forward only when a day produces a point, so for
            ' a pie chart, days with a zero total are skipped and later days shift down. For
            ' example, with Sunday at 0 and Monday at 5, Monday is written to point 0.
            Dim i As String = 0

            ' Days with a nonzero total get legend text, a Y value and, except for a pie chart, an
            ' X label. Zero-total days get only an X label on non-pie charts, so bar and line
            ' charts still show every weekday.
            If _totalSunday <> 0 Then
                ChartControl.Series(0).Points(i).LegendText = "Sunday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(i).XValue = "Sunday"
                End If
                ChartControl.Series(0).Points(i).YValues(0) = _totalSunday
                i += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(i).XValue = "Sunday"
                i += 1
            End If

            If _totalMonday <> 0 Then
                ChartControl.Series(0).Points(i).LegendText = "Monday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(i).XValue = "Monday"
                End If
                ChartControl.Series(0).Points(i).YValues(0) = _totalMonday
                i += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(i).XValue = "Monday"
                i += 1
            End If

            If _totalTuesday <> 0 Then
                ChartControl.Series(0).Points(i).LegendText = "Tuesday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(i).XValue = "Tuesday"
                End If
                ChartControl.Series(0).Points(i).YValues(0) = _totalTuesday
                i += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(i).XValue = "Tuesday"
                i += 1
            End If

            If _totalWednesday <> 0 Then
                ChartControl.Series(0).Points(i).LegendText = "Wednesday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(i).XValue = "Wednesday"
                End If
                ChartControl.Series(0).Points(i).YValues(0) = _totalWednesday
                i += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(i).XValue = "Wednesday"
                i += 1
            End If

            If _totalThursday <> 0 Then
                ChartControl.Series(0).Points(i).LegendText = "Thursday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(i).XValue = "Thursday"
                End If
                ChartControl.Series(0).Points(i).YValues(0) = _totalThursday
                i += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(i).XValue = "Thursday"
                i += 1
            End If

            If _totalFriday <> 0 Then
                ChartControl.Series(0).Points(i).LegendText = "Friday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(i).XValue = "Friday"
                End If
                ChartControl.Series(0).Points(i).YValues(0) = _totalFriday
                i += 1
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(i).XValue = "Friday"
                i += 1
            End If

            ' Saturday is last, so the index is not advanced after it.
            If _totalSaturday <> 0 Then
                ChartControl.Series(0).Points(i).LegendText = "Saturday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(i).XValue = "Saturday"
                End If
                ChartControl.Series(0).Points(i).YValues(0) = _totalSaturday
            ElseIf ChartType <> ReportChartType.pie Then
                ChartControl.Series(0).Points(i).XValue = "Saturday"
            End If

            ' The header label shows "Name - Description" when a description is given, and
            ' otherwise the name alone.
            If ReportDescription <> "" Then
                Me.lblReportName.Text = Me.ReportName & " - " & Me.ReportDescription
            Else
                Me.lblReportName.Text = Me.ReportName
            End If


            ' The second result set holds the incident rows; if the procedure returns only one
            ' set, the body table stays empty.
            If dtr.NextResult = True Then
                While dtr.Read

                    rowdt = dtOutput.NewRow()
                    rowdt(0) = dtr(0)
                    rowdt(1) = dtr(1)
                    rowdt(2) = dtr(2)
                    rowdt(3) = dtr(3)
                    rowdt(4) = dtr(4)
                    rowdt(5) = dtr(5)
                    rowdt(6) = dtr(6)
                    ' The incident time is formatted with the short-time pattern of the current
                    ' culture, so 14:05 becomes "2:05 PM" under a US English culture.
                    rowdt(7) = String.Format("{0:t}", dtr(7))
                    rowdt(8) = dtr(8)

                    ' Maps day numbers 1 through 7 to Sunday through Saturday; any other value
                    ' leaves DayName empty for that row.
                    Select Case dtr(9)
                        Case "1" : rowdt(9) = "Sunday"
                        Case "2" : rowdt(9) = "Monday"
                        Case "3" : rowdt(9) = "Tuesday"
                        Case "4" : rowdt(9) = "Wednesday"
                        Case "5" : rowdt(9) = "Thursday"
                        Case "6" : rowdt(9) = "Friday"
                        Case "7" : rowdt(9) = "Saturday"
                    End Select
                    ' The raw day number is kept alongside the name so views can sort by weekday
                    ' order rather than alphabetically.
                    rowdt(10) = dtr(9)

                    dtOutput.Rows.Add(rowdt)

                End While
            End If

            ' Closing the reader here also closes the connection because of CloseConnection; the
            ' Finally checks keep a second close from running on an already closed reader or
            ' connection.
            dtr.Close()

        Finally
            If Not dtr Is Nothing AndAlso Not dtr.IsClosed Then
                dtr.Close()
            End If

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' The table is complete here, so its rows are committed before views are built on it.
        dtOutput.AcceptChanges()

        ' With no flag set, the unsorted table is bound directly. With a flag set, each branch
        ' below replaces DataSource in turn, so the last one that applies decides the sort.
        If _nogroupgrouping = True OrElse _nousergrouping = True Then
            If _nogroupgrouping = True Then
                Dim dv As DataView = New DataView(dtOutput)
                gh_Group.Visible = False
                gh_Group.DataField = String.Empty
                gf_Group.Visible = False
                gf_Day.Visible = False
                gh_Day.Visible = False

                ' Day sections are hidden too, so incident date leads the sort and rows appear
                ' chronologically under each officer.
                dv.Sort = "IncidentDate, OfficerName, ActivityType ASC"
                Me.DataSource = dv
            End If

            If _nousergrouping = True Then
                Dim dv As DataView = New DataView(dtOutput)
                gh_Officer.Visible = False
                gh_Officer.DataField = String.Empty
                gf_Officer.Visible = False
                gf_Day.Visible = False

                ' Ordering by DayNumber before IncidentDate keeps rows in weekday order from
                ' Sunday to Saturday within each group.
                dv.Sort = "GroupName, DayNumber, IncidentDate, ActivityType ASC, Location ASC"
                Me.DataSource = dv

            End If

            ' A nonempty activity or location filter reshows the day header, day footer and
            ' location column that the branches above may have hidden, and its sort replaces
            ' theirs.
            If Activities <> "" Or Locations <> "" Then

                Dim dv3 As DataView = New DataView(dtOutput)
                gh_Day.Visible = True
                tbDetailLocation.Visible = True
                gf_Day.Visible = True

                dv3.Sort = "GroupName ASC, IncidentDate, ActivityType ASC, Location ASC, Officername asc"
                Me.DataSource = dv3
            End If
        Else

            ' Bound to the raw table, the row order is whatever the procedure returned.
            Me.DataSource = dtOutput
            Me.DataMember = dtOutput.TableName

        End If

        ' All four page margins are set to 0.5 in the report's page units.
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5

        ' Runs after data binding; the footer text depends only on UserName and the current year.
        populatefooter()

    End Sub

    Private Sub populatefooter()
        Me.tb_Footer.Text = "Report generated by " & Me.UserName
        Me.tb_FooterCopyright.Text = "©" & Now.Year & " Example Corp."
    End Sub

    ''' <summary>
    ''' Builds a landscape header subreport that uses the same connection and date range as this
    ''' report and shows a fixed title suffix and image name, then attaches it to the report
    ''' header's subreport control.
    ''' </summary>
    Private Sub populateHeader()
        Dim sbhead As HeaderLandscape
        sbhead = New HeaderLandscape()
        sbhead.ReportType = Nothing
        sbhead.ConnectionString = Me.CONNECTIONSTRING
        sbhead.Suffix = "Daily Event Counts By Day of Week"
        sbhead.STARTDATE = Me.STARTDATE
        sbhead.ENDDATE = Me.ENDDATE
        sbhead.Image = "incidentsGFX.jpg"
        sub_Header.Report = sbhead
    End Sub

    ''' <summary>
    ''' Sets landscape orientation and the chart series style from ChartType. Bar and line charts
    ''' hide the legend, while a pie chart keeps it, because the data handler writes day names into
    ''' legend text.
    ''' </summary>
    Private Sub FieldIncidentCountsByDayofWeek_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        ' Any ChartType value other than these three leaves the series style as the layout defined
        ' it.
        Select Case _ChartType
            Case ReportChartType.bar
                ChartControl.Series(0).Type = CType(3, DataDynamics.ActiveReports.Chart.ChartType)
                ChartControl.Series(0).Legend.Visible = False
            ' For a pie chart, the chart area projection's ProjectionDY is also set to 1.
            Case ReportChartType.pie
                ChartControl.Series(0).Type = CType(10, DataDynamics.ActiveReports.Chart.ChartType)
                ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                ChartControl.Series(0).Type = CType(16, DataDynamics.ActiveReports.Chart.ChartType)
                ChartControl.Series(0).Legend.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' _currentRecord is reset at each day header; _Record counts fetched rows across the whole
    ''' run.
    ''' </summary>
    Private _currentRecord As Integer = 0
    Private _Record As Integer = 0

    ''' <summary>
    ''' Counts every row fetch; from the second fetch on, ReturnData is set to "1" through VB's
    ''' implicit integer-to-string conversion.
    ''' </summary>
    Private Sub FieldIncidentCountsByDayofWeek_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        _Record += 1
        If _Record > 1 Then
            _ReturnData = 1
        End If
    End Sub

    ''' <summary>
    ''' Resets the per-day counter each time a day group header is about to print.
    ''' </summary>
    Private Sub gh_Day_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Day.BeforePrint
        _currentRecord = 0
    End Sub

    ''' <summary>
    ''' Toggle for alternating row shading; it is a class field, so it is never reset between groups
    ''' and shading carries on across group breaks.
    ''' </summary>
    Dim flag As Boolean = True
    ''' <summary>
    ''' Alternates detail row colours: the first detail is white, the second WhiteSmoke, then white
    ''' again, and so on.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If flag = True Then
            Detail.BackColor = Color.White
            flag = False
        Else
            Detail.BackColor = System.Drawing.Color.WhiteSmoke
            flag = True
        End If
    End Sub

End Class
