' Builds a landscape report of activity counts by hour of day from one stored procedure that
' returns two result sets: a row of 24 hourly counts that feeds the header chart, then the event
' rows that become the report body. The constructor loads the layout and binds the section and
' control fields by position. DataInitialize fills the header subreport, runs the query, builds
' the chart points and picks which group sections show and how rows are sorted. ReportStart sets
' orientation, may reorder sections and chooses the chart style. Format and FetchData handle row
' striping, date and time text and the ReturnData flag.
Imports System.Data.SqlClient
Imports System.Drawing
Imports Declarations
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' Callers set the public properties before the report runs, because DataInitialize reads them to
''' build the query parameters, the chart, the grouping and the sort.
''' </summary>
Public Class DailyEventCountsByTimeofDayCombined
    Inherits DataDynamics.ActiveReports.ActiveReport
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Event As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Location As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents gf_Location As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Event As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    Private sub_Header As DataDynamics.ActiveReports.SubReport
    Private ChartControl As DataDynamics.ActiveReports.ChartControl
    Private lblReportName As DataDynamics.ActiveReports.Label
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox
    Private lblCaseNumber As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Line7 As DataDynamics.ActiveReports.Line
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private Line8 As DataDynamics.ActiveReports.Line
    Private Line9 As DataDynamics.ActiveReports.Line
    Private Line10 As DataDynamics.ActiveReports.Line
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Label8 As DataDynamics.ActiveReports.Label
    Private Label9 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private tbDetailCaseNumber As DataDynamics.ActiveReports.TextBox
    Private tbDetailDate As DataDynamics.ActiveReports.TextBox
    Private tbActivityType As DataDynamics.ActiveReports.TextBox
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Line11 As DataDynamics.ActiveReports.Line
    Private Line12 As DataDynamics.ActiveReports.Line
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    Private TextBox5 As DataDynamics.ActiveReports.TextBox
    Private TextBox6 As DataDynamics.ActiveReports.TextBox
    Private Line13 As DataDynamics.ActiveReports.Line
    Private tbActivityTypeTotal As DataDynamics.ActiveReports.TextBox
    Private tbTCActivities As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Line6 As DataDynamics.ActiveReports.Line
    Private Line5 As DataDynamics.ActiveReports.Line
    Private Line As DataDynamics.ActiveReports.Line
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox
    Private lblPage As DataDynamics.ActiveReports.Label
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private tb_Footer As DataDynamics.ActiveReports.TextBox
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox
    Private ActivityType6 As DataDynamics.ActiveReports.TextBox
    Private _startdate As Date
    Private _enddate As Date
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _IncludeDetails As Boolean
    ''' <summary>
    ''' Read in ReportStart to pick the chart style, and in DataInitialize to skip X values for the
    ''' pie style.
    ''' </summary>
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    ''' <summary>
    ''' Filter strings for the procedure. Nothing and an empty string both count as "no filter" in
    ''' the grouping tests, because VB string comparison treats Nothing as empty.
    ''' </summary>
    Private _Activities As String
    Private _Locations As String
    ''' <summary>
    ''' Set to 1 by FetchData once a second record is fetched; otherwise it keeps whatever the
    ''' caller set.
    ''' </summary>
    Private _ReturnData As String
    ''' <summary>
    ''' GroupBy picks between the activity and the location section layouts. SortBy picks one of
    ''' three DataView sort expressions.
    ''' </summary>
    Private _GroupBy As String
    Private _SortBy As String
    ''' <summary>
    ''' Hourly counts for 00:00 through 23:00, copied from the first result set. A zero count leaves
    ''' that hour out of the chart.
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
    Private _username As String
    ''' <summary>
    ''' When set, these hide the group-level or officer-level header and footer pair, clear that
    ''' header's DataField and switch the data source to a sorted view.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
    Private _totalActivities As Integer
    Private _totalLocations As Integer
    ''' <summary>
    ''' Reset to zero by the event group header; nothing else in this class reads it.
    ''' </summary>
    Private _currentRecord As Integer = 0
    ''' <summary>
    ''' Counts FetchData calls over the whole run. It is never reset, so a second run of the same
    ''' instance starts past 1.
    ''' </summary>
    Private _Record As Integer = 0
    ''' <summary>
    ''' Toggles on every detail row so backgrounds alternate, starting with white. It carries across
    ''' group and page breaks.
    ''' </summary>
    Private flag As Boolean = True
    ''' <summary>
    ''' Reused holder for each chart point as it is created and added to series 0.
    ''' </summary>
    Private xPoints As New DataDynamics.ActiveReports.Chart.DataPoint

    ''' <summary>
    ''' Loads the layout and then casts each section and control into its field. Each cast relies on
    ''' the position of that item in the layout, so adding, removing or reordering controls in the
    ''' layout breaks these casts or binds the wrong control.
    ''' </summary>
    Public Sub InitializeReport()
        ' The layout is read from the embedded resource of that name in this assembly, so the
        ' resource name must match the project namespace and file name.
        Me.LoadLayout(Me.GetType(), "JalveZo.DailyEventCountsByTimeofDayCombined.rpx")
        ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        gh_Group = CType(Me.Sections("gh_Group"), DataDynamics.ActiveReports.GroupHeader)
        gh_Officer = CType(Me.Sections("gh_Officer"), DataDynamics.ActiveReports.GroupHeader)
        gh_Event = CType(Me.Sections("gh_Event"), DataDynamics.ActiveReports.GroupHeader)
        gh_Location = CType(Me.Sections("gh_Location"), DataDynamics.ActiveReports.GroupHeader)
        Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        gf_Location = CType(Me.Sections("gf_Location"), DataDynamics.ActiveReports.GroupFooter)
        gf_Event = CType(Me.Sections("gf_Event"), DataDynamics.ActiveReports.GroupFooter)
        gf_Officer = CType(Me.Sections("gf_Officer"), DataDynamics.ActiveReports.GroupFooter)
        gf_Group = CType(Me.Sections("gf_Group"), DataDynamics.ActiveReports.GroupFooter)
        PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are taken by index within their section. For example, the chart must be the
        ' second control of the report header for the cast to succeed.
        sub_Header = CType(ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        ChartControl = CType(ReportHeader.Controls(1), DataDynamics.ActiveReports.ChartControl)
        lblReportName = CType(ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        tb_GroupName = CType(gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        tb_OfficerName = CType(gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        lblCaseNumber = CType(gh_Event.Controls(0), DataDynamics.ActiveReports.Label)
        Label = CType(gh_Event.Controls(1), DataDynamics.ActiveReports.Label)
        Label2 = CType(gh_Event.Controls(2), DataDynamics.ActiveReports.Label)
        Label3 = CType(gh_Event.Controls(3), DataDynamics.ActiveReports.Label)
        Label5 = CType(gh_Event.Controls(4), DataDynamics.ActiveReports.Label)
        Label6 = CType(gh_Event.Controls(5), DataDynamics.ActiveReports.Label)
        Line4 = CType(gh_Event.Controls(6), DataDynamics.ActiveReports.Line)
        Line2 = CType(gh_Event.Controls(7), DataDynamics.ActiveReports.Line)
        Line7 = CType(gh_Event.Controls(8), DataDynamics.ActiveReports.Line)
        TextBox2 = CType(gh_Event.Controls(9), DataDynamics.ActiveReports.TextBox)
        Line8 = CType(gh_Location.Controls(0), DataDynamics.ActiveReports.Line)
        Line9 = CType(gh_Location.Controls(1), DataDynamics.ActiveReports.Line)
        Line10 = CType(gh_Location.Controls(2), DataDynamics.ActiveReports.Line)
        Label1 = CType(gh_Location.Controls(3), DataDynamics.ActiveReports.Label)
        Label7 = CType(gh_Location.Controls(4), DataDynamics.ActiveReports.Label)
        Label8 = CType(gh_Location.Controls(5), DataDynamics.ActiveReports.Label)
        Label9 = CType(gh_Location.Controls(6), DataDynamics.ActiveReports.Label)
        Label10 = CType(gh_Location.Controls(7), DataDynamics.ActiveReports.Label)
        Label11 = CType(gh_Location.Controls(8), DataDynamics.ActiveReports.Label)
        TextBox3 = CType(gh_Location.Controls(9), DataDynamics.ActiveReports.TextBox)
        tbDetailCaseNumber = CType(Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        tbDetailDate = CType(Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        tbActivityType = CType(Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        tbDetailLocation = CType(Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        TextBox = CType(Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        tbOfficerName = CType(Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Line3 = CType(Detail.Controls(6), DataDynamics.ActiveReports.Line)
        Line1 = CType(Detail.Controls(7), DataDynamics.ActiveReports.Line)
        Line11 = CType(gf_Location.Controls(0), DataDynamics.ActiveReports.Line)
        Line12 = CType(gf_Location.Controls(1), DataDynamics.ActiveReports.Line)
        TextBox4 = CType(gf_Location.Controls(2), DataDynamics.ActiveReports.TextBox)
        TextBox5 = CType(gf_Location.Controls(3), DataDynamics.ActiveReports.TextBox)
        TextBox6 = CType(gf_Location.Controls(4), DataDynamics.ActiveReports.TextBox)
        Line13 = CType(gf_Location.Controls(5), DataDynamics.ActiveReports.Line)
        tbActivityTypeTotal = CType(gf_Event.Controls(0), DataDynamics.ActiveReports.TextBox)
        tbTCActivities = CType(gf_Event.Controls(1), DataDynamics.ActiveReports.TextBox)
        TextBox1 = CType(gf_Event.Controls(2), DataDynamics.ActiveReports.TextBox)
        Line6 = CType(gf_Event.Controls(3), DataDynamics.ActiveReports.Line)
        Line5 = CType(gf_Event.Controls(4), DataDynamics.ActiveReports.Line)
        Line = CType(gf_Event.Controls(5), DataDynamics.ActiveReports.Line)
        ActivityType1 = CType(gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        ActivityType2 = CType(gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
        ActivityType3 = CType(gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        ActivityType4 = CType(gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
        lblPage = CType(PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
        txtPageNumber = CType(PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Label4 = CType(PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        txtPageCount = CType(PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        tb_Footer = CType(PageFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        tb_FooterCopyright = CType(PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        ActivityType5 = CType(ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        ActivityType6 = CType(ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub

#Region " ActiveReports Designer generated code "

    ''' <summary>
    ''' The layout must be loaded here, before any property or event handler touches the section
    ''' fields, because they stay Nothing until InitializeReport runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#End Region

    ''' <summary>
    ''' When True, DataInitialize hides the outer group header and footer and the event pair, clears
    ''' the group header's DataField, and binds a view sorted without GroupName.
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
    ''' When True, DataInitialize hides the officer header and footer, clears the officer header's
    ''' DataField, and binds a view sorted by GroupName first.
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
    ''' Used both for the main query connection and by the header subreport.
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
    ''' The pie value changes both the chart style chosen in ReportStart and the omission of X
    ''' values when points are built.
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
    ''' Used as the chart header label, followed by " - " and the description when the description
    ''' is not empty.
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
    ''' FetchData overwrites this with 1 once a second record is fetched, stored as the string "1"
    ''' through implicit conversion.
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
    ''' "Activities" selects the activity section layout in DataInitialize. "Locations" also makes
    ''' ReportStart reorder sections. Any value other than "Activities", including Nothing, takes
    ''' the location layout branch.
    ''' </summary>
    Public Property GroupBy() As String
        Get
            Return _GroupBy
        End Get
        Set(ByVal Value As String)
            _GroupBy = Value
        End Set
    End Property
    ''' <summary>
    ''' Only "Date", "CaseNumber" and "Officer" set a sort. Any other value leaves the chosen view's
    ''' Sort empty, so rows keep the order the procedure returned them in.
    ''' </summary>
    Public Property SortBy() As String
        Get
            Return _SortBy
        End Get
        Set(ByVal Value As String)
            _SortBy = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the whole data path in one pass: the header subreport, the query, the chart points, the
    ''' body table, the grouping and sort choice, the margins and the footer. The data source and
    ''' section visibility must be final before rows are fetched, which is why they are set here.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' The header subreport is built before the query, so it is attached even if the query
        ' later throws.
        populateHeader()
        ' The columns are filled from the second result set by position, so their order here must
        ' match the procedure's column order. Reader column 9 feeds both DayName (translated) and
        ' DayNumber (raw).
        Dim DataTable As New DataTable
        'Declare new column object
        Dim ActivityType As New DataColumn
        Dim GroupName As New DataColumn
        Dim OfficerName As New DataColumn
        Dim Location As New DataColumn
        Dim EventStart As New DataColumn
        Dim EventEnd As New DataColumn
        Dim IncidentDate As New DataColumn
        Dim IncidentTime As New DataColumn
        Dim CaseNumber As New DataColumn
        Dim DayName As New DataColumn
        Dim DayNumber As New DataColumn

        Dim DataRow As DataRow
        Dim SqlDataReader As SqlDataReader
        Dim DataTable2 As DataTable

        'Setup our columns properties.
        ActivityType.ColumnName = "ActivityType"
        ActivityType.DataType = System.Type.GetType("System.String")

        GroupName.ColumnName = "GroupName"
        GroupName.DataType = System.Type.GetType("System.String")

        OfficerName.ColumnName = "OfficerName"
        OfficerName.DataType = System.Type.GetType("System.String")

        Location.ColumnName = "Location"
        Location.DataType = System.Type.GetType("System.String")

        EventStart.ColumnName = "EventStart"
        EventStart.DataType = System.Type.GetType("System.DateTime")

        EventEnd.ColumnName = "EventEnd"
        EventEnd.DataType = System.Type.GetType("System.DateTime")

        IncidentDate.ColumnName = "IncidentDate"
        IncidentDate.DataType = System.Type.GetType("System.DateTime")

        IncidentTime.ColumnName = "IncidentTime"
        IncidentTime.DataType = System.Type.GetType("System.String")

        CaseNumber.ColumnName = "CaseNumber"
        CaseNumber.DataType = System.Type.GetType("System.String")

        DayName.ColumnName = "DayName"
        DayName.DataType = System.Type.GetType("System.String")

        DayNumber.ColumnName = "DayNumber"
        DayNumber.DataType = System.Type.GetType("System.String")

        'Add columns to our data table
        DataTable.Columns.Add(ActivityType)
        DataTable.Columns.Add(GroupName)
        DataTable.Columns.Add(OfficerName)
        DataTable.Columns.Add(Location)
        DataTable.Columns.Add(EventStart)
        DataTable.Columns.Add(EventEnd)
        DataTable.Columns.Add(IncidentDate)
        DataTable.Columns.Add(IncidentTime)
        DataTable.Columns.Add(CaseNumber)
        DataTable.Columns.Add(DayName)
        DataTable.Columns.Add(DayNumber)


        ' The connection opens inside the Try below and is closed either by the reader, through
        ' CloseConnection, or by the Finally block.
        Dim SqlConnection1 As New SqlConnection(CONNECTIONSTRING)
        Dim SqlCommnd As New SqlCommand
        With SqlCommnd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "r_DailyEventCountsbytimeofdaycombined"
            .Connection = SqlConnection1
            ' Parameters are added in a fixed order and then filled by index, so inserting one
            ' here shifts every Item(n) assignment below.
            .Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 36))
            .Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@showDetails", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@Activities", SqlDbType.VarChar, 8000))
            .Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))
            ' Values are filled by index, so Item(6) is @showDetails and takes the IncludeDetails
            ' backing field directly.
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
            ' Cleared first so the Finally block can tell whether ExecuteReader ever returned a
            ' reader.
            SqlDataReader = Nothing
            Try
                'Open our connection
                SqlConnection1.Open()
                'Execute our sproc
                SqlDataReader = .ExecuteReader(CommandBehavior.CloseConnection)

                'cycle through our data reader and add rows into our 
                ' data table starting with the day data
                While SqlDataReader.Read()
                    ' A new one-row table of 24 integer columns is built for each row of the first
                    ' result set. The counts then used come from the reader directly in the
                    ' assignments that follow.
                    DataTable2 = New DataTable
                    DataTable2.Columns.Add("0000", GetType(System.Int32))
                    DataTable2.Columns.Add("0100", GetType(System.Int32))
                    DataTable2.Columns.Add("0200", GetType(System.Int32))
                    DataTable2.Columns.Add("0300", GetType(System.Int32))
                    DataTable2.Columns.Add("0400", GetType(System.Int32))
                    DataTable2.Columns.Add("0500", GetType(System.Int32))
                    DataTable2.Columns.Add("0600", GetType(System.Int32))
                    DataTable2.Columns.Add("0700", GetType(System.Int32))
                    DataTable2.Columns.Add("0800", GetType(System.Int32))
                    DataTable2.Columns.Add("0900", GetType(System.Int32))
                    DataTable2.Columns.Add("1000", GetType(System.Int32))
                    DataTable2.Columns.Add("1100", GetType(System.Int32))
                    DataTable2.Columns.Add("1200", GetType(System.Int32))
                    DataTable2.Columns.Add("1300", GetType(System.Int32))
                    DataTable2.Columns.Add("1400", GetType(System.Int32))
                    DataTable2.Columns.Add("1500", GetType(System.Int32))
                    DataTable2.Columns.Add("1600", GetType(System.Int32))
                    DataTable2.Columns.Add("1700", GetType(System.Int32))
                    DataTable2.Columns.Add("1800", GetType(System.Int32))
                    DataTable2.Columns.Add("1900", GetType(System.Int32))
                    DataTable2.Columns.Add("2000", GetType(System.Int32))
                    DataTable2.Columns.Add("2100", GetType(System.Int32))
                    DataTable2.Columns.Add("2200", GetType(System.Int32))
                    DataTable2.Columns.Add("2300", GetType(System.Int32))


                    DataRow = DataTable2.NewRow()
                    DataRow.Item("0000") = SqlDataReader(0)
                    DataRow.Item("0100") = SqlDataReader(1)
                    DataRow.Item("0200") = SqlDataReader(2)
                    DataRow.Item("0300") = SqlDataReader(3)
                    DataRow.Item("0400") = SqlDataReader(4)
                    DataRow.Item("0500") = SqlDataReader(5)
                    DataRow.Item("0600") = SqlDataReader(6)
                    DataRow.Item("0700") = SqlDataReader(7)
                    DataRow.Item("0800") = SqlDataReader(8)
                    DataRow.Item("0900") = SqlDataReader(9)
                    DataRow.Item("1000") = SqlDataReader(10)
                    DataRow.Item("1100") = SqlDataReader(11)
                    DataRow.Item("1200") = SqlDataReader(12)
                    DataRow.Item("1300") = SqlDataReader(13)
                    DataRow.Item("1400") = SqlDataReader(14)
                    DataRow.Item("1500") = SqlDataReader(15)
                    DataRow.Item("1600") = SqlDataReader(16)
                    DataRow.Item("1700") = SqlDataReader(17)
                    DataRow.Item("1800") = SqlDataReader(18)
                    DataRow.Item("1900") = SqlDataReader(19)
                    DataRow.Item("2000") = SqlDataReader(20)
                    DataRow.Item("2100") = SqlDataReader(21)
                    DataRow.Item("2200") = SqlDataReader(22)
                    DataRow.Item("2300") = SqlDataReader(23)
                    DataTable2.Rows.Add(DataRow)


                    ' Each row overwrites these fields instead of adding to them, so after the
                    ' loop they hold the last row read. DirectCast needs each column to come back
                    ' as a boxed Integer: a null or any other numeric type throws
                    ' InvalidCastException.
                    _total0000 = DirectCast(SqlDataReader(0), Integer)
                    _total0100 = DirectCast(SqlDataReader(1), Integer)
                    _total0200 = DirectCast(SqlDataReader(2), Integer)
                    _total0300 = DirectCast(SqlDataReader(3), Integer)
                    _total0400 = DirectCast(SqlDataReader(4), Integer)
                    _total0500 = DirectCast(SqlDataReader(5), Integer)
                    _total0600 = DirectCast(SqlDataReader(6), Integer)
                    _total0700 = DirectCast(SqlDataReader(7), Integer)
                    _total0800 = DirectCast(SqlDataReader(8), Integer)
                    _total0900 = DirectCast(SqlDataReader(9), Integer)
                    _total1000 = DirectCast(SqlDataReader(10), Integer)
                    _total1100 = DirectCast(SqlDataReader(11), Integer)
                    _total1200 = DirectCast(SqlDataReader(12), Integer)
                    _total1300 = DirectCast(SqlDataReader(13), Integer)
                    _total1400 = DirectCast(SqlDataReader(14), Integer)
                    _total1500 = DirectCast(SqlDataReader(15), Integer)
                    _total1600 = DirectCast(SqlDataReader(16), Integer)
                    _total1700 = DirectCast(SqlDataReader(17), Integer)
                    _total1800 = DirectCast(SqlDataReader(18), Integer)
                    _total1900 = DirectCast(SqlDataReader(19), Integer)
                    _total2000 = DirectCast(SqlDataReader(20), Integer)
                    _total2100 = DirectCast(SqlDataReader(21), Integer)
                    _total2200 = DirectCast(SqlDataReader(22), Integer)
                    _total2300 = DirectCast(SqlDataReader(23), Integer)

                End While
                ' The label is set after the first result set is read, whether or not that set had
                ' any rows.
                If ReportDescription <> "" Then
                    Me.lblReportName.Text = ReportName & " - " & ReportDescription
                Else
                    Me.lblReportName.Text = ReportName
                End If
                ' i is the index of the point just added. It stays aligned with the collection
                ' only while series 0 starts with no points.
                Dim i As Integer = 0
                ' Each hour with a nonzero count adds one point with a fixed colour and a legend
                ' label. For example, counts of 0, 3 and 5 for the first three hours give two
                ' points: index 0 labelled "0100" with Y 3, and index 1 labelled "0200" with Y 5.
                If _total0000 <> 0.0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).LegendText = "0000"
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 0, 0))
                    ' Pie points get only a legend label and a Y value. The other styles also get
                    ' the hour as their X category.
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0000"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0000
                    i += 1
                End If
                If _total0100 <> 0.0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 4))
                    Me.ChartControl.Series(0).Points(i).LegendText = "0100"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0100"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0100
                    i += 1
                End If
                If _total0200 <> 0.0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).LegendText = "0200"
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 0))
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0200"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0200
                    i += 1
                End If
                If _total0300 <> 0.0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).LegendText = "0300"
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 255, 128))
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0300"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0300
                    i += 1
                End If
                If _total0400 <> 0.0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 64))
                    Me.ChartControl.Series(0).Points(i).LegendText = "0400"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0400"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0400
                    i += 1
                End If
                If _total0500 <> 0.0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 0))
                    Me.ChartControl.Series(0).Points(i).LegendText = "0500"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0500"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0500
                    i += 1
                End If
                ' From here on the test is written against the integer 0, which compares the same
                ' as 0.0 for these Double fields.
                If _total0600 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 0))
                    Me.ChartControl.Series(0).Points(i).LegendText = "0600"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0600"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0600
                    i += 1
                End If
                If _total0700 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 0))
                    Me.ChartControl.Series(0).Points(i).LegendText = "0700"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0700"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0700
                    i += 1
                End If
                If _total0800 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 128))
                    Me.ChartControl.Series(0).Points(i).LegendText = "0800"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0800"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0800
                    i += 1
                End If
                If _total0900 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 64))
                    Me.ChartControl.Series(0).Points(i).LegendText = "0900"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "0900"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total0900
                    i += 1
                End If
                If _total1000 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 128))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1000"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1000"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1000
                    i += 1
                End If
                If _total1100 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 64))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1100"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1100"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1100
                    i += 1
                End If
                If _total1200 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 64, 64))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1200"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1200"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1200
                    i += 1
                End If
                If _total1300 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 128))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1300"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1300"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1300
                    i += 1
                End If
                If _total1400 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(192, 192, 192))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1400"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1400"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1400
                    i += 1
                End If
                If _total1500 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 255))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1500"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1500"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1500
                    i += 1
                End If
                If _total1600 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 192))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1600"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1600"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1600
                    i += 1
                End If
                If _total1700 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 255))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1700"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1700"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1700
                    i += 1
                End If
                If _total1800 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 0, 160))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1800"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1800"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1800
                    i += 1
                End If
                If _total1900 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 192))
                    Me.ChartControl.Series(0).Points(i).LegendText = "1900"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "1900"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total1900
                    i += 1
                End If
                If _total2000 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 192))
                    Me.ChartControl.Series(0).Points(i).LegendText = "2000"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "2000"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total2000
                    i += 1
                End If
                If _total2100 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 64))
                    Me.ChartControl.Series(0).Points(i).LegendText = "2100"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "2100"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total2100
                    i += 1
                End If
                If _total2200 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 128))
                    Me.ChartControl.Series(0).Points(i).LegendText = "2200"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "2200"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total2200
                    i += 1
                End If
                ' The last hour follows the same pattern. After this block i equals the number of
                ' hours with nonzero counts, and that can be zero, leaving an empty chart.
                If _total2300 <> 0 Then
                    xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                    Me.ChartControl.Series(0).Points.Add(xPoints)
                    Me.ChartControl.Series(0).Points(i).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 0, 0))
                    Me.ChartControl.Series(0).Points(i).LegendText = "2300"
                    If ChartType <> ReportChartType.pie Then
                        Me.ChartControl.Series(0).Points(i).XValue = "2300"
                    End If
                    Me.ChartControl.Series(0).Points(i).YValues(0) = _total2300
                    i += 1
                End If

                ' The event rows come from a second result set. If the procedure returns only one
                ' set, the table stays empty and the report has no detail rows.
                If SqlDataReader.NextResult() Then
                    While SqlDataReader.Read()
                        DataRow = DataTable.NewRow()
                        ' Reader columns 0–8 map straight onto ActivityType through CaseNumber. A
                        ' type mismatch with the DataTable column types throws during assignment.
                        DataRow.Item(0) = SqlDataReader(0)
                        DataRow.Item(1) = SqlDataReader(1)
                        DataRow.Item(2) = SqlDataReader(2)
                        DataRow.Item(3) = SqlDataReader(3)
                        DataRow.Item(4) = SqlDataReader(4)
                        DataRow.Item(5) = SqlDataReader(5)
                        DataRow.Item(6) = SqlDataReader(6)
                        ' IncidentTime is a string column, so the value is formatted with the
                        ' current culture's short time pattern, e.g. a 14:05 value becomes "2:05
                        ' PM" under en-US.
                        DataRow.Item(7) = String.Format("{0:t}", SqlDataReader(7))
                        DataRow.Item(8) = SqlDataReader(8)

                        ' Maps the day number to a name, 1 = Sunday through 7 = Saturday. Any
                        ' other value leaves DayName null, the default for a new row.
                        Select Case SqlDataReader(9)

                            Case "1"
                                DataRow.Item(9) = "Sunday"
                            Case "2"
                                DataRow.Item(9) = "Monday"
                            Case "3"
                                DataRow.Item(9) = "Tuesday"
                            Case "4"
                                DataRow.Item(9) = "Wednesday"
                            Case "5"
                                DataRow.Item(9) = "Thursday"
                            Case "6"
                                DataRow.Item(9) = "Friday"
                            Case "7"
                                DataRow.Item(9) = "Saturday"
                        End Select

                        ' The raw day number is kept as well, in the string-typed DayNumber
                        ' column.
                        DataRow.Item(10) = SqlDataReader(9)

                        ' Rows are added in the order the procedure returns them. Without a view
                        ' sort, that order is the order the report groups by.
                        DataTable.Rows.Add(DataRow)

                    End While
                End If

                'Close our reader
                SqlDataReader.Close()
            Finally
                ' Covers an exception thrown while reading: the reader is closed if it was opened,
                ' and CloseConnection then releases the connection too.
                If SqlDataReader IsNot Nothing AndAlso Not SqlDataReader.IsClosed Then
                    SqlDataReader.Close()
                End If
                ' Covers a failure before or inside ExecuteReader, when no reader exists to close
                ' the connection.
                If SqlConnection1.State = ConnectionState.Open Then
                    'Close our connection
                    SqlConnection1.Close()
                End If
            End Try
        End With

        'Accept changes
        DataTable.AcceptChanges()

        ' The Activities layout keeps the event-level header and footer and usually hides the
        ' location pair. The other branch does the reverse.
        If (_GroupBy = "Activities") Then
            ' True when either grouping flag is set or either filter is non-empty. The three Ifs
            ' inside are independent, so when more than one applies, the visibility changes add up
            ' and the last applicable block sets the data source.
            If (_nogroupgrouping <> False OrElse _nousergrouping <> False OrElse Activities <> "" OrElse Locations <> "") Then
                ' Removes the outer group level. If a filter is also set, the block further down
                ' makes the event pair visible again and replaces this view with one sorted by
                ' GroupName first.
                If (_nogroupgrouping) Then
                    Me.gh_Group.Visible = False
                    Me.gh_Group.DataField = String.Empty
                    Me.gf_Group.Visible = False
                    Me.gf_Event.Visible = False
                    Me.gh_Event.Visible = False

                    'Create a new instance of a DataView using the table.
                    Dim dv As DataView = New DataView(DataTable)
                    ' Without a group level, rows are ordered purely by the chosen sort key and
                    ' then the tie-breakers.
                    If (SortBy = "Date") Then
                        dv.Sort = "EventStart, OfficerName, ActivityType ASC"
                    ElseIf (SortBy = "CaseNumber") Then
                        dv.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
                    ElseIf (SortBy = "Officer") Then
                        dv.Sort = "OfficerName, EventStart, ActivityType ASC"
                    End If
                    ' The view is bound instead of the table so that the sort applies while rows
                    ' are fetched.
                    Me.DataSource = dv
                End If
                ' Removes the officer level and the location pair, leaving group and then activity
                ' as the nesting, which the sort keys below follow.
                If (_nousergrouping) Then
                    Me.gh_Officer.Visible = False
                    Me.gh_Officer.DataField = String.Empty
                    Me.gf_Officer.Visible = False
                    Me.gh_Location.Visible = False
                    Me.gf_Location.Visible = False


                    'Create a new instance of a DataView using the table.
                    Dim dv3 As DataView = New DataView(DataTable)
                    If (SortBy = "Date") Then
                        ' GroupName and ActivityType lead the sort so that rows for each group
                        ' header and each event header arrive together.
                        dv3.Sort = "GroupName, ActivityType ASC, EventStart asc, Location ASC"
                    ElseIf (SortBy = "CaseNumber") Then
                        dv3.Sort = "GroupName, ActivityType ASC, CaseNumber asc,  Location ASC"
                    ElseIf (SortBy = "Officer") Then
                        dv3.Sort = "GroupName, ActivityType ASC, OfficerName, Location ASC"
                    End If
                    ' When both flags are set, this view replaces the one bound above and its
                    ' GroupName-first order is what the report uses.
                    Me.DataSource = dv3

                End If

                ' With a filter, event grouping is forced on and location grouping off, whatever
                ' the flags above did. This view also replaces any view bound above.
                If (Activities <> "" Or Locations <> "") Then
                    Me.gh_Event.Visible = True
                    Me.gf_Event.Visible = True
                    Me.gh_Location.Visible = False
                    Me.gf_Location.Visible = False

                    'Create a new instance of a DataView using the table.
                    Dim dv2 As DataView = New DataView(DataTable)
                    If (SortBy = "Date") Then
                        ' For example, with SortBy "Date", rows are ordered by GroupName, then
                        ' ActivityType, then EventStart, then Location, then OfficerName.
                        dv2.Sort = "GroupName, ActivityType ASC, EventStart, Location ASC, Officername asc"
                    ElseIf (SortBy = "CaseNumber") Then
                        dv2.Sort = "GroupName, ActivityType ASC, CaseNumber, Location ASC, Officername asc"
                    ElseIf (SortBy = "Officer") Then
                        dv2.Sort = "GroupName, ActivityType ASC, OfficerName ASC, Location ASC"
                    End If
                    ' This is the final data source whenever a filter is set.
                    Me.DataSource = dv2
                End If
            Else
                ' With neither flag nor a filter set, rows stay in the procedure's order. Correct grouping then
                ' depends on the procedure already returning them ordered by the group fields.
                Me.gh_Location.Visible = False
                ' The location pair is hidden here, unlike in the unfiltered default of the other
                ' branch.
                Me.gf_Location.Visible = False
                Me.DataSource = DataTable
                ' The table has no explicit name, so DataMember gets the empty default name.
                Me.DataMember = DataTable.TableName
            End If
        Else
            ' Same three independent tests as the Activities branch, but here the location pair is
            ' shown and the event pair hidden.
            If (_nogroupgrouping <> False OrElse _nousergrouping <> False OrElse Activities <> "" OrElse Locations <> "") Then
                ' Hides the group, event and location pairs, leaving only officer-level grouping
                ' around the detail rows.
                If (_nogroupgrouping) Then
                    Me.gh_Group.Visible = False
                    Me.gh_Group.DataField = String.Empty
                    Me.gf_Group.Visible = False
                    Me.gf_Event.Visible = False
                    Me.gh_Event.Visible = False
                    Me.gh_Location.Visible = False
                    Me.gf_Location.Visible = False

                    'Create a new instance of a DataView using the table.
                    Dim dv As DataView = New DataView(DataTable)
                    If (SortBy = "Date") Then
                        dv.Sort = "EventStart, OfficerName, ActivityType ASC"
                    ElseIf (SortBy = "CaseNumber") Then
                        dv.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
                    ElseIf (SortBy = "Officer") Then
                        dv.Sort = "OfficerName, EventStart, ActivityType ASC"
                    End If
                    Me.DataSource = dv
                End If
                ' Shows the location pair and hides the officer and event pairs, so rows nest by
                ' group and then location.
                If (_nousergrouping) Then
                    Me.gh_Officer.Visible = False
                    Me.gh_Officer.DataField = String.Empty
                    Me.gf_Officer.Visible = False
                    Me.gh_Location.Visible = True
                    Me.gf_Location.Visible = True
                    Me.gh_Event.Visible = False
                    Me.gf_Event.Visible = False


                    'Create a new instance of a DataView using the table.
                    Dim dv3 As DataView = New DataView(DataTable)
                    If (SortBy = "Date") Then
                        ' GroupName and Location lead the sort so that each location header spans
                        ' rows that are next to each other.
                        dv3.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC"
                    ElseIf (SortBy = "CaseNumber") Then
                        dv3.Sort = "GroupName, Location ASC, ActivityType ASC, CaseNumber"
                    ElseIf (SortBy = "Officer") Then
                        dv3.Sort = "GroupName, Location ASC, ActivityType ASC, OfficerName"
                    End If
                    Me.DataSource = dv3

                End If
                ' As in the other branch, a filter forces the location pair on and the event pair
                ' off, and this view becomes the final data source.
                If (Activities <> "" Or Locations <> "") Then
                    Me.gh_Location.Visible = True
                    Me.gf_Location.Visible = True
                    Me.gh_Event.Visible = False
                    Me.gf_Event.Visible = False

                    'Create a new instance of a DataView using the table.
                    Dim dv2 As DataView = New DataView(DataTable)
                    If (SortBy = "Date") Then
                        dv2.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC, Officername asc"
                    ElseIf (SortBy = "CaseNumber") Then
                        dv2.Sort = "GroupName, Location ASC, CaseNumber, ActivityType ASC, Officername asc"
                    ElseIf (SortBy = "Officer") Then
                        ' For SortBy "Officer", the order is GroupName, then Location, then
                        ' OfficerName, then ActivityType. The other two sorts end with OfficerName
                        ' as the last tie-breaker.
                        dv2.Sort = "GroupName, Location ASC, OfficerName ASC, ActivityType ASC"
                    End If
                    Me.DataSource = dv2
                End If
            Else
                ' With no flags and no filters, the location pair shows and the raw table is
                ' bound, so grouping relies on the procedure's row order.
                Me.gh_Location.Visible = True
                Me.gf_Location.Visible = True
                Me.gh_Event.Visible = False
                Me.gf_Event.Visible = False
                Me.DataSource = DataTable
                Me.DataMember = DataTable.TableName

            End If
        End If
        ' Margins are in inches; these override whatever the layout stored.
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5

        ' The footer is filled last. It only reads UserName, so it could run earlier without
        ' changing its output.
        populatefooter()


    End Sub

    ''' <summary>
    ''' Sets the page footer text, which repeats on every page.
    ''' </summary>
    Private Sub populatefooter()
        tb_Footer.Text = "Report generated by " & UserName
        ' The year comes from the current clock when the report runs, not from the report's date
        ' range.
        tb_FooterCopyright.Text = "©" & Now.Year & " Contoso Ltd."
    End Sub

    ''' <summary>
    ''' Builds the header subreport from the date range and connection and attaches it to the first
    ''' control of the report header.
    ''' </summary>
    Private Sub populateHeader()
        Dim DailyLogByEventSubHeader As New HeaderLandscape
        With DailyLogByEventSubHeader
            ' These assignments set properties of the subreport class. Its output depends on how
            ' that class uses them, including the image file name.
            .ReportType = Nothing
            .ConnectionString = CONNECTIONSTRING
            .Suffix = "Activity Count By Time of Day Combined"
            .STARTDATE = STARTDATE
            .ENDDATE = ENDDATE
            .Image = "dailyLogGFX.jpg"
        End With
        ' Replaces any subreport attached earlier, so running DataInitialize again builds a fresh
        ' header.
        Me.sub_Header.Report = DailyLogByEventSubHeader
    End Sub

    ''' <summary>
    ''' Sets page orientation, optionally reorders group sections, and chooses the chart style from
    ''' ChartType.
    ''' </summary>
    Private Sub DailyEventCountsByTimeofDayCombined_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        Me.PageSettings.Orientation = PageOrientation.Landscape
        ' Only the exact value "Locations" reorders sections. Any other non-"Activities" value
        ' still takes the location branch in DataInitialize but keeps the layout's section order.
        If (_GroupBy = "Locations") Then
            ' These locals hide the fields of the same names. They hold whatever sections sit at
            ' the indexes below, not necessarily the event sections.
            Dim gh_Event As DataDynamics.ActiveReports.Section = Nothing
            Dim gf_Event As DataDynamics.ActiveReports.Section = Nothing
            gh_Event = Nothing
            gf_Event = Nothing

            ' The indexes assume the section order read in InitializeReport: gh_Event at 4,
            ' gh_Location at 5, Detail at 6, gf_Location at 7 and gf_Event at 8. Under that order
            ' these are the location header and footer.
            gh_Event = Sections(5)
            gf_Event = Sections(7)

            ' Inserting the location header at 4 and the location footer at 8 places that pair
            ' outside the event pair. Adding or removing a section in the layout shifts every
            ' index used here.
            Sections.Insert(4, gh_Event)
            Sections.Insert(8, gf_Event)
        End If


        ' Bar and line hide the legend because each point already carries its hour as the X value.
        ' Pie keeps the legend, since pie points get only legend text.
        Select Case _ChartType
            Case ReportChartType.bar
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Bar3D
                Me.ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Doughnut3D
                ' Projection is adjusted only for the doughnut style.
                Me.ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Line
                Me.ChartControl.Series(0).Legend.Visible = False
            ' With no chart, the chart is hidden and the report header is shrunk to 1.25 inches so
            ' that it holds only the subreport and title.
            Case ReportChartType.none
                Me.ChartControl.Visible = False
                Me.ReportHeader.Height = 1.25

        End Select
    End Sub

    ''' <summary>
    ''' Runs each time an event group header prints, so the counter restarts for every event group.
    ''' </summary>
    Private Sub gh_Event_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.BeforePrint
        _currentRecord = 0
    End Sub


    ''' <summary>
    ''' Alternates row shading and replaces the date and time text with this report's display
    ''' format.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The stripe is flipped before each row is formatted, so rows go white, whitesmoke, white
        ' and so on, continuing across group breaks.
        If flag Then
            Detail.BackColor = Color.White
            flag = False
        Else
            Detail.BackColor = Color.WhiteSmoke
            flag = True
        End If
        ' Null dates and times are skipped, leaving the text boxes with whatever the layout bound
        ' them to.
        If Fields("incidentdate").Value IsNot System.DBNull.Value Then
            tbDetailDate.Text = ZENMERELTimeFormat.formatZENMERELDate(Me.Fields("incidentdate").Value, False)
        End If
        ' The value here is the short-time string built in DataInitialize, not the original time
        ' from the procedure.
        If Fields("incidenttime").Value IsNot System.DBNull.Value Then
            TextBox.Text = ZENMERELTimeFormat.formatZENMERELTime(Me.Fields("incidenttime").Value, False)
        End If
    End Sub

    ''' <summary>
    ''' Counts fetched records. Once the count passes 1, ReturnData becomes 1, so a caller reading
    ''' it after the run sees 1 only if at least two records were fetched.
    ''' </summary>
    Private Sub DailyEventCountsByTimeofDayCombined_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        _Record = _Record + 1
        If _Record > 1 Then
            ' ReturnData is a String, so the integer 1 is stored as "1" through implicit
            ' conversion.
            _ReturnData = 1
        End If

    End Sub
End Class
