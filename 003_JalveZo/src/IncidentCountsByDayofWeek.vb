' Builds a landscape report of incidents counted by day of the week. On DataInitialize it runs one
' stored procedure, sums the per-day totals from the first result set into a chart, and copies the
' second result set's incident rows into a table that becomes the report's data source. The public
' properties must be set before the report runs, because DataInitialize sends them as procedure
' parameters and ReportStart reads ChartType to pick the chart style. The two grouping flags
' decide which group sections are hidden and how rows are sorted. While rendering, detail rows
' alternate background colours and format date and time through ZENMERELTimeFormat.
Imports System
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Drawing
Imports DataDynamics.ActiveReports.Document
Imports System.Data
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Chart.Graphics

Partial Public Class IncidentCountsByDayofWeek
    Inherits ActiveReport

#Region "            VARIABLE DECLARATION"

    ''' <summary>
    ''' Sections are declared WithEvents so the Handles clauses below can bind to gh_Day.BeforePrint
    ''' and Detail.Format. DataInitialize shows or hides gh_Group, gh_Officer, gh_Day and their
    ''' footers depending on the grouping flags.
    ''' </summary>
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
    ''' <summary>
    ''' The chart's first series must already hold at least seven points, because DataInitialize
    ''' writes to Points(0) through Points(6) by index.
    ''' </summary>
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
    Private tbIncidentType As DataDynamics.ActiveReports.TextBox
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Receives the formatted incident time in Detail_Format.
    ''' </summary>
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' tb_Footer and tb_FooterCopyright are filled by populatefooter, the last step of
    ''' DataInitialize.
    ''' </summary>
    Private tb_Footer As DataDynamics.ActiveReports.TextBox
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private lblPage As DataDynamics.ActiveReports.Label
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox
    Private TotalEventsIncident As DataDynamics.ActiveReports.TextBox

#End Region

#Region "            CONSTRUCTORS"

    'public constructor
    Public Sub New()
        'This call is required by the Active Report designer.
        InitializeReport()
    End Sub

#End Region

#Region "            SHARED/OVERLOADED METHODS"

#End Region

