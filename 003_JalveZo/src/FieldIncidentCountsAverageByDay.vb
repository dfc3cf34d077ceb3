' Builds a landscape report of field-incident counts by weekday, with a chart of weekday totals
' and a detail row per group and activity type that shows each day's count and that count's share
' of the day's total. The caller sets the public properties, then runs the report. DataInitialize
' fills the header subreport, calls one stored procedure and reads two result sets from it: the
' first gives the weekday totals for the chart and the running totals, and the second gives the
' detail rows bound to the report. FetchData then divides each row's counts by those totals, so
' the totals must be complete before any row is fetched. ReportStart picks the chart type, and
' Detail_Format shades alternate rows.
Imports JalveZo.ReportHelper

Public Class FieldIncidentCountsAverageByDay
    Inherits DataDynamics.ActiveReports.ActiveReport
    'Declare the variables used to return to CrystalReportExec
    Private _fkuser As Int32
    Private _fkgroup As Int32
    Private _sessionid As String
    Private _connectionstring As String

    ''' <summary>
    ''' Read twice: in ReportStart to pick the series type, and in DataInitialize to decide whether
    ''' zero-total days keep their chart point.
    ''' </summary>
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    Private _Activities As String
    Private _Locations As String
    Private _username As String
    ''' <summary>
    ''' These seven per-day totals start at zero and are summed from the first result set in
    ''' DataInitialize. FetchData then uses them as denominators, and the chart code uses them to
    ''' decide which points are filled.
    ''' </summary>
    Private _totalSunday As Double
    Private _totalMonday As Double
    Private _totalTuesday As Double
    Private _totalWednesday As Double
    Private _totalThursday As Double
    Private _totalFriday As Double
    Private _totalSaturday As Double
    Private _startdate As DateTime
    Private _enddate As DateTime
    ''' <summary>
    ''' Stays unset until FetchData has run for a second record, and is then set to 1 (stored as the
    ''' string "1"). It therefore shows whether at least two detail rows were fetched.
    ''' </summary>
    Private _ReturnData As String
    ''' <summary>
    ''' Counts FetchData calls so that ReturnData can be set once the second record arrives.
    ''' </summary>
    Private _currentRecord As Integer = 0

    ''' <summary>
    ''' Toggled by each Detail_Format call to alternate the row background. True means the next
    ''' detail row is painted white.
    ''' </summary>
    Private flag As Boolean = True

    'noGroupGrouping forces there to be no grouping by group name
    Private _nogroupgrouping As Boolean = False
    ''' <summary>
    ''' The layout is loaded and every section and control field is bound in the constructor, so the
    ''' event handlers below can use them without null checks.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Loads the layout and then binds each section and control by its position in the layout. If
    ''' controls are added, removed or reordered in the layout, these indices would bind the wrong
    ''' control or fail the cast.
    ''' </summary>
    Public Sub InitializeReport()
        ' The layout comes from an embedded resource found through this type's assembly, so the
        ' resource name must match the embedded file exactly.
        Me.LoadLayout(Me.GetType(), "JalveZo.DailyEventCountsAverageByDay.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.gh_Group = CType(Me.Sections("gh_Group"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.gf_Group = CType(Me.Sections("gf_Group"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Report header controls in layout order: header subreport first, then the chart, then the
        ' report name label.
        Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.ChartControl = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.ChartControl)
        Me.lblReportName = CType(Me.ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        ' The twenty-one page header labels are fixed column captions and are not changed by code.
        Me.SundayAverage7 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label12 = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label16 = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label15 = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Label14 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label13 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Label)
        Me.Label22 = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label21 = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Label20 = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Label)
        Me.Label19 = CType(Me.PageHeader.Controls(17), DataDynamics.ActiveReports.Label)
        Me.Label8 = CType(Me.PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        Me.Label18 = CType(Me.PageHeader.Controls(19), DataDynamics.ActiveReports.Label)
        Me.Label17 = CType(Me.PageHeader.Controls(20), DataDynamics.ActiveReports.Label)
        ' tb_Group and Line1 sit in the group header.
        Me.tb_Group = CType(Me.gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Line1 = CType(Me.gh_Group.Controls(1), DataDynamics.ActiveReports.Line)
        ' The detail section alternates an average label and a count label for each day, Sunday to
        ' Saturday, after the leading label at index 0. FetchData writes to the fourteen day
        ' labels.
        Me.Label1 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lbl_SundayAverage = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lbl_Sunday = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lbl_MondayAverage = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lbl_Monday = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lbl_TuesdayAverage = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lbl_Tuesday = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lbl_WednesdayAverage = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lbl_Wednesday = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lbl_ThursdayAverage = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lbl_Thursday = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lbl_FridayAverage = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lbl_Friday = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lbl_SaturdayAverage = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lbl_Saturday = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        ' Group footer controls. They are not changed in code, so their values come only from the
        ' layout.
        Me.TextBox1 = CType(Me.gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label9 = CType(Me.gf_Group.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Sunday1 = CType(Me.gf_Group.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.Sunday2 = CType(Me.gf_Group.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.Sunday3 = CType(Me.gf_Group.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.Sunday4 = CType(Me.gf_Group.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.Sunday5 = CType(Me.gf_Group.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.Sunday6 = CType(Me.gf_Group.Controls(7), DataDynamics.ActiveReports.TextBox)
        ' Page footer controls. tb_Footer and tb_FooterCopyright are filled by populatefooter.
        Me.tb_Footer = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtPageCount = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label23 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.lblPage = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.Label)
        Me.tb_FooterCopyright = CType(Me.PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        ' Report footer controls. They are only bound here and are not written by code.
        Me.Label24 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Sunday7 = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Monday1 = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.Tuesday1 = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.Wednesday1 = CType(Me.ReportFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.Thursday1 = CType(Me.ReportFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.Friday1 = CType(Me.ReportFooter.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.Saturday1 = CType(Me.ReportFooter.Controls(7), DataDynamics.ActiveReports.TextBox)
    End Sub
    ''' <summary>
    ''' The sections are declared WithEvents so that handlers such as Detail_Format can use Handles
    ''' on them.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    ''' <summary>
    ''' The header subreport slot. populateHeader assigns a HeaderLandscape report to it.
    ''' </summary>
    Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
    Private ChartControl As DataDynamics.ActiveReports.ChartControl = Nothing

    Private lblReportName As DataDynamics.ActiveReports.Label = Nothing
    Private SundayAverage7 As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label10 As DataDynamics.ActiveReports.Label = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private Label11 As DataDynamics.ActiveReports.Label = Nothing
    Private Label12 As DataDynamics.ActiveReports.Label = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label16 As DataDynamics.ActiveReports.Label = Nothing
    Private Label15 As DataDynamics.ActiveReports.Label = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private Label14 As DataDynamics.ActiveReports.Label = Nothing
    Private Label13 As DataDynamics.ActiveReports.Label = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label = Nothing
    Private Label22 As DataDynamics.ActiveReports.Label = Nothing
    Private Label21 As DataDynamics.ActiveReports.Label = Nothing
    Private Label7 As DataDynamics.ActiveReports.Label = Nothing
    Private Label20 As DataDynamics.ActiveReports.Label = Nothing
    Private Label19 As DataDynamics.ActiveReports.Label = Nothing
    Private Label8 As DataDynamics.ActiveReports.Label = Nothing
    Private Label18 As DataDynamics.ActiveReports.Label = Nothing
    Private Label17 As DataDynamics.ActiveReports.Label = Nothing
    Private tb_Group As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_SundayAverage As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_Sunday As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_MondayAverage As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_Monday As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_TuesdayAverage As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_Tuesday As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_WednesdayAverage As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_Wednesday As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_ThursdayAverage As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_Thursday As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_FridayAverage As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_Friday As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_SaturdayAverage As DataDynamics.ActiveReports.Label = Nothing
    Private lbl_Saturday As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label9 As DataDynamics.ActiveReports.Label = Nothing
    Private Sunday1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Sunday2 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Sunday3 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Sunday4 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Sunday5 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Sunday6 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_Footer As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label23 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label24 As DataDynamics.ActiveReports.Label = Nothing
    Private Sunday7 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Monday1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Tuesday1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Wednesday1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Thursday1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Friday1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Saturday1 As DataDynamics.ActiveReports.TextBox = Nothing

    Public Property FK_USER() As Int32
        Get
            Return _fkuser
        End Get
        Set(ByVal value As Int32)
            _fkuser = value
        End Set
    End Property

    Public Property FK_Group() As Int32
        Get
            Return _fkgroup
        End Get
        Set(ByVal value As Int32)
            _fkgroup = value
        End Set
    End Property
    ''' <summary>
    ''' Used both to open the SQL connection and to pass to the header subreport, so it must be set
    ''' before the report runs.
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

    ''' <summary>
    ''' Used only in the page footer text.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal value As String)
            _username = value
        End Set
    End Property

    Public Property STARTDATE() As DateTime
        Get
            Return _startdate
        End Get
        Set(ByVal value As DateTime)
            _startdate = value
        End Set
    End Property

    Public Property ENDDATE() As DateTime
        Get
            Return _enddate
        End Get
        Set(ByVal value As DateTime)
            _enddate = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the report starts, because ReportStart reads the backing field to pick
    ''' the series type.
    ''' </summary>
    Public Property ChartType() As ReportChartType
        Get
            Return _ChartType
        End Get
        Set(ByVal value As ReportChartType)
            _ChartType = value
        End Set
    End Property
    ''' <summary>
    ''' Shown in the report name label, followed by " - " and ReportDescription when the description
    ''' is not empty.
    ''' </summary>
    Public Property ReportName() As String
        Get
            Return _reportname
        End Get
        Set(ByVal value As String)
            _reportname = value
        End Set
    End Property
    Public Property ReportDescription() As String
        Get
            Return _reportdescription
        End Get
        Set(ByVal value As String)
            _reportdescription = value
        End Set
    End Property

    Public Property Activities() As String
        Get
            Return _Activities
        End Get
        Set(ByVal value As String)
            _Activities = value
        End Set
    End Property
    Public Property Locations() As String
        Get
            Return _Locations
        End Get
        Set(ByVal value As String)
            _Locations = value
        End Set
    End Property
    ''' <summary>
    ''' Written only by FetchData. Callers can read it after the run to see whether more than one
    ''' detail row was fetched.
    ''' </summary>
    Public Property ReturnData() As String
        Get
            Return _ReturnData
        End Get
        Set(ByVal value As String)
            _ReturnData = value
        End Set
    End Property
    ''' <summary>
    ''' Stored for callers, but not read anywhere in this class.
    ''' </summary>
    Public Property NoGroupGrouping() As Boolean
        Get
            Return _nogroupgrouping
        End Get
        Set(ByVal value As Boolean)
            _nogroupgrouping = value
        End Set
    End Property

    ''' <summary>
    ''' Runs once before any data is fetched. It loads the chart and the detail table in one
    ''' database round trip and binds the detail table as the report's data source. The steps run in
    ''' order: header, query, chart, detail rows, binding, footer.
    ''' </summary>
    Private Sub FieldIncidentCountsAverageByDay_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        populateHeader()

        'Declare the datatable to hold all the Counts of Event Info
        Dim daEventCounts As System.Data.DataTable = New System.Data.DataTable
        ' The detail table's column order must match the column order of the second result set,
        ' because rows are copied by position below. The order is the group and activity names,
        ' then a count and average pair for each day from Sunday to Saturday.
        daEventCounts.Columns.Add(New DataColumn("GroupName", GetType(String)))
        daEventCounts.Columns.Add(New DataColumn("ActivityType", GetType(String)))
        daEventCounts.Columns.Add(New DataColumn("Sunday", GetType(Integer)))
        daEventCounts.Columns.Add(New DataColumn("SundayAverage", GetType(Double)))
        daEventCounts.Columns.Add(New DataColumn("Monday", GetType(Integer)))
        daEventCounts.Columns.Add(New DataColumn("MondayAverage", GetType(Double)))
        daEventCounts.Columns.Add(New DataColumn("Tuesday", GetType(Integer)))
        daEventCounts.Columns.Add(New DataColumn("TuesdayAverage", GetType(Double)))
        daEventCounts.Columns.Add(New DataColumn("Wednesday", GetType(Integer)))
        daEventCounts.Columns.Add(New DataColumn("WednesdayAverage", GetType(Double)))
        daEventCounts.Columns.Add(New DataColumn("Thursday", GetType(Integer)))
        daEventCounts.Columns.Add(New DataColumn("ThursdayAverage", GetType(Double)))
        daEventCounts.Columns.Add(New DataColumn("Friday", GetType(Integer)))
        daEventCounts.Columns.Add(New DataColumn("FridayAverage", GetType(Double)))
        daEventCounts.Columns.Add(New DataColumn("Saturday", GetType(Integer)))
        daEventCounts.Columns.Add(New DataColumn("SaturdayAverage", GetType(Double)))


        Dim dar As DataRow
        Dim EventDataReader As SqlClient.SqlDataReader = Nothing
        ' The connection is opened inside the Try block so the Finally block can close it if the
        ' query or the reading fails.
        Dim cn As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim cmd As New SqlClient.SqlCommand
        ' Parameters are added by name but assigned by index in the With block, so the two lists
        ' must stay in the same order.
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.CommandText = "r_FieldIncidentAverageByDay"
        cmd.Connection = cn
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        ' Sizes limit what is sent: 36 characters for the session, 8000 for activities and 255 for
        ' locations.
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Activities", SqlDbType.VarChar, 8000))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Locations", SqlDbType.VarChar, 255))

        ' Index 0 to 6 follows the Add order above: dates, user, session, group, activities,
        ' locations.
        With cmd.Parameters
            .Item(0).Value = STARTDATE
            .Item(1).Value = ENDDATE
            .Item(2).Value = FK_USER
            .Item(3).Value = SESSIONID
            .Item(4).Value = FK_Group
            .Item(5).Value = Activities
            .Item(6).Value = Locations
        End With

        Try
            cn.Open()
            ' With CloseConnection, closing the reader also closes the connection. The Finally
            ' block below still checks both.
            EventDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            '**************************************************************************************
            'Create the datatable for the chart
            Dim dtChart As DataTable = New DataTable
            ' One chart row is added for each row of the first result set. The procedure may
            ' return one row or several, and the running totals add them all together.
            dtChart.Columns.Add("SundayTotal", GetType(Integer))
            dtChart.Columns.Add("MondayTotal", GetType(Integer))
            dtChart.Columns.Add("TuesdayTotal", GetType(Integer))
            dtChart.Columns.Add("WednesdayTotal", GetType(Integer))
            dtChart.Columns.Add("ThursdayTotal", GetType(Integer))
            dtChart.Columns.Add("FridayTotal", GetType(Integer))
            dtChart.Columns.Add("SaturdayTotal", GetType(Integer))
            While EventDataReader.Read
                dar = dtChart.NewRow
                ' Columns are looked up by name, and the procedure must return all seven total
                ' columns or the lookup throws.
                dar.Item("SundayTotal") = EventDataReader.Item("SundayTotal")
                dar.Item("MondayTotal") = EventDataReader.Item("MondayTotal")
                dar.Item("TuesdayTotal") = EventDataReader.Item("TuesdayTotal")
                dar.Item("WednesdayTotal") = EventDataReader.Item("WednesdayTotal")
                dar.Item("ThursdayTotal") = EventDataReader.Item("ThursdayTotal")
                dar.Item("FridayTotal") = EventDataReader.Item("FridayTotal")
                dar.Item("SaturdayTotal") = EventDataReader.Item("SaturdayTotal")
                dtChart.Rows.Add(dar)

                ' DirectCast requires each total to come back as a non-null integer. A DBNull or
                ' another numeric type would throw InvalidCastException. Lookup by name here is
                ' case-insensitive, so "Sundaytotal" finds "SundayTotal".
                _totalSunday += DirectCast(EventDataReader.Item("Sundaytotal"), Integer)
                _totalMonday += DirectCast(EventDataReader.Item("Mondaytotal"), Integer)
                _totalTuesday += DirectCast(EventDataReader.Item("Tuesdaytotal"), Integer)
                _totalWednesday += DirectCast(EventDataReader.Item("Wednesdaytotal"), Integer)
                _totalThursday += DirectCast(EventDataReader.Item("Thursdaytotal"), Integer)
                _totalFriday += DirectCast(EventDataReader.Item("Fridaytotal"), Integer)
                _totalSaturday += DirectCast(EventDataReader.Item("Saturdaytotal"), Integer)
            End While
            ' The chart is bound to the totals table. The point values are then written directly
            ' to Series(0) below.
            ChartControl.DataSource = dtChart

            ' Colours are tied to point positions 0 to 6, not to weekdays. This matters in the pie
            ' case below, where a day can move to a different position.
            Dim backdrop As DataDynamics.ActiveReports.Chart.Graphics.Backdrop
            backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 0, 0)) 'RED
            ChartControl.Series(0).Points(0).Backdrop = backdrop

            backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 4)) 'Persimmon
            ChartControl.Series(0).Points(1).Backdrop = backdrop

            backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 0)) 'Red/Brown
            ChartControl.Series(0).Points(2).Backdrop = backdrop

            backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 255, 128)) 'Light Yellow
            ChartControl.Series(0).Points(3).Backdrop = backdrop

            backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 255, 0)) 'Yellow
            ChartControl.Series(0).Points(4).Backdrop = backdrop

            backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 64)) 'Orange
            ChartControl.Series(0).Points(5).Backdrop = backdrop

            backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 0)) 'Tangerine
            ChartControl.Series(0).Points(6).Backdrop = backdrop

            ' iSeries is the index of the next chart point to fill. It is declared as a String, is
            ' converted to a number on each "+= 1", and starts at 0.
            Dim iSeries As String = 0
            ' A day with a nonzero total gets a legend entry, an X label (except in pie charts)
            ' and its total as the Y value, and then takes the next point. Example: a total of 12
            ' writes Y = 12 at the current index.
            If _totalSunday <> 0 Then
                ChartControl.Series(0).Points(iSeries).LegendText = "Sunday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Sunday"
                End If
                ChartControl.Series(0).Points(iSeries).YValues(0) = _totalSunday

                iSeries += 1
            Else
                ' For bar and line charts, a zero day still gets its X label and its point, so the
                ' axis shows all seven days. For a pie, the index does not advance, so the next
                ' nonzero day fills this point. For example, if Sunday is 0 and Monday is 5 in a
                ' pie, Monday is written to point 0 and takes the red colour.
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Sunday"
                    iSeries += 1
                End If
            End If

            If _totalMonday <> 0 Then
                ChartControl.Series(0).Points(iSeries).LegendText = "Monday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Monday"
                End If
                ChartControl.Series(0).Points(iSeries).YValues(0) = _totalMonday

                iSeries += 1
            Else
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Monday"
                    iSeries += 1
                End If
            End If

            If _totalTuesday <> 0 Then
                ChartControl.Series(0).Points(iSeries).LegendText = "Tuesday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Tuesday"
                End If
                ChartControl.Series(0).Points(iSeries).YValues(0) = _totalTuesday

                iSeries += 1
            Else
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Tuesday"
                    iSeries += 1
                End If
            End If

            If _totalWednesday <> 0 Then
                ChartControl.Series(0).Points(iSeries).LegendText = "Wednesday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Wednesday"
                End If
                ChartControl.Series(0).Points(iSeries).YValues(0) = _totalWednesday

                iSeries += 1
            Else
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Wednesday"
                    iSeries += 1
                End If
            End If

            If _totalThursday <> 0 Then
                ChartControl.Series(0).Points(iSeries).LegendText = "Thursday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Thursday"
                End If
                ChartControl.Series(0).Points(iSeries).YValues(0) = _totalThursday

                iSeries += 1
            Else
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Thursday"
                    iSeries += 1
                End If
            End If

            If _totalFriday <> 0 Then
                ChartControl.Series(0).Points(iSeries).LegendText = "Friday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Friday"
                End If
                ChartControl.Series(0).Points(iSeries).YValues(0) = _totalFriday

                iSeries += 1
            Else
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Friday"
                    iSeries += 1
                End If
            End If

            ' Saturday is the last day, so the index is not advanced after it. In a pie with zero
            ' days, the points after the last filled one keep whatever values the layout gave
            ' them.
            If _totalSaturday <> 0 Then
                ChartControl.Series(0).Points(iSeries).LegendText = "Saturday"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Saturday"
                End If
                ChartControl.Series(0).Points(iSeries).YValues(0) = _totalSaturday
            Else
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(iSeries).XValue = "Saturday"
                End If
            End If


            ' The description is added to the name only when it is not an empty string. A null
            ' description is also treated as empty by the VB string comparison.
            If (ReportDescription <> "") Then
                lblReportName.Text = ReportName & " - " & ReportDescription
            Else
                lblReportName.Text = ReportName
            End If

            ' The second result set holds the detail rows. If the procedure returns only one
            ' result set, the detail table stays empty and the report has no detail rows.
            If EventDataReader.NextResult = True Then
                'Loop through and pull all the records
                While EventDataReader.Read
                    dar = daEventCounts.NewRow

                    ' Columns are copied by position, so the second result set must have at least
                    ' sixteen columns, in the same order as the table schema, with values that
                    ' convert to the column types.
                    dar.Item(0) = EventDataReader.Item(0)
                    dar.Item(1) = EventDataReader.Item(1)
                    dar.Item(2) = EventDataReader.Item(2)
                    dar.Item(3) = EventDataReader.Item(3)
                    dar.Item(4) = EventDataReader.Item(4)
                    dar.Item(5) = EventDataReader.Item(5)
                    dar.Item(6) = EventDataReader.Item(6)
                    dar.Item(7) = EventDataReader.Item(7)
                    dar.Item(8) = EventDataReader.Item(8)
                    dar.Item(9) = EventDataReader.Item(9)
                    dar.Item(10) = EventDataReader.Item(10)
                    dar.Item(11) = EventDataReader.Item(11)
                    dar.Item(12) = EventDataReader.Item(12)
                    dar.Item(13) = EventDataReader.Item(13)
                    dar.Item(14) = EventDataReader.Item(14)
                    dar.Item(15) = EventDataReader.Item(15)

                    daEventCounts.Rows.Add(dar)
                End While
            End If
            ' Closing the reader here also closes the connection on success. The Finally checks
            ' then find both already closed.
            EventDataReader.Close()

        Finally
            ' This runs whether or not an exception was thrown. It closes the reader if it is
            ' still open, for example after a failure partway through reading.
            If EventDataReader IsNot Nothing AndAlso Not EventDataReader.IsClosed Then
                EventDataReader.Close()
            End If
            ' This covers a failure after cn.Open but before the reader existed, when closing the
            ' reader cannot close the connection.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' Marks every added row as unchanged before the table is handed to the report.
        daEventCounts.AcceptChanges()
        ' The report pulls its detail rows from this table. Each row raises FetchData, which reads
        ' columns by name through Fields.
        DataSource = daEventCounts
        DataMember = daEventCounts.TableName

        'Set the margins of the Report
        PageSettings.Margins.Left = 0.5
        ' All four margins are set to half an inch. Together with the landscape orientation set in
        ' ReportStart, this fixes the printable width the layout was built for.
        PageSettings.Margins.Right = 0.5
        PageSettings.Margins.Top = 0.5
        PageSettings.Margins.Bottom = 0.5

        ' Explicitly define report fields
        Fields.Add("Week")
        ' Week, Month and Year are added by name to the report's field collection next to the
        ' bound columns. They are not given values in this class.
        Fields.Add("Month")
        Fields.Add("Year")

        ' The footer is filled last. It depends only on UserName, so it is independent of the
        ' query result.
        populatefooter()
    End Sub

    ''' <summary>
    ''' Runs once per detail row. It writes each day's count in parentheses and that count's share
    ''' of the day's total, using totals already summed in DataInitialize.
    ''' </summary>
    Private Sub FieldIncidentCountsAverageByDay_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' The count is shown in parentheses. For example, a Sunday value of 3 becomes "(3)".
        lbl_Sunday.Text = "(" & Fields("Sunday").Value & ")"
        lbl_Monday.Text = "(" & Fields("Monday").Value & ")"
        lbl_Tuesday.Text = "(" & Fields("Tuesday").Value & ")"
        lbl_Wednesday.Text = "(" & Fields("Wednesday").Value & ")"
        lbl_Thursday.Text = "(" & Fields("Thursday").Value & ")"
        lbl_Friday.Text = "(" & Fields("Friday").Value & ")"
        lbl_Saturday.Text = "(" & Fields("Saturday").Value & ")"

        'Do Sunday
        If _totalSunday = "0" Then
            ' A zero day total is checked before dividing, so the share shows as "0.00%" instead
            ' of coming from a division by zero. Otherwise the share is the row's count divided by
            ' the total and formatted as a percent. For example, 3 of a Sunday total of 12 gives
            ' 0.25, shown as "25.00%".
            lbl_SundayAverage.Text = "0.00%"
        Else
            'Prevent a devide by 0 error
            lbl_SundayAverage.Text = Format((Fields("Sunday").Value / _totalSunday), "percent")
        End If

        'Do Monday
        If _totalMonday = "0" Then
            lbl_MondayAverage.Text = "0.00%"
        Else
            'Prevent a devide by 0 error
            lbl_MondayAverage.Text = Format((Fields("Monday").Value / _totalMonday), "percent")
        End If

        'Do Tuesday
        If _totalTuesday = "0" Then
            lbl_TuesdayAverage.Text = "0.00%"
        Else
            'Prevent a devide by 0 error
            lbl_TuesdayAverage.Text = Format((Fields("Tuesday").Value / _totalTuesday), "percent")
        End If

        'Do Wednesday
        If _totalWednesday = "0" Then
            lbl_WednesdayAverage.Text = "0.00%"
        Else
            'Prevent a devide by 0 error
            lbl_WednesdayAverage.Text = Format((Fields("Wednesday").Value / _totalWednesday), "percent")
        End If

        'Do Thursday
        If _totalThursday = "0" Then
            lbl_ThursdayAverage.Text = "0.00%"
        Else
            'Prevent a devide by 0 error
            lbl_ThursdayAverage.Text = Format((Fields("Thursday").Value / _totalThursday), "percent")
        End If

        'Do Friday
        If _totalFriday = "0" Then
            lbl_FridayAverage.Text = "0.00%"
        Else
            'Prevent a devide by 0 error
            lbl_FridayAverage.Text = Format((Fields("Friday").Value / _totalFriday), "percent")
        End If

        'Do Saturday
        If _totalSaturday = "0" Then
            lbl_SaturdayAverage.Text = "0.00%"
        Else
            'Prevent a devide by 0 error
            lbl_SaturdayAverage.Text = Format((Fields("Saturday").Value / _totalSaturday), "percent")
        End If

        ' The counter goes up on every fetch. On the second call it exceeds 1 and ReturnData is
        ' set.
        _currentRecord = _currentRecord + 1
        If _currentRecord > 1 Then
            _ReturnData = 1
        End If
    End Sub
    Private Sub populatefooter()
        tb_Footer.Text = "Report generated by " & UserName
        tb_FooterCopyright.Text = "©" & Now.Year & " Contoso Corp."
    End Sub
    ''' <summary>
    ''' Configures the landscape header subreport and places it in the report header. It needs
    ''' sub_Header to be bound already, so it can only run after InitializeReport.
    ''' </summary>
    Private Sub populateHeader()
        Dim subreportClass As New HeaderLandscape
        ' The report type, suffix and image file name are fixed strings for this report. The
        ' connection string and dates are copied from this report's properties.
        subreportClass.ReportType = "FieldIncident"
        subreportClass.ConnectionString = CONNECTIONSTRING

        subreportClass.Suffix = "Averages by Day"
        subreportClass.STARTDATE = STARTDATE
        subreportClass.ENDDATE = ENDDATE
        subreportClass.Image = "dailyLogGFX.jpg"
        ' The subreport is attached here. DataInitialize calls this method first, so the header
        ' has its settings before the data is loaded.
        sub_Header.Report = subreportClass
    End Sub


    ''' <summary>
    ''' Runs before data initialization. It sets the page orientation and the chart series type from
    ''' ChartType.
    ''' </summary>
    Private Sub FieldIncidentCountsAverageByDay_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' Landscape orientation gives the width needed for the seven-day columns.
        PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        ' Set the chart type of the default series.
        Select Case _ChartType
            ' Bar and line charts hide the series legend because the X labels name the days. A
            ' ChartType value that matches no case leaves the layout's own series type in place.
            Case ReportChartType.bar
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Bar2D
                ChartControl.Series(0).Legend.Visible = False
            ' The pie keeps its legend, which shows the day names written as LegendText. Setting
            ' ProjectionDY to 1 adjusts the chart area's projection for the pie.
            Case ReportChartType.pie
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Pie2D
                ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Line2D
                ChartControl.Series(0).Legend.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Alternates the detail row background between white and WhiteSmoke. The first row is white
    ''' because flag starts as True.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The flag flips on every Format call, so the shading depends on the order of Format
        ' calls, not on row content.
        If flag = True Then
            Me.Detail.BackColor = System.Drawing.Color.White
            flag = False
        Else
            Me.Detail.BackColor = System.Drawing.Color.WhiteSmoke
            flag = True
        End If
    End Sub
End Class
