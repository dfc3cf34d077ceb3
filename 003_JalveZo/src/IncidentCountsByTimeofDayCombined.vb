' Builds a landscape ActiveReports report that counts incidents by hour of day, shows the hourly
' counts in a chart, and can list individual incidents grouped by group, officer, incident type or
' location. Before the report runs, the caller sets the public properties: connection string,
' dates, user and group keys, incident and location filters, grouping and sort choices, and chart
' type. DataInitialize fills the header subreport and runs one stored procedure. The first result
' set of that procedure becomes up to 24 chart points, and the second fills a detail table, which
' is then bound directly or through a sorted DataView chosen from the grouping flags, filters and
' SortBy. ReportStart sets orientation, band order and chart type from the same properties. During
' rendering, FetchData counts records and Detail_Format shades alternate rows and reformats the
' date and time fields.
Imports DataDynamics.ActiveReports 
Imports DataDynamics.ActiveReports.Document 
''' <summary>
''' The layout, sections and controls come from an embedded .rpx resource. This class binds them by
''' name and index and then drives data loading and formatting through report events.
''' </summary>
Public Class IncidentCountsByTimeofDayCombined
    Inherits ActiveReport

    ''' <summary>
    ''' The layout is loaded here in the constructor, so every section and control field is bound
    ''' before any property is set or any report event is raised.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "ActiveReport Designer generated code"
    ''' <summary>
    ''' The section fields are assigned by name in InitializeReport. WithEvents lets the handlers at
    ''' the end of the class attach to gh_Event and Detail.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Event As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Location As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents gf_Location As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Event As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing

    ''' <summary>
    ''' Loads the embedded layout, binds each section field by its section name, and binds each
    ''' control by its index within its section. The indexes follow the control order stored in the
    ''' .rpx. Adding, removing or reordering a control in the designer therefore shifts these
    ''' assignments, and can put the wrong control into a field or make the assignment fail when the
    ''' types differ.
    ''' </summary>
    Public Sub InitializeReport()
        ' The resource name must match the embedded .rpx name exactly. The type is passed so the
        ' layout is found relative to this class.
        LoadLayout(Me.GetType, "JalveZo.IncidentCountsByTimeofDayCombined.rpx")
        Me.ReportHeader = Me.Sections("ReportHeader")
        Me.PageHeader = Me.Sections("PageHeader")
        Me.gh_Group = Me.Sections("gh_Group")
        Me.gh_Officer = Me.Sections("gh_Officer")
        Me.gh_Event = Me.Sections("gh_Event")
        Me.gh_Location = Me.Sections("gh_Location")
        Me.Detail = Me.Sections("Detail")
        Me.gf_Location = Me.Sections("gf_Location")
        Me.gf_Event = Me.Sections("gf_Event")
        Me.gf_Officer = Me.Sections("gf_Officer")
        Me.gf_Group = Me.Sections("gf_Group")
        Me.PageFooter = Me.Sections("PageFooter")
        Me.ReportFooter = Me.Sections("ReportFooter")
        ' The report header holds the header subreport, the chart and the title label at indexes 0
        ' to 2. populateHeader, DataInitialize and ReportStart all rely on these three bindings.
        Me.sub_Header = Me.ReportHeader.Controls(0)
        Me.ChartControl = Me.ReportHeader.Controls(1)
        Me.lblReportName = Me.ReportHeader.Controls(2)
        Me.tb_GroupName = Me.gh_Group.Controls(0)
        Me.tb_OfficerName = Me.gh_Officer.Controls(0)
        Me.lblCaseNumber = Me.gh_Event.Controls(0)
        Me.Label = Me.gh_Event.Controls(1)
        Me.Label2 = Me.gh_Event.Controls(2)
        Me.Label3 = Me.gh_Event.Controls(3)
        Me.Label5 = Me.gh_Event.Controls(4)
        Me.Label6 = Me.gh_Event.Controls(5)
        Me.TextBox2 = Me.gh_Event.Controls(6)
        Me.Line1 = Me.gh_Event.Controls(7)
        Me.Line4 = Me.gh_Event.Controls(8)
        Me.Line7 = Me.gh_Event.Controls(9)
        Me.Line8 = Me.gh_Location.Controls(0)
        Me.Line9 = Me.gh_Location.Controls(1)
        Me.Label1 = Me.gh_Location.Controls(2)
        Me.Label7 = Me.gh_Location.Controls(3)
        Me.Label8 = Me.gh_Location.Controls(4)
        Me.Label9 = Me.gh_Location.Controls(5)
        Me.TextBox3 = Me.gh_Location.Controls(6)
        Me.Label10 = Me.gh_Location.Controls(7)
        Me.Label11 = Me.gh_Location.Controls(8)
        Me.Line10 = Me.gh_Location.Controls(9)
        ' Among the detail controls, tbDetailDate and TextBox are the two whose text Detail_Format
        ' replaces for each record.
        Me.tbDetailCaseNumber = Me.Detail.Controls(0)
        Me.tbDetailDate = Me.Detail.Controls(1)
        Me.tbIncidentType = Me.Detail.Controls(2)
        Me.tbDetailLocation = Me.Detail.Controls(3)
        Me.TextBox = Me.Detail.Controls(4)
        Me.tbOfficerName = Me.Detail.Controls(5)
        Me.Line2 = Me.Detail.Controls(6)
        Me.Line3 = Me.Detail.Controls(7)
        Me.Line11 = Me.gf_Location.Controls(0)
        Me.TextBox4 = Me.gf_Location.Controls(1)
        Me.TextBox5 = Me.gf_Location.Controls(2)
        Me.tbLocationTotal = Me.gf_Location.Controls(3)
        Me.Line12 = Me.gf_Location.Controls(4)
        Me.Line13 = Me.gf_Location.Controls(5)
        Me.tbIncidentTotal = Me.gf_Event.Controls(0)
        Me.tbTCIncidents = Me.gf_Event.Controls(1)
        Me.TextBox1 = Me.gf_Event.Controls(2)
        Me.Line = Me.gf_Event.Controls(3)
        Me.Line5 = Me.gf_Event.Controls(4)
        Me.Line6 = Me.gf_Event.Controls(5)
        Me.ActivityType1 = Me.gf_Officer.Controls(0)
        Me.ActivityType2 = Me.gf_Officer.Controls(1)
        Me.ActivityType4 = Me.gf_Group.Controls(0)
        Me.ActivityType3 = Me.gf_Group.Controls(1)
        ' The page footer's tb_Footer and tb_FooterCopyright are filled once by populatefooter at
        ' the end of DataInitialize.
        Me.tb_Footer = Me.PageFooter.Controls(0)
        Me.txtPageCount = Me.PageFooter.Controls(1)
        Me.Label4 = Me.PageFooter.Controls(2)
        Me.txtPageNumber = Me.PageFooter.Controls(3)
        Me.lblPage = Me.PageFooter.Controls(4)
        Me.tb_FooterCopyright = Me.PageFooter.Controls(5)
        Me.ActivityType5 = Me.ReportFooter.Controls(0)
        Me.TotalEventsIncident = Me.ReportFooter.Controls(1)
    End Sub
    Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
    Private ChartControl As DataDynamics.ActiveReports.ChartControl = Nothing
    Private lblReportName As DataDynamics.ActiveReports.Label = Nothing
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    Private lblCaseNumber As DataDynamics.ActiveReports.Label = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox2 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private Line4 As DataDynamics.ActiveReports.Line = Nothing
    Private Line7 As DataDynamics.ActiveReports.Line = Nothing
    Private Line8 As DataDynamics.ActiveReports.Line = Nothing
    Private Line9 As DataDynamics.ActiveReports.Line = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Label7 As DataDynamics.ActiveReports.Label = Nothing
    Private Label8 As DataDynamics.ActiveReports.Label = Nothing
    Private Label9 As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox3 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label10 As DataDynamics.ActiveReports.Label = Nothing
    Private Label11 As DataDynamics.ActiveReports.Label = Nothing
    Private Line10 As DataDynamics.ActiveReports.Line = Nothing
    Private tbDetailCaseNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailDate As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbIncidentType As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line2 As DataDynamics.ActiveReports.Line = Nothing
    Private Line3 As DataDynamics.ActiveReports.Line = Nothing
    Private Line11 As DataDynamics.ActiveReports.Line = Nothing
    Private TextBox4 As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox5 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbLocationTotal As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line12 As DataDynamics.ActiveReports.Line = Nothing
    Private Line13 As DataDynamics.ActiveReports.Line = Nothing
    Private tbIncidentTotal As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbTCIncidents As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line As DataDynamics.ActiveReports.Line = Nothing
    Private Line5 As DataDynamics.ActiveReports.Line = Nothing
    Private Line6 As DataDynamics.ActiveReports.Line = Nothing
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
#End Region

#Region "local declarations"
    ''' <summary>
    ''' The start and end dates are sent to the stored procedure and are also handed to the header
    ''' subreport.
    ''' </summary>
    Private _startdate As Date
    Private _enddate As Date
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _IncludeDetails As Boolean
    ''' <summary>
    ''' ReportStart maps this value to a series type. DataInitialize also reads it to leave X values
    ''' off pie points.
    ''' </summary>
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    ''' <summary>
    ''' The incident and location filters are sent as varchar(255) parameters. A non-empty value in
    ''' either one also switches DataInitialize to the filtered layouts.
    ''' </summary>
    Private _Incidents As String
    Private _Locations As String
    ''' <summary>
    ''' Remains unset until FetchData handles a second record.
    ''' </summary>
    Private _ReturnData As String
    Private _username As String
    ''' <summary>
    ''' Hourly counts, one field per hour from 0000 to 2300, filled from the 24 columns of the first
    ''' result set. An hour whose value is zero gets no chart point.
    ''' </summary>
    Private _total0000 As Double
    Private _total0100 As Double
    Private _total0200 As Double
    Private _total0300 As Double
    Private _total0400 As Double
    Private _total0500 As Double
    Private _total0600 As Double
    Private _total0700 As Double
    Private _total0800 As Double
    Private _total0900 As Double
    Private _total1000 As Double
    Private _total1100 As Double
    Private _total1200 As Double
    Private _total1300 As Double
    Private _total1400 As Double
    Private _total1500 As Double
    Private _total1600 As Double
    Private _total1700 As Double
    Private _total1800 As Double
    Private _total1900 As Double
    Private _total2000 As Double
    Private _total2100 As Double
    Private _total2200 As Double
    Private _total2300 As Double
    ''' <summary>
    ''' Compared only with "Incidents" in DataInitialize and with "Locations" in ReportStart. Any
    ''' other value, including Nothing, gets the location layout in DataInitialize but no band move
    ''' in ReportStart.
    ''' </summary>
    Private _GroupBy As String
    ''' <summary>
    ''' The recognised values are "Date", "CaseNumber" and "Officer". Any other value leaves the
    ''' chosen view with no Sort, so rows stay in the order they were read.
    ''' </summary>
    Private _SortBy As String
    ''' <summary>
    ''' These two flags both default to False. Either flag being True sends DataInitialize into the
    ''' branches that hide a grouping level and bind a sorted view.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
    Private _totalIncidents As Integer
    Private _totalLocations As Integer
    Private _currentRecord As Integer = 0
    ''' <summary>
    ''' Counts FetchData calls for this instance and is never reset.
    ''' </summary>
    Private _Record As Integer = 0
    ''' <summary>
    ''' Toggled on every Detail_Format so consecutive detail rows get different backgrounds. It
    ''' starts True, so the first detail row is white.
    ''' </summary>
    Private flag As Boolean = True
    ''' <summary>
    ''' Holds the chart point most recently created. Each hour block replaces it with a new
    ''' DataPoint before adding that point to the series.
    ''' </summary>
    Private xPoints As New DataDynamics.ActiveReports.Chart.DataPoint
#End Region
#Region "property accessors"

    ''' <summary>
    ''' Hides the grouping by group name. It is read only in DataInitialize, so it must be set
    ''' before the report runs.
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
    ''' Hides the grouping by officer. When both flags are set, DataInitialize applies both blocks,
    ''' and the later block's view becomes the data source.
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
    ''' Used both for the stored procedure and for the header subreport, so it must be set before
    ''' DataInitialize runs.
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
    ''' <summary>
    ''' The start and end dates are sent as SQL datetime parameters and are copied into the header
    ''' subreport.
    ''' </summary>
    Public Property STARTDATE() As Date
        Get
            Return _startdate
        End Get
        Set(ByVal Value As Date)
            _startdate = Value
        End Set
    End Property
    Public Property ENDDATE() As Date
        Get
            Return _enddate
        End Get
        Set(ByVal Value As Date)
            _enddate = Value
        End Set
    End Property
    ''' <summary>
    ''' Shown in the page footer after "Report generated by ". Concatenating with &amp; turns
    ''' Nothing into empty text, so an unset name leaves just that prefix.
    ''' </summary>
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
    ''' Read in ReportStart to pick the series type, and in DataInitialize to decide whether points
    ''' get X values.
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
    ''' Shown in lblReportName, joined to ReportDescription with " - " when the description is not
    ''' empty.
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
    ''' Written from inside FetchData. After a run that fetched more than one record, it holds "1".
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
    ''' Must be set before the report starts, because ReportStart moves bands based on it and
    ''' DataInitialize picks a layout from it.
    ''' </summary>
    Public Property GroupBy() As String
        Get
            Return _GroupBy
        End Get
        Set(ByVal Value As String)
            _GroupBy = Value
        End Set
    End Property
    Public Property SortBy() As String
        Get
            Return _SortBy
        End Get
        Set(ByVal Value As String)
            _SortBy = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Loads the report's data before rendering. It configures the header subreport, runs the
    ''' stored procedure once, turns the first result set into chart points and the second into a
    ''' detail table, and then picks visible bands and a data source. That choice depends on
    ''' GroupBy, the two no-grouping flags, the filters and SortBy. Exceptions are not caught:
    ''' Finally closes the reader and connection, and the exception then leaves this handler,
    ''' skipping the layout choice and the footer.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' Runs before the query, so the header subreport already has its connection string and
        ' dates even if the query fails later.
        populateHeader()
        Dim tbl1 As New DataTable
        Dim rowDetails As DataRow
        '--------------------------------------------------------------
        Dim rowData As DataTable
        Dim reader As SqlClient.SqlDataReader
        '--------------------------------------------------------------
        tbl1.Columns.Add(New DataColumn("IncidentType", GetType(String)))
        tbl1.Columns.Add(New DataColumn("GroupName", GetType(String)))
        tbl1.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        tbl1.Columns.Add(New DataColumn("CaseNumber", GetType(String)))
        tbl1.Columns.Add(New DataColumn("Location", GetType(String)))
        tbl1.Columns.Add(New DataColumn("IncidentDate", GetType(Date)))
        tbl1.Columns.Add(New DataColumn("IncidentTime", GetType(String)))
        tbl1.Columns.Add(New DataColumn("DayName", GetType(String)))
        tbl1.Columns.Add(New DataColumn("DayNumber", GetType(String)))
        ' The connection is created outside Try but opened inside it, so Finally can close it if
        ' opening or reading fails.
        Dim conn As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim cmd As New SqlClient.SqlCommand
        ' The procedure must return the hourly counts first and the incident rows second, because
        ' the code reads the result sets in that order.
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "r_IncidentCountsByTimeofDayCombined"
        cmd.Connection = conn
        ' Parameters are added in this order and then given values by index below, so the two
        ' lists must stay aligned. For example, inserting a parameter at the top would shift every
        ' value assignment by one.
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@showDetails", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Incidents", SqlDbType.VarChar, 255))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Locations", SqlDbType.VarChar, 255))
        '--------------------------------------------------------------------------------------
        With cmd.Parameters
            ' Indexes 0 to 7 match the Add calls above one for one.
            .Item(0).Value = USERTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            .Item(4).Value = FK_Group
            .Item(5).Value = _IncludeDetails
            .Item(6).Value = Incidents
            .Item(7).Value = Locations
        End With
        ' Set to Nothing before Try so that Finally can tell whether ExecuteReader ever returned.
        reader = Nothing
        Try
            conn.Open()
            '------------------------------------------------------------------------------------
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' First result set: 24 integer columns, one per hour. Each row assigns the totals
            ' rather than adding to them, so the chart shows the row read last. With no rows,
            ' every total stays zero and no chart point is added.
            While reader.Read
                rowData = New DataTable
                rowData.Columns.Add("0000", GetType(Integer))
                rowData.Columns.Add("0100", GetType(Integer))
                rowData.Columns.Add("0200", GetType(Integer))
                rowData.Columns.Add("0300", GetType(Integer))
                rowData.Columns.Add("0400", GetType(Integer))
                rowData.Columns.Add("0500", GetType(Integer))
                rowData.Columns.Add("0600", GetType(Integer))
                rowData.Columns.Add("0700", GetType(Integer))
                rowData.Columns.Add("0800", GetType(Integer))
                rowData.Columns.Add("0900", GetType(Integer))
                rowData.Columns.Add("1000", GetType(Integer))
                rowData.Columns.Add("1100", GetType(Integer))
                rowData.Columns.Add("1200", GetType(Integer))
                rowData.Columns.Add("1300", GetType(Integer))
                rowData.Columns.Add("1400", GetType(Integer))
                rowData.Columns.Add("1500", GetType(Integer))
                rowData.Columns.Add("1600", GetType(Integer))
                rowData.Columns.Add("1700", GetType(Integer))
                rowData.Columns.Add("1800", GetType(Integer))
                rowData.Columns.Add("1900", GetType(Integer))
                rowData.Columns.Add("2000", GetType(Integer))
                rowData.Columns.Add("2100", GetType(Integer))
                rowData.Columns.Add("2200", GetType(Integer))
                rowData.Columns.Add("2300", GetType(Integer))
                rowDetails = rowData.NewRow
                rowDetails.Item("0000") = reader(0)
                rowDetails.Item("0100") = reader(1)
                rowDetails.Item("0200") = reader(2)
                rowDetails.Item("0300") = reader(3)
                rowDetails.Item("0400") = reader(4)
                rowDetails.Item("0500") = reader(5)
                rowDetails.Item("0600") = reader(6)
                rowDetails.Item("0700") = reader(7)
                rowDetails.Item("0800") = reader(8)
                rowDetails.Item("0900") = reader(9)
                rowDetails.Item("1000") = reader(10)
                rowDetails.Item("1100") = reader(11)
                rowDetails.Item("1200") = reader(12)
                rowDetails.Item("1300") = reader(13)
                rowDetails.Item("1400") = reader(14)
                rowDetails.Item("1500") = reader(15)
                rowDetails.Item("1600") = reader(16)
                rowDetails.Item("1700") = reader(17)
                rowDetails.Item("1800") = reader(18)
                rowDetails.Item("1900") = reader(19)
                rowDetails.Item("2000") = reader(20)
                rowDetails.Item("2100") = reader(21)
                rowDetails.Item("2200") = reader(22)
                rowDetails.Item("2300") = reader(23)
                rowData.Rows.Add(rowDetails)
                ' DirectCast requires each column to arrive as a boxed Integer. A DBNull, or a
                ' bigint or decimal column, throws InvalidCastException here, which passes through
                ' Finally and ends the handler. The Integer is then widened into the Double field.
                _total0000 = DirectCast(reader(0), Integer)
                _total0100 = DirectCast(reader(1), Integer)
                _total0200 = DirectCast(reader(2), Integer)
                _total0300 = DirectCast(reader(3), Integer)
                _total0400 = DirectCast(reader(4), Integer)
                _total0500 = DirectCast(reader(5), Integer)
                _total0600 = DirectCast(reader(6), Integer)
                _total0700 = DirectCast(reader(7), Integer)
                _total0800 = DirectCast(reader(8), Integer)
                _total0900 = DirectCast(reader(9), Integer)
                _total1000 = DirectCast(reader(10), Integer)
                _total1100 = DirectCast(reader(11), Integer)
                _total1200 = DirectCast(reader(12), Integer)
                _total1300 = DirectCast(reader(13), Integer)
                _total1400 = DirectCast(reader(14), Integer)
                _total1500 = DirectCast(reader(15), Integer)
                _total1600 = DirectCast(reader(16), Integer)
                _total1700 = DirectCast(reader(17), Integer)
                _total1800 = DirectCast(reader(18), Integer)
                _total1900 = DirectCast(reader(19), Integer)
                _total2000 = DirectCast(reader(20), Integer)
                _total2100 = DirectCast(reader(21), Integer)
                _total2200 = DirectCast(reader(22), Integer)
                _total2300 = DirectCast(reader(23), Integer)
            End While
            '------------------------------------------------------------------------------------
            'Report Heading
            If ReportDescription <> "" Then
                ' Reached only when ReportDescription is neither Nothing nor empty, because Visual
                ' Basic string comparison treats Nothing as "". For example, a name of "Counts"
                ' and a description of "North" give "Counts - North".
                lblReportName.Text = ReportName & " - " & ReportDescription
            Else
                lblReportName.Text = ReportName
            End If
            ' Index of the next point in series 0. Only non-zero hours add a point, so the index
            ' and the hour drift apart once an hour is skipped. For example, with 0 at 0000 and 7
            ' at 0100, the 0100 point goes to index 0 and the counter becomes 1. Series 0 must
            ' start with no points for Item(seriescounter) to reach the point just added.
            Dim seriescounter As Integer = 0
            ' Every hour block follows the same steps: add a new point, give it that hour's fixed
            ' backdrop colour and a legend text naming the hour, set the X value unless the chart
            ' is a pie, and store the count as Y value 0. Because each colour belongs to an hour
            ' and not to a position, an hour keeps its colour even when earlier hours are skipped.
            If _total0000 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0000"
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 0, 0))
                ' Pie points get no X value, so the legend text is their only label. This matches
                ' ReportStart, which keeps the legend visible for pie charts.
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0000"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0000
                seriescounter = seriescounter + 1
            End If
            If _total0100 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 4))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0100"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0100"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0100
                seriescounter = seriescounter + 1
            End If
            If _total0200 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0200"
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 0))
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0200"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0200
                seriescounter = seriescounter + 1
            End If
            If _total0300 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0300"
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 255, 128))
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0300"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0300
                seriescounter = seriescounter + 1
            End If
            If _total0400 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 64))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0400"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0400"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0400
                seriescounter = seriescounter + 1
            End If
            If _total0500 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 0))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0500"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0500"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0500
                seriescounter = seriescounter + 1
            End If
            If _total0600 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 0))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0600"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0600"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0600
                seriescounter = seriescounter + 1
            End If
            If _total0700 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 0))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0700"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0700"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0700
                seriescounter = seriescounter + 1
            End If
            If _total0800 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 128))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0800"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0800"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0800
                seriescounter = seriescounter + 1
            End If
            If _total0900 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 64))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "0900"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "0900"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total0900
                seriescounter = seriescounter + 1
            End If
            If _total1000 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 128))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1000"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1000"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1000
                seriescounter = seriescounter + 1
            End If
            If _total1100 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 64))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1100"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1100"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1100
                seriescounter = seriescounter + 1
            End If
            If _total1200 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 64, 64))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1200"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1200"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1200
                seriescounter = seriescounter + 1
            End If
            If _total1300 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 128))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1300"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1300"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1300
                seriescounter = seriescounter + 1
            End If
            If _total1400 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(192, 192, 192))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1400"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1400"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1400
                seriescounter = seriescounter + 1
            End If
            If _total1500 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 255))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1500"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1500"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1500
                seriescounter = seriescounter + 1
            End If
            If _total1600 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 192))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1600"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1600"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1600
                seriescounter = seriescounter + 1
            End If
            If _total1700 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 255))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1700"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1700"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1700
                seriescounter = seriescounter + 1
            End If
            If _total1800 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 0, 160))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1800"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1800"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1800
                seriescounter = seriescounter + 1
            End If
            If _total1900 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 192))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "1900"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "1900"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total1900
                seriescounter = seriescounter + 1
            End If
            If _total2000 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 192))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "2000"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "2000"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total2000
                seriescounter = seriescounter + 1
            End If
            If _total2100 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 64))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "2100"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "2100"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total2100
                seriescounter = seriescounter + 1
            End If
            If _total2200 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 128))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "2200"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "2200"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total2200
                seriescounter = seriescounter + 1
            End If
            ' This is the last hour block. After it, seriescounter equals the number of non-zero
            ' hours, from 0 to 24.
            If _total2300 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ChartControl.Series(0).Points.Add(xPoints)
                ChartControl.Series(0).Points.Item(seriescounter).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 0, 0))
                ChartControl.Series(0).Points.Item(seriescounter).LegendText = "2300"
                If ChartType <> ReportChartType.pie Then
                    ChartControl.Series(0).Points(seriescounter).XValue = "2300"
                End If
                ChartControl.Series(0).Points.Item(seriescounter).YValues(0) = _total2300
                seriescounter = seriescounter + 1
            End If
            '-----------------------------------------------------
            If reader.NextResult Then
                ' Second result set, read only when NextResult finds one. Each incident row
                ' becomes one row of the detail table.
                While reader.Read
                    rowDetails = tbl1.NewRow
                    rowDetails(0) = reader(0)
                    rowDetails(1) = reader(1)
                    rowDetails(2) = reader(2)
                    rowDetails(3) = reader(3)
                    rowDetails(4) = reader(4)
                    rowDetails(5) = reader(5)
                    ' {0:t} is the current culture's short time pattern, so a time of 14:30 shows
                    ' as "2:30 PM" under en-US. A value that is not a date or time comes out as
                    ' its plain text, and DBNull gives empty text.
                    rowDetails(6) = String.Format("{0:t}", reader(6))
                    ' Day numbers 1 to 7 run from Sunday to Saturday. For example, 3 gives
                    ' "Tuesday" with DayNumber "3". The cases are string literals compared under
                    ' late binding, so a numeric or text 3 both match. A value outside 1 to 7
                    ' matches no case, and DayName stays DBNull.
                    Select Case reader(7)
                        Case "1"
                            rowDetails(7) = "Sunday"
                        Case "2"
                            rowDetails(7) = "Monday"
                        Case "3"
                            rowDetails(7) = "Tuesday"
                        Case "4"
                            rowDetails(7) = "Wednesday"
                        Case "5"
                            rowDetails(7) = "Thursday"
                        Case "6"
                            rowDetails(7) = "Friday"
                        Case "7"
                            rowDetails(7) = "Saturday"
                    End Select
                    rowDetails(8) = reader(7)
                    tbl1.Rows.Add(rowDetails)
                End While
            End If
            '---------------------------------------------------------------------
            reader.Close()
        Finally
            ' Runs on success and on failure alike. The reader is closed only if it was created
            ' and is still open. The connection is checked separately for the case where Open
            ' succeeded but ExecuteReader threw before a reader existed.
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
        ' Marks every added row as unchanged before the table, or a view over it, is bound to the
        ' report.
        tbl1.AcceptChanges()
        ' In the Incidents branch with either flag set, up to three blocks run in order. Each
        ' block sets its own band visibility and assigns a new DataView as DataSource, so the last
        ' block that runs decides the data source and can undo earlier visibility changes. For
        ' example, NoGroupGrouping together with an incident filter first hides gh_Event and
        ' gf_Event, and then the filter block shows them again and binds its own view.
        If _GroupBy = "Incidents" Then
            If _nogroupgrouping = True OrElse _nousergrouping = True Then
                If _nogroupgrouping = True Then
                    gh_Group.Visible = False
                    ' Clearing DataField removes the column the group header breaks on, so the
                    ' group is dropped and not merely hidden.
                    gh_Group.DataField = String.Empty
                    gf_Group.Visible = False
                    gf_Event.Visible = False
                    gh_Event.Visible = False
                    Dim vw_Incident As New DataView(tbl1)
                    ' With group-name grouping off, the sort starts with the chosen key. For
                    ' example, "Officer" orders by officer, then date, then incident type. ASC is
                    ' written only on the last column, and the earlier columns sort ascending by
                    ' default.
                    If SortBy = "Date" Then
                        vw_Incident.Sort = "IncidentDate, OfficerName, IncidentType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        vw_Incident.Sort = "CaseNumber, IncidentDate, OfficerName, IncidentType ASC"
                    ElseIf SortBy = "Officer" Then
                        vw_Incident.Sort = "OfficerName, IncidentDate, IncidentType ASC"
                    End If
                    Me.DataSource = vw_Incident
                End If
                If _nousergrouping = True Then
                    gh_Officer.Visible = False
                    gh_Officer.DataField = String.Empty
                    gf_Officer.Visible = False
                    gh_Location.Visible = False
                    gf_Location.Visible = False
                    Dim vw_Incident_NoUserGroup As New DataView(tbl1)
                    If SortBy = "Date" Then
                        ' Rows are kept together by group name and incident type before the chosen
                        ' key is applied, and location comes last.
                        vw_Incident_NoUserGroup.Sort = "GroupName, IncidentType ASC, IncidentDate asc, Location ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        vw_Incident_NoUserGroup.Sort = "GroupName, IncidentType ASC, CaseNumber asc,  Location ASC"
                    ElseIf SortBy = "Officer" Then
                        vw_Incident_NoUserGroup.Sort = "GroupName, IncidentType ASC, OfficerName, Location ASC"
                    End If

                    Me.DataSource = vw_Incident_NoUserGroup
                End If
                ' Runs whenever either filter is non-empty, even after the blocks above, and
                ' replaces their data source. A Nothing filter compares as empty, so an unset
                ' filter does not trigger this block.
                If Incidents <> "" Or Locations <> "" Then
                    gh_Event.Visible = True
                    gf_Event.Visible = True
                    gh_Location.Visible = False
                    gf_Location.Visible = False
                    Dim vw_Incident As New DataView(tbl1)
                    If SortBy = "Date" Then
                        vw_Incident.Sort = "GroupName, IncidentType ASC, IncidentDate, Location ASC, Officername asc"
                    ElseIf SortBy = "CaseNumber" Then
                        vw_Incident.Sort = "GroupName, IncidentType ASC, CaseNumber, Location ASC, Officername asc"
                    ElseIf SortBy = "Officer" Then
                        vw_Incident.Sort = "GroupName, IncidentType ASC, OfficerName ASC, Location ASC"
                    End If
                    Me.DataSource = vw_Incident
                End If
            Else
                ' With neither flag set, the table is bound unsorted. Group bands break wherever
                ' consecutive rows differ, so the procedure's row order decides how groups are
                ' formed.
                gh_Location.Visible = False
                gf_Location.Visible = False
                ' The table is bound directly here with DataMember set to its name. The view cases
                ' above set only DataSource.
                Me.DataSource = tbl1
                Me.DataMember = tbl1.TableName
            End If
        Else
            ' Location layout. It follows the same order of blocks as the Incidents branch, but
            ' the no-user and filter blocks show the location bands, hide the event bands, and
            ' sort by location ahead of incident type.
            If _nogroupgrouping = True OrElse _nousergrouping = True Then
                If _nogroupgrouping = True Then
                    gh_Group.Visible = False
                    gh_Group.DataField = String.Empty
                    gf_Group.Visible = False
                    gf_Event.Visible = False
                    gh_Event.Visible = False
                    ' The location bands are also hidden here. The no-user block or the filter
                    ' block shows them again if either runs afterwards.
                    gh_Location.Visible = False
                    gf_Location.Visible = False
                    Dim vw_Incident As New DataView(tbl1)
                    If SortBy = "Date" Then
                        vw_Incident.Sort = "IncidentDate, OfficerName, IncidentType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        vw_Incident.Sort = "CaseNumber, IncidentDate, OfficerName, IncidentType ASC"
                    ElseIf SortBy = "Officer" Then
                        vw_Incident.Sort = "OfficerName, IncidentDate, IncidentType ASC"
                    End If
                    Me.DataSource = vw_Incident
                End If
                If _nousergrouping = True Then
                    gh_Officer.Visible = False
                    gh_Officer.DataField = String.Empty
                    gf_Officer.Visible = False
                    gh_Location.Visible = True
                    gf_Location.Visible = True
                    gh_Event.Visible = False
                    gf_Event.Visible = False
                    Dim vw_Incident_NoUserGroup As New DataView(tbl1)
                    If SortBy = "Date" Then
                        ' Rows are kept together by group name and location before the chosen key,
                        ' matching the location bands this block makes visible.
                        vw_Incident_NoUserGroup.Sort = "GroupName, Location ASC, IncidentDate, IncidentType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        vw_Incident_NoUserGroup.Sort = "GroupName, Location ASC, IncidentType ASC, CaseNumber"
                    ElseIf SortBy = "Officer" Then
                        vw_Incident_NoUserGroup.Sort = "GroupName, Location ASC, IncidentType ASC, OfficerName"
                    End If
                    Me.DataSource = vw_Incident_NoUserGroup
                End If
                ' As in the Incidents branch, a non-empty filter takes over the data source. Here
                ' the view is keyed on group name and then location.
                If Incidents <> "" Or Locations <> "" Then
                    gh_Location.Visible = True
                    gf_Location.Visible = True
                    gh_Event.Visible = False
                    gf_Event.Visible = False
                    Dim vw_Incident As New DataView(tbl1)
                    If SortBy = "Date" Then
                        vw_Incident.Sort = "GroupName, Location ASC, IncidentDate, IncidentType ASC, Officername asc"
                    ElseIf SortBy = "CaseNumber" Then
                        vw_Incident.Sort = "GroupName, Location ASC, CaseNumber, IncidentType ASC, Officername asc"
                    ElseIf SortBy = "Officer" Then
                        vw_Incident.Sort = "GroupName, Location ASC, OfficerName ASC, IncidentType ASC"
                    End If
                    Me.DataSource = vw_Incident
                End If
            Else
                ' With neither flag set, the location bands replace the event bands, and the table
                ' is bound in the order it was read.
                gh_Location.Visible = True
                gf_Location.Visible = True
                gh_Event.Visible = False
                gf_Event.Visible = False
                Me.DataSource = tbl1
                Me.DataMember = tbl1.TableName
            End If
        End If
        '-----------------------------------------------------
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5
        ' The footer depends only on UserName and the current year. Because it is filled last, an
        ' exception in the query above leaves the footer text unset.
        populatefooter()

    End Sub
#Region "Populate Header"
    Private Sub populatefooter()
        tb_Footer.Text = "Report generated by " & UserName
        tb_FooterCopyright.Text = "©" & Now.Year & " Example Company"
    End Sub
    ''' <summary>
    ''' Creates a HeaderLandscape report and gives it the connection string, the date range, a fixed
    ''' title suffix, an image file name and a ReportType of Nothing. It then sets that report as
    ''' the header subreport. sub_Header must already be bound by InitializeReport, which the
    ''' constructor guarantees.
    ''' </summary>
    Private Sub populateHeader()
        Dim rptHeadLS As New HeaderLandscape
        rptHeadLS.ReportType = Nothing
        rptHeadLS.ConnectionString = CONNECTIONSTRING
        rptHeadLS.Suffix = "Incident Counts By Time of Day Combined"
        rptHeadLS.STARTDATE = STARTDATE
        rptHeadLS.ENDDATE = ENDDATE
        rptHeadLS.Image = "incidentsGFX.jpg"
        sub_Header.Report = rptHeadLS
    End Sub
#End Region
    ''' <summary>
    ''' Sets landscape orientation, moves bands for location grouping, and sets up the chart from
    ''' ChartType. Both GroupBy and ChartType are read here, so they must be set before the report
    ''' runs.
    ''' </summary>
    Private Sub IncidentCountsByTimeofDayCombined_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        'Landscape
        Me.PageSettings.Orientation = PageOrientation.Landscape

        If _GroupBy = "Locations" Then
            Dim sDetails As DataDynamics.ActiveReports.Section = Nothing
            Dim sCase As DataDynamics.ActiveReports.Section = Nothing
            'find the sections youre after
            sDetails = Me.Sections.Item(5)
            sCase = Me.Sections.Item(7)
            Me.Sections.Insert(4, sDetails)
            Me.Sections.Insert(8, sCase)
        End If
        ' The numbers are cast to the chart library's ChartType to select the series type. The
        ' legend is hidden for bar and line and kept for pie. For none, the chart is hidden and
        ' the report header is shortened to 1.25. Any value without a case leaves the series as
        ' laid out in the .rpx.
        Select Case _ChartType
            Case ReportChartType.bar
                ChartControl.Series(0).Type = CType(3, DataDynamics.ActiveReports.Chart.ChartType)
                ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                ChartControl.Series(0).Type = CType(10, DataDynamics.ActiveReports.Chart.ChartType)
                ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                ChartControl.Series(0).Type = CType(16, DataDynamics.ActiveReports.Chart.ChartType)
                ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.none
                ChartControl.Visible = False
                ReportHeader.Height = 1.25
        End Select
    End Sub
    ''' <summary>
    ''' Counts fetched records. From the second call on, ReturnData is assigned 1, which is stored
    ''' as the string "1". eArgs is left untouched, so the bound data source alone decides when
    ''' fetching ends.
    ''' </summary>
    Private Sub IncidentCountsByTimeofDayCombined_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        _Record += 1
        If _Record > 1 Then
            _ReturnData = 1
        End If
    End Sub
    Private Sub gh_Event_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.BeforePrint
        _currentRecord = 0
    End Sub
    ''' <summary>
    ''' Runs for each detail record before it is laid out. The background alternates through flag:
    ''' record 1 is white, record 2 WhiteSmoke, record 3 white again. flag lives on the instance and
    ''' is never reset, so the alternation carries on across group breaks.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If flag = True Then
            Detail.BackColor() = System.Drawing.Color.White
            flag = False
        Else
            Detail.BackColor() = System.Drawing.Color.WhiteSmoke
            flag = True
        End If
        ' The date and time text boxes are rewritten only when their field holds a value. For
        ' DBNull, this handler leaves the text box as it was. The values are formatted by
        ' ZENMERELTimeFormat, with False passed as the second argument.
        If Fields("incidentdate").Value IsNot DBNull.Value Then
            tbDetailDate.Text = ZENMERELTimeFormat.formatZENMERELDate(Fields("incidentdate").Value, False)
        End If
        If Fields("incidenttime").Value IsNot DBNull.Value Then
            TextBox.Text = ZENMERELTimeFormat.formatZENMERELTime(Fields("incidenttime").Value, False)
        End If
    End Sub

End Class