#Region "            PROPERTIES"

    ''' <summary>
    ''' Filter values sent to the stored procedure. Callers must set them before the report runs,
    ''' since they are read only when DataInitialize builds the command.
    ''' </summary>
    Private _startdate As Date
    Private _enddate As Date
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _IncludeDetails As Boolean
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    Private _Incidents As String
    Private _Locations As String
    Private _ReturnData As String
    Private _username As String
    ''' <summary>
    ''' Running per-day sums over every row of the first result set. They start at zero and nothing
    ''' in this class resets them, so a second DataInitialize on the same instance adds onto the
    ''' earlier totals.
    ''' </summary>
    Private _totalSunday As Double
    Private _totalMonday As Double
    Private _totalTuesday As Double
    Private _totalWednesday As Double
    Private _totalThursday As Double
    Private _totalFriday As Double
    Private _totalSaturday As Double


    ''' <summary>
    ''' When both flags are False, the unsorted table is bound and every designer group section
    ''' stays active.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
    ''' <summary>
    ''' _currentRecord is reset at each day group header; _Record counts FetchData events.
    ''' </summary>
    Private _currentRecord As Integer = 0
    Private _Record As Integer = 0
    ''' <summary>
    ''' Toggles the shading of detail rows; starting at True makes the first row white.
    ''' </summary>
    Private flag As Boolean = True

    ''' <summary>
    ''' When True, DataInitialize hides the group and day sections and sorts rows by date, officer
    ''' and incident type.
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
    ''' When True, DataInitialize hides the officer sections and the day footer and sorts by group,
    ''' day number, date, type and location.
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
    ''' Used for the main query and also handed to the header subreport in populateHeader.
    ''' </summary>
    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal value As String)
            _connectionstring = value
        End Set
    End Property

    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal value As String)
            _sessionid = value
        End Set
    End Property

    Public Property STARTDATE() As Date
        Get
            Return _startdate
        End Get
        Set(ByVal value As Date)
            _startdate = value
        End Set
    End Property

    Public Property ENDDATE() As Date
        Get
            Return _enddate
        End Get
        Set(ByVal value As Date)
            _enddate = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal value As String)
            _username = value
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
    ''' Read in ReportStart to choose the series type, and in DataInitialize to decide whether X
    ''' labels are written and whether a zero-total day still takes a chart point.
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

    ''' <summary>
    ''' When not empty, it is appended to ReportName with " - " to form the title label.
    ''' </summary>
    Public Property ReportDescription() As String
        Get
            Return _reportdescription
        End Get
        Set(ByVal Value As String)
            _reportdescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent as varchar(255). A non-empty value, combined with either grouping flag, brings the day
    ''' grouping back into the report.
    ''' </summary>
    Public Property Incidents() As String
        Get
            Return _Incidents
        End Get
        Set(ByVal Value As String)
            _Incidents = Value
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
    ''' Set by FetchData once more than one record has been fetched; otherwise it keeps whatever the
    ''' caller assigned.
    ''' </summary>
    Public Property ReturnData() As String
        Get
            Return _ReturnData
        End Get
        Set(ByVal Value As String)
            _ReturnData = Value
        End Set
    End Property

#End Region

#Region "            FORM EVENT METHODS - Level 1"

    ''' <summary>
    ''' Fixed order of steps: attach the header subreport, define the detail table, run the
    ''' procedure, fill the chart from result set one, fill the table from result set two, choose a
    ''' sorted or unsorted data source, then set margins and the footer.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Call populateHeader()
        Dim dt As New DataTable
        ' The second result set is copied by column position into these nine columns, so
        ' reordering either side shifts values into the wrong fields.
        dt.Columns.Add(New DataColumn("IncidentType", GetType(String)))
        dt.Columns.Add(New DataColumn("GroupName", GetType(String)))
        dt.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        dt.Columns.Add(New DataColumn("CaseNumber", GetType(String)))
        dt.Columns.Add(New DataColumn("Location", GetType(String)))
        dt.Columns.Add(New DataColumn("IncidentDate", GetType(Date)))
        dt.Columns.Add(New DataColumn("IncidentTime", GetType(String)))
        dt.Columns.Add(New DataColumn("DayName", GetType(String)))
        dt.Columns.Add(New DataColumn("DayNumber", GetType(String)))
        Dim cmd As SqlCommand
        Dim objConn As New SqlClient.SqlConnection(CONNECTIONSTRING)
        cmd = New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "r_IncidentCountsByDayofWeek"
        cmd.Connection = objConn

        ' Parameters are added in a fixed order and their values are set by index just below.
        ' Positions 0 to 7 must stay aligned with this list.
        cmd.Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@showDetails", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@Incidents", SqlDbType.VarChar, 255))
        cmd.Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))


        With cmd.Parameters
            .Item(0).Value = USERTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            .Item(4).Value = FK_Group
            .Item(5).Value = _IncludeDetails
            .Item(6).Value = Incidents
            .Item(7).Value = Locations
        End With
        Dim dr As SqlDataReader = Nothing
        Dim ChartDateTable As DataTable
        Dim row As DataRow
        Dim MadeBlack As Backdrop
        Dim curvalue As String
        Dim DODBLUE As Backdrop
        Dim DODYellow As Backdrop
        Dim DodRed As Backdrop
        Dim DodLightOrange As Backdrop
        Dim DodLightYellow As Backdrop
        Dim dvSunday As DataView
        Dim dvMonday As DataView
        Dim dvTuesday As DataView

        Try
            objConn.Open()

            ' CloseConnection closes the connection when the reader is closed. The Finally block
            ' below also closes both if an exception leaves them open.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' One Integer column per day. The table gets one row for each row of the first result
            ' set.
            ChartDateTable = New DataTable
            ChartDateTable.Columns.Add("SundayTotal", GetType(Integer))
            ChartDateTable.Columns.Add("MondayTotal", GetType(Integer))
            ChartDateTable.Columns.Add("TuesdayTotal", GetType(Integer))
            ChartDateTable.Columns.Add("WednesdayTotal", GetType(Integer))
            ChartDateTable.Columns.Add("ThursdayTotal", GetType(Integer))
            ChartDateTable.Columns.Add("FridayTotal", GetType(Integer))
            ChartDateTable.Columns.Add("SaturdayTotal", GetType(Integer))

            While dr.Read
                row = ChartDateTable.NewRow
                row("SundayTotal") = dr("SundayTotal")
                row("MondayTotal") = dr("MondayTotal")
                row("TuesdayTotal") = dr("TuesdayTotal")
                row("WednesdayTotal") = dr("WednesdayTotal")
                row("ThursdayTotal") = dr("ThursdayTotal")
                row("FridayTotal") = dr("FridayTotal")
                row("SaturdayTotal") = dr("SaturdayTotal")
                ChartDateTable.Rows.Add(row)
                ' DirectCast to Integer requires each total column to hold a non-null int. A
                ' DBNull value or another numeric type throws InvalidCastException and ends
                ' DataInitialize.
                _totalSunday += DirectCast(dr("Sundaytotal"), Integer)
                _totalMonday += DirectCast(dr("Mondaytotal"), Integer)
                _totalTuesday += DirectCast(dr("Tuesdaytotal"), Integer)
                _totalWednesday += DirectCast(dr("Wednesdaytotal"), Integer)
                _totalThursday += DirectCast(dr("Thursdaytotal"), Integer)
                _totalFriday += DirectCast(dr("Fridaytotal"), Integer)
                _totalSaturday += DirectCast(dr("Saturdaytotal"), Integer)
            End While

            ' Binding gives the chart its points. The code below then overwrites their colours,
            ' labels and Y values by index.
            ChartControl.DataSource = ChartDateTable

            'COLOR CHART
            DodRed = New Backdrop(System.Drawing.Color.FromArgb(255, 0, 0))
            ' Fixed RGB fills are assigned by point position before labels are set. Because a
            ' zero-total day in pie mode does not advance the index, each colour belongs to a
            ' position and not to a particular day.
            ChartControl.Series(0).Points(0).Backdrop = DodRed
            MadeBlack = New Backdrop(System.Drawing.Color.FromArgb(128, 64, 4))
            ChartControl.Series(0).Points(1).Backdrop = MadeBlack
            DODBLUE = New Backdrop(System.Drawing.Color.FromArgb(128, 0, 0))
            ChartControl.Series(0).Points(2).Backdrop = DODBLUE
            DodLightYellow = New Backdrop(System.Drawing.Color.FromArgb(255, 255, 128))
            ChartControl.Series(0).Points(3).Backdrop = DodLightYellow
            DODYellow = New Backdrop(System.Drawing.Color.FromArgb(255, 255, 0))
            ChartControl.Series(0).Points(4).Backdrop = DODYellow
            DodLightOrange = New Backdrop(System.Drawing.Color.FromArgb(255, 128, 64))
            ChartControl.Series(0).Points(5).Backdrop = DodLightOrange
            MadeBlack = New Backdrop(System.Drawing.Color.FromArgb(255, 128, 0))
            ChartControl.Series(0).Points(6).Backdrop = MadeBlack
            ' curvalue is a String that holds the next point index; it is converted implicitly
            ' when used as an index and advanced through CDbl. In bar or line mode each day
            ' advances it, so Sunday to Saturday land on points 0 to 6. In pie mode with zero
            ' Sunday and Tuesday totals, Monday lands on 0, Wednesday on 1, Thursday on 2, Friday
            ' on 3 and Saturday on 4, and points 5 and 6 are not touched here.
            curvalue = 0
            ' A day with a non-zero total gets legend text, an X label when not a pie, and its
            ' summed total as the Y value.
            If _totalSunday <> 0 Then
                ChartControl.Series(0).Points(curvalue).LegendText = "Sunday"
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Sunday"
                End If
                ChartControl.Series(0).Points(curvalue).YValues(0) = _totalSunday
                curvalue = CDbl(curvalue) + 1
            Else
                ' A zero day still gets its X label and its slot on bar and line axes, so all
                ' seven days appear. In pie mode it is skipped, so no empty slice carries its
                ' name.
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Sunday"
                    curvalue = CDbl(curvalue) + 1
                End If
            End If
            If _totalMonday <> 0 Then
                ChartControl.Series(0).Points(curvalue).LegendText = "Monday"
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Monday"
                End If
                ChartControl.Series(0).Points(curvalue).YValues(0) = _totalMonday
                curvalue = CDbl(curvalue) + 1
            Else
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Monday"
                    curvalue = CDbl(curvalue) + 1
                End If
            End If
            If _totalTuesday <> 0 Then
                ChartControl.Series(0).Points(curvalue).LegendText = "Tuesday"
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Tuesday"
                End If
                ChartControl.Series(0).Points(curvalue).YValues(0) = _totalTuesday
                curvalue = CDbl(curvalue) + 1
            Else
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Tuesday"
                    curvalue = CDbl(curvalue) + 1
                End If
            End If
            If _totalWednesday <> 0 Then
                ChartControl.Series(0).Points(curvalue).LegendText = "Wednesday"
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Wednesday"
                End If
                ChartControl.Series(0).Points(curvalue).YValues(0) = _totalWednesday
                curvalue = CDbl(curvalue) + 1
            Else
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Wednesday"
                    curvalue = CDbl(curvalue) + 1
                End If
            End If
            If _totalThursday <> 0 Then
                ChartControl.Series(0).Points(curvalue).LegendText = "Thursday"
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Thursday"
                End If
                ChartControl.Series(0).Points(curvalue).YValues(0) = _totalThursday
                curvalue = CDbl(curvalue) + 1
            Else
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Thursday"
                    curvalue = CDbl(curvalue) + 1
                End If
            End If
            If _totalFriday <> 0 Then
                ChartControl.Series(0).Points(curvalue).LegendText = "Friday"
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Friday"
                End If
                ChartControl.Series(0).Points(curvalue).YValues(0) = _totalFriday
                curvalue = CDbl(curvalue) + 1
            Else
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Friday"
                    curvalue = CDbl(curvalue) + 1
                End If
            End If
            ' Saturday is the last day handled, so the index is not advanced after it.
            If _totalSaturday <> 0 Then
                ChartControl.Series(0).Points(curvalue).LegendText = "Saturday"
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Saturday"
                End If
                ChartControl.Series(0).Points(curvalue).YValues(0) = _totalSaturday
            Else
                If Not ChartType = ReportChartType.pie Then
                    ChartControl.Series(0).Points(curvalue).XValue = "Saturday"
                End If

            End If

            ' Builds the title shown on the report body from ReportName and ReportDescription.
            If ReportDescription <> "" Then
                lblReportName.Text = ReportName & " - " & ReportDescription
            Else
                lblReportName.Text = ReportName
            End If
            ' Detail rows come only from a second result set; if the procedure returns none, dt
            ' stays empty.
            If dr.NextResult Then
                Do While dr.Read
                    row = dt.NewRow
                    row.Item(0) = dr.Item(0)
                    row.Item(1) = dr.Item(1)
                    row.Item(2) = dr.Item(2)
                    row.Item(3) = dr.Item(3)
                    row.Item(4) = dr.Item(4)
                    row.Item(5) = dr.Item(5)
                    ' "{0:t}" gives the current culture's short time pattern when the value is a
                    ' DateTime; any other value becomes its plain string.
                    row.Item(6) = String.Format("{0:t}", dr.Item(6))
                    ' Turns day numbers 1 to 7 into names, with 1 meaning Sunday. Any other value
                    ' leaves DayName empty, while DayNumber below keeps the raw value and is used
                    ' for sorting.
                    Select Case dr.Item(7)
                        Case "1"
                            row.Item(7) = "Sunday"
                        Case "2"
                            row.Item(7) = "Monday"
                        Case "3"
                            row.Item(7) = "Tuesday"
                        Case "4"
                            row.Item(7) = "Wednesday"
                        Case "5"
                            row.Item(7) = "Thursday"
                        Case "6"
                            row.Item(7) = "Friday"
                        Case "7"
                            row.Item(7) = "Saturday"
                    End Select
                    row.Item(8) = dr.Item(7)
                    dt.Rows.Add(row)
                Loop
            End If
            ' Closing here also closes the connection through CloseConnection. The Finally checks
            ' guard the paths where an exception skipped this line.
            dr.Close()
        Finally
            ' Runs on success or failure, so the reader and connection are released even if the
            ' procedure or a cast throws.
            If Not dr Is Nothing Then
                If Not dr.IsClosed Then
                    dr.Close()
                End If
            End If
            If objConn.State = ConnectionState.Open Then
                objConn.Close()
            End If
        End Try

        ' Marks every loaded row as unchanged before the table is wrapped in views or bound.
        dt.AcceptChanges()

        ' The blocks run in sequence and each one replaces DataSource, so the last block that
        ' applies wins. For example, with both flags True and Incidents not empty, the table is
        ' finally bound through dvTuesday, and gh_Day and gf_Day are visible again.
        If _nogroupgrouping OrElse _nousergrouping Then
            If _nogroupgrouping Then
                ' Clearing the group DataField stops the hidden group header from breaking on
                ' GroupName.
                dvSunday = New DataView(dt)
                Me.gh_Group.Visible = False
                Me.gh_Group.DataField = String.Empty
                Me.gf_Group.Visible = False
                Me.gf_Day.Visible = False
                Me.gh_Day.Visible = False
                dvSunday.Sort = "IncidentDate, OfficerName, IncidentType ASC"
                Me.DataSource = dvSunday
            End If
            If _nousergrouping Then
                dvMonday = New DataView(dt)
                Me.gh_Officer.Visible = False
                Me.gh_Officer.DataField = String.Empty
                Me.gf_Officer.Visible = False
                Me.gf_Day.Visible = False
                ' DayNumber is a String column, so it sorts as text; this matches numeric order
                ' only while each value is a single digit.
                dvMonday.Sort = "GroupName, DayNumber, IncidentDate, IncidentType ASC, Location ASC"
                Me.DataSource = dvMonday
            End If
            If Incidents <> "" Or Locations <> "" Then
                dvTuesday = New DataView(dt)
                Me.gh_Day.Visible = True
                Me.tbDetailLocation.Visible = True
                Me.gf_Day.Visible = True
                ' Re-shows the day sections and the location column, and sorts by group, then
                ' date, type, location and officer.
                dvTuesday.Sort = "GroupName ASC, IncidentDate, IncidentType ASC, Location ASC, Officername asc"
                Me.DataSource = dvTuesday
            End If
        Else
            ' Without a grouping flag, rows keep the order the procedure returned, so the
            ' designer's group headers break wherever that order changes a group field.
            Me.DataSource = dt
            Me.DataMember = dt.TableName
        End If
        ' Sets all four margins to 0.5 in the report's page units, replacing any designer values
        ' before rendering.
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5
        Call populatefooter()

    End Sub

    Private Sub populatefooter()
        Me.tb_Footer.Text = "Report generated by " & UserName
        Me.tb_FooterCopyright.Text = "©" & Now.Year & " Contoso Ltd."
    End Sub

    ''' <summary>
    ''' Creates the landscape header subreport and passes it the connection string, date range, a
    ''' fixed title suffix and an image file name. It runs first in DataInitialize, so the header is
    ''' attached before data is loaded.
    ''' </summary>
    Private Sub populateHeader()
        Dim rpt As HeaderLandscape
        rpt = New HeaderLandscape
        rpt.ReportType = Nothing
        rpt.ConnectionString = CONNECTIONSTRING
        rpt.Suffix = "Incident Counts By Day of Week"
        rpt.STARTDATE = STARTDATE
        rpt.ENDDATE = ENDDATE
        rpt.Image = "incidentsGFX.jpg"
        sub_Header.Report = rpt
    End Sub

#End Region

#Region "            CONTROL EVENT METHODS - Level 1"

    ''' <summary>
    ''' Forces landscape pages and maps ChartType to a series type. Bar and line hide the series
    ''' legend; pie uses a 3D doughnut with a fixed projection and keeps the legend, matching the
    ''' LegendText set in DataInitialize. Any other ChartType value leaves the designer's series
    ''' type as it is.
    ''' </summary>
    Private Sub IncidentCountsByDayofWeek_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Me.PageSettings.Orientation = PageOrientation.Landscape

        Select Case _ChartType
            Case ReportChartType.bar
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Bar3D
                Me.ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Doughnut3D
                Me.ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Line
                Me.ChartControl.Series(0).Legend.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Counts FetchData events; from the second event on, ReturnData is set to "1", which tells the
    ''' caller that more than one record was fetched.
    ''' </summary>
    Private Sub IncidentCountsByDayofWeek_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        _Record = _Record + 1
        If _Record > 1 Then
            _ReturnData = 1
        End If
    End Sub

    ''' <summary>
    ''' Resets _currentRecord at the start of each day group.
    ''' </summary>
    Private Sub gh_Day_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Day.BeforePrint
        _currentRecord = 0
    End Sub

    ''' <summary>
    ''' Alternates white and WhiteSmoke on each detail row. The flag is never reset at group
    ''' headers, so the alternation runs on across group breaks.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If flag Then
            Detail.BackColor = Color.White
            flag = False
        Else
            Detail.BackColor = Color.WhiteSmoke
            flag = True
        End If
        ' A DBNull date or time leaves the text box untouched. Otherwise ZENMERELTimeFormat
        ' produces the displayed text.
        If Me.Fields("IncidentDate").Value IsNot DBNull.Value Then
            Me.tbDetailDate.Text = ZENMERELTimeFormat.formatZENMERELDate(Me.Fields("IncidentDate").Value, False)
        End If
        If Me.Fields("IncidentTime").Value IsNot DBNull.Value Then
            Me.TextBox.Text = ZENMERELTimeFormat.formatZENMERELTime(Me.Fields("IncidentTime").Value, False)
        End If
    End Sub

#End Region


End Class
